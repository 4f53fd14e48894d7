' Button with its Selectable style turned off, so it cannot take focus.
Namespace Util.Controles

Class BotaoSemFoco
    Inherits Button

    Public Sub New()
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class

End Namespace
