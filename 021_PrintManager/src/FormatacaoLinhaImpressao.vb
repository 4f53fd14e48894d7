' Holds the font and font style chosen for a printed line.
Imports System.Drawing

Public Class FormatacaoLinhaImpressao
    Property Fonte As Font
    Property Estilo As FontStyle
End Class
