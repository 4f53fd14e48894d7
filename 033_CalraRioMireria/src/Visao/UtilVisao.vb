Namespace Visao
    ''' <summary>Drawing and placing helpers of the screens.</summary>
    Public NotInheritable Class UtilVisao

        Public Shared Sub CentralizarForm(form As Form)
            Dim area = Screen.FromControl(form).WorkingArea
            form.Location = New Point(area.Left + (area.Width - form.Width) \ 2, area.Top + (area.Height - form.Height) \ 2)
        End Sub

        ''' <summary>A horizontal line from (x, y), comprimento pixels long; arredondada gives it round ends.</summary>
        Public Shared Sub DesenharLinha(x As Integer, y As Integer, comprimento As Integer, cor As Color, espessura As Integer, arredondada As Boolean, e As PaintEventArgs)
            Using caneta As New Pen(cor, espessura)
                If arredondada Then
                    caneta.StartCap = Drawing2D.LineCap.Round
                    caneta.EndCap = Drawing2D.LineCap.Round
                End If
                e.Graphics.DrawLine(caneta, x, y, x + comprimento, y)
            End Using
        End Sub

        ''' <summary>A border around the control, drawn on its parent's paint (light gray unless cor is given).</summary>
        Public Shared Sub DesenharRetangulo(controle As Control, e As PaintEventArgs, Optional cor As Color? = Nothing)
            DesenharRetangulo(New Rectangle(controle.Left - 1, controle.Top - 1, controle.Width + 1, controle.Height + 1), e, cor)
        End Sub

        Public Shared Sub DesenharRetangulo(retangulo As Rectangle, e As PaintEventArgs, Optional cor As Color? = Nothing)
            Using caneta As New Pen(If(cor, Color.LightGray))
                e.Graphics.DrawRectangle(caneta, retangulo.X, retangulo.Y, retangulo.Width - 1, retangulo.Height - 1)
            End Using
        End Sub

        Public Shared Function GetLarguraTelaAtual(form As Form) As Integer
            Return Screen.FromControl(form).Bounds.Width
        End Function

        Public Shared Function GetAlturaTelaAtual(form As Form) As Integer
            Return Screen.FromControl(form).Bounds.Height
        End Function

        ''' <summary>
        ''' A notice in the corner of the screen for the given seconds; a click on it runs acao and
        ''' closes it.
        ''' </summary>
        Public Shared Sub CriarNotificacao(titulo As String, subtitulo As String, texto As String, imagem As Image, segundos As Integer, Optional acao As Action = Nothing)
            Dim aviso As New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False, .TopMost = True,
                                        .StartPosition = FormStartPosition.Manual, .Size = New Size(360, 120), .Text = titulo}
            Dim figura As New PictureBox With {.Image = imagem, .SizeMode = PictureBoxSizeMode.Zoom, .Dock = DockStyle.Left, .Width = 80}
            Dim mensagem As New Label With {.Text = subtitulo & vbCrLf & texto, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
            aviso.Controls.Add(mensagem)
            aviso.Controls.Add(figura)
            Dim area = Screen.PrimaryScreen.WorkingArea
            aviso.Location = New Point(area.Right - aviso.Width - 10, area.Bottom - aviso.Height - 10)
            Dim clique As EventHandler = Sub()
                                             aviso.Close()
                                             acao?.Invoke()
                                         End Sub
            AddHandler mensagem.Click, clique
            AddHandler figura.Click, clique
            Dim relogio As New System.Windows.Forms.Timer With {.Interval = Math.Max(1, segundos) * 1000}
            AddHandler relogio.Tick, Sub()
                                         relogio.Dispose()
                                         aviso.Close()
                                     End Sub
            AddHandler aviso.FormClosed, Sub() relogio.Dispose()
            aviso.Show()
            relogio.Start()
        End Sub

    End Class
End Namespace
