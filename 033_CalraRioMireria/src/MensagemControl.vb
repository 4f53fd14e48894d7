''' <summary>
''' Declares a public class; this declaration adds no fields, methods or state.
''' </summary>
Public Class MensagemControl

End Class
