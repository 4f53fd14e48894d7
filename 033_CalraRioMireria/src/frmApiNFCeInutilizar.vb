' Lets the user void a range of NFCe numbers. On load, the series comes from configuration, or the
' four-argument constructor's values fill and lock the range fields. Confirm checks the
' justification, then the fields through ValidarEntrada, then the range through NFCeUtils. It then
' asks NFCeUtils to void the range and, on success, records it and closes with OK. Failures show a
' message; depending on the branch, the form either closes with Cancel or stays open for
' correction.
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Utils

Public Class frmApiNFCeInutilizar

#Region "Variaveis"
    Private id As String
    Private mControleNFCeInutilizadas As ControleNFCeInutilizadas
    Private mControlePedido As ControlePedido

    'Numeração selecionada 
    Private mNumeroSelecionado As Boolean = False
    Private mNumeroInicial As String
    Private mNumeroFinal As String
    Private mNumeroSerie As String
    Private mJustificativa As String

    'Mensagens de aviso
    Private Const SUCESSO_INUTILIZACAO As String = "Inutilização realizada com sucesso"
#End Region

#Region "Objetos"

#Region "Instancias"
    ''' <summary>
    ''' Built on first access with the default remote connection string, then reused for the life of
    ''' the form.
    ''' </summary>
    Private ReadOnly Property ControleNFCeInutilizadas As ControleNFCeInutilizadas
        Get
            If mControleNFCeInutilizadas Is Nothing Then
                Dim stringconnection = StringConexaoFactory.GetDefaultStringConnectionRemoto()
                mControleNFCeInutilizadas = New ControleNFCeInutilizadas(stringconnection)
            End If
            Return mControleNFCeInutilizadas
        End Get
    End Property
    Private ReadOnly Property ControlePedido As ControlePedido
        Get
            If mControlePedido Is Nothing Then
                Dim stringconnection = StringConexaoFactory.GetDefaultStringConnectionRemoto()
                mControlePedido = New ControlePedido(stringconnection)
            End If
            Return mControlePedido
        End Get
    End Property
#End Region

#Region "Construtores"
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Me.New runs InitializeComponent first; the stored values are only copied into the controls
    ''' in the Load handler.
    ''' </summary>
    Public Sub New(numeroInicial As String, numeroFinal As String, numeroSerie As String, justificativa As String)
        Me.New()

        ' This flag tells the Load handler to fill and lock the number and series fields.
        mNumeroSelecionado = True
        mNumeroInicial = numeroInicial
        mNumeroFinal = numeroFinal
        mNumeroSerie = numeroSerie
        mJustificativa = justificativa
    End Sub
#End Region

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Evento para realizar inutilização de faixas de NFCe
    ''' </summary> 
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            ' Setting DialogResult on a modally shown form closes it, so a rejected justification
            ' ends the dialog with Cancel.
            If Not (NFCeUtils.InutilizacaoValidar(rtbJustificativa.Text)) Then
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Return
            End If

            Cursor = Cursors.WaitCursor

            'Validar os inputs
            ValidarEntrada()

            Dim errInutilizacao As String = String.Empty
            ' The series is only checked for being non-empty, so a non-numeric series fails in
            ' CInt and falls to the general Catch, which cancels and logs.
            Dim numeroInicial = CInt(txtNumeroI.Text)
            Dim numeroFinal = CInt(txtNumeroF.Text)
            Dim serie = CInt(txtSerie.Text)

            'Validar a faixa de numeração.
            Dim mensagem As String = String.Empty
            ' If the range is rejected, DialogResult is left unset, so the form stays open.
            If Not NFCeUtils.InutilizacaoValidarIntervalo(numeroInicial, numeroFinal, serie, mensagem, True) Then
                Return
            End If

            Dim RetEnvio As NFeManager.Integracao.Models.RetBase

            'Inutilizar faixa de numeracao.
            If NFCeUtils.InutilizarFaixa(CInt(txtNumeroI.Text), CInt(txtNumeroF.Text), CInt(txtSerie.Text), RetEnvio, rtbJustificativa.Text, errInutilizacao) Then
                ' The voided range is recorded with the current time as text and the response
                ' returned by InutilizarFaixa.
                NFCeUtils.InutilizacaoLancarNFCe(CInt(txtNumeroI.Text), CInt(txtNumeroF.Text), CInt(txtSerie.Text), CStr(Date.Now), RetEnvio, True)
                MessageBox.Show(Me, SUCESSO_INUTILIZACAO, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                ' This fallback is used when NFCeUtils reports failure without any error text.
                If String.IsNullOrEmpty(errInutilizacao) Then errInutilizacao = "Não foi possível realizar a inutilização"

                MessageBox.Show(errInutilizacao, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As ArgumentException
            ' These are the validation errors from ValidarEntrada; the form stays open so the user
            ' can correct the field.
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            ' Any other error closes the dialog and is also logged.
            LogException.Main(ex, "", True)
        Finally
            ' This runs on every path, including the early Returns, so the wait cursor never
            ' sticks.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks the fields in order and throws on the first one that fails.
    ''' </summary>
    Private Sub ValidarEntrada()
        If Not IsNumeric(txtNumeroI.Text) Then
            Throw New ArgumentException("Número inicial deve ser um número")
        End If

        If Not IsNumeric(txtNumeroF.Text) Then
            Throw New ArgumentException("Número final deve ser um número")
        End If

        If Not IsNumeric(txtModelo.Text) Then
            Throw New ArgumentException("Modelo deve ser um número")
        End If

        If txtSerie.Text.Equals(String.Empty) Then
            Throw New ArgumentException("Série deve ser informado.")
        End If

        ' The justification must be at least 15 characters: a 14-character text is rejected and a
        ' 15-character one passes.
        If rtbJustificativa.Text.Length < 15 Then
            Throw New ArgumentException("Justificativa deve ter mais de 14 caracteres.")
        End If
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs)
        Dispose()
        Return
    End Sub

    Private Sub formNFCeInutilizar_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This configured series is the default and is overwritten below when values were preset.
        txtSerie.Text = MireriaConfig.NFCe_Serie

        If mNumeroSelecionado Then
            txtNumeroI.Text = mNumeroInicial
            txtNumeroI.Enabled = False
            txtNumeroF.Text = mNumeroFinal
            txtNumeroF.Enabled = False
            txtSerie.Text = mNumeroSerie
            txtSerie.Enabled = False
            ' The justification is prefilled but left editable.
            rtbJustificativa.Text = mJustificativa
        End If
    End Sub

    Private Sub rtbJustificativa_TextChanged(sender As Object, e As EventArgs) Handles rtbJustificativa.TextChanged
        ' For example, a 15-character justification shows "Letras:15", the minimum that
        ' ValidarEntrada accepts.
        txtLetrasDigitadas.Text = String.Format("Letras:{0}", rtbJustificativa.Text.Length)
    End Sub

#End Region

End Class
