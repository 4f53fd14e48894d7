' A notification badge control. Setting BadgeCount writes the number to the label and shows the
' label and its oval background only when the count is nonzero. A click on the picture is passed
' on as OnAlertaClick.
Namespace Visao.Alerta
Public Class AlertaControl

    Public Event OnAlertaClick()

    Public Property BadgeCount() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
            lbCount.Text = value

            If value = 0 Then
                lbCount.Visible = False
                OvalPictureBox1.Visible = False
            Else
                lbCount.Visible = True
                OvalPictureBox1.Visible = True
            End If

            ' Update repaints the control at once, so the new count shows before the caller
            ' continues.
            Me.Update()
        End Set
    End Property

    Private Sub pic_Click(sender As Object, e As EventArgs) Handles pic.Click
        RaiseEvent OnAlertaClick()
    End Sub
End Class
End Namespace
