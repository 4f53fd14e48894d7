Imports Mireria.DataManager.Modelo

Public Class frmConfiguracaoInicial

    Private Property listaConfiguracoes As List(Of ECFConfig)
    Public Sub New(listaConfiguracoes As List(Of ECFConfig))

        InitializeComponent()
        Me.listaConfiguracoes = listaConfiguracoes
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        ' --> config inicial para apenas clonar
        ' OK only when a configuration was cloned or imported; No (as dismissed) when that was
        ' cancelled or refused.
        If rbClonarConfiguracao.Checked Then
            Me.DialogResult = If(Me.ClonarConfiguracao(), DialogResult.OK, DialogResult.No)
        End If

        If rbImportarConfiguracaoXML.Checked Then
            Me.DialogResult = If(Me.ImportarXML(), DialogResult.OK, DialogResult.No)
        End If

        If rbNovaConfiguracao.Checked Then
            Me.NovaConfiguracao()
            ' Manual setup returns Cancel, not OK, so the caller can tell it apart from cloning or
            ' importing.
            Me.DialogResult = DialogResult.Cancel
        End If

        Me.Close()

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Also handles the "Não" button, so its designer result of Cancel becomes No; the caller tells
    ''' No (dismissed) from Cancel (manual setup).
    ''' </summary>
    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click, btnCancelar.Click

        Me.DialogResult = DialogResult.No
        Me.Close()

    End Sub

    Private Sub frmConfiguracaoInicial_Load(sender As Object, e As EventArgs) Handles Me.Load

        If IsNothing(Me.listaConfiguracoes) OrElse Me.listaConfiguracoes.Count = 0 Then

            rbClonarConfiguracao.Enabled = False
            ' Clone starts checked in the designer, so the selection moves to XML import when
            ' there is no other configuration.
            rbImportarConfiguracaoXML.Checked = True

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Sem utilidade
    ''' </summary>
    Private Sub NovaConfiguracao()


    End Sub

    Private Function ImportarXML() As Boolean

        Return Visao.ConfiguracaoInicial.ConfiguracaoInicialUtils.ImportarConfiguracaoXML()

    End Function

    Private Function ClonarConfiguracao() As Boolean

        ' Reached only with a non-empty list, because Load moves the selection off cloning when
        ' there is none.
        Dim lista = Me.GetConfiguracoes(listaConfiguracoes)
        Dim frm As New frmConfiguracaoInicialListaConfiguracoes(lista)

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return Visao.ConfiguracaoInicial.ConfiguracaoInicialUtils.ClonarConfiguracao(frm.Configuracao)
        End If

        Return False

    End Function

    Private Function GetConfiguracoes(lista As List(Of ECFConfig)) As List(Of ViewModels.Configuracao.ConfiguracaoInicial.LinhaListaConfiguracaoInicial)
        Return lista.Select(Function(e) New ViewModels.Configuracao.ConfiguracaoInicial.LinhaListaConfiguracaoInicial(e)).ToList
    End Function


End Class
