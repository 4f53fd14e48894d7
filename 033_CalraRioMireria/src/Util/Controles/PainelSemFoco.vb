' Panel with its Selectable style turned off, so it cannot take focus.
Namespace Util.Controles

Public Class PainelSemFoco
    Inherits Panel

    Public Sub New()
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class

End Namespace
