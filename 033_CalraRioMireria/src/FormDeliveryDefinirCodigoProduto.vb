' Modal dialog that collects a product code: Confirmar closes with OK once the box is non-empty,
' Cancelar closes with Cancel, and the caller then reads Codigo or CodigoLongo.
Imports System.Windows.Forms

Public Class FormDeliveryDefinirCodigoProduto

#Region "Propriedades"

    ''' <summary>
    ''' Yields 0 when the text does not parse as an Integer, so "3000000000" gives 0 here but is
    ''' returned by CodigoLongo.
    ''' </summary>
    Public ReadOnly Property Codigo() As Integer
        Get
            Dim codigoInt As Integer
            If Integer.TryParse(textCodigo.Text, codigoInt) Then
                Return textCodigo.Text
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property CodigoLongo() As Long
        Get
            Dim codigoInt As Long
            If Long.TryParse(textCodigo.Text, codigoInt) Then
                Return textCodigo.Text
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

#Region "Métodos"

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        ' Only emptiness is checked, so unparseable text still closes with OK and both properties
        ' report 0.
        If String.IsNullOrEmpty(textCodigo.Text) Then
            MessageBox.Show("Informe o código", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub textCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textCodigo.KeyPress
        With e
            ' A True result marks the key handled, keeping it out of the box.
            .Handled = DigitacaoNumerica.Numeros(e, "")
        End With
    End Sub

#End Region

End Class
