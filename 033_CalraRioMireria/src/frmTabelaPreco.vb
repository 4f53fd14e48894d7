' Lets the user pick a price profile from a dropdown and, on confirmation, stores a
' backtick-quoted column name plus the matching Preco value for the caller to read after the
' dialog returns OK. Option Compare Text makes the Select Case string matching case-insensitive,
' so "padrao" or "a" still match their cases.
Option Compare Text


Public Class frmTabelaPreco
    Private mTabela As String
    Private mNomeTabela As Global.Mireria.Configuracao.Modelos.Tipos.Preco

    ''' <summary>
    ''' Stays Nothing until a confirmation succeeds, so callers should read it only after an OK
    ''' result.
    ''' </summary>
    Public ReadOnly Property Tabela As String
        Get
            Return mTabela
        End Get
    End Property

    Public ReadOnly Property NomeTabela As String
        Get
            Return mNomeTabela.ToString
        End Get
    End Property

    Public ReadOnly Property GetTabelaPreco As Global.Mireria.Configuracao.Modelos.Tipos.Preco
        Get
            Return mNomeTabela
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Dispose()
    End Sub

    Private Sub btnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirmar.Click

        ' An empty selection leaves the dialog open with no result set.
        If Me.cbPerfil.Text = String.Empty Then
            Exit Sub
        End If

        Try

            Select Case Me.cbPerfil.Text

                Case "PADRAO"

                    mTabela = "`Preço de venda`"
                    mNomeTabela = Global.Mireria.Configuracao.Modelos.Tipos.Preco.Padrão

                Case "A"

                    mTabela = "`VendaA`"
                    mNomeTabela = Global.Mireria.Configuracao.Modelos.Tipos.Preco.A

                Case "B"
                    mTabela = "`VendaB`"
                    mNomeTabela = Global.Mireria.Configuracao.Modelos.Tipos.Preco.B

                Case "C"
                    mTabela = "`VendaC`"
                    mNomeTabela = Global.Mireria.Configuracao.Modelos.Tipos.Preco.C

                ' Any unlisted text, such as a typed value, falls back to the default price
                ' column.
                Case Else
                    mTabela = "`Preço de venda`"
                    mNomeTabela = Global.Mireria.Configuracao.Modelos.Tipos.Preco.Padrão
            End Select

            ' Setting OK closes a modally shown form and tells the caller the properties are
            ' filled.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    Private Sub frmTabelaPreco_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Opens the list at once so a profile can be chosen without an extra click.
        Me.cbPerfil.DroppedDown = True
    End Sub
End Class
