Option Compare Text

Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Util.CustomExtensions

Public Module ControlClone

    ''' <summary>
    ''' Clona todas as propriedades de leitura e escrita, Exceto QUEBRA DE LINHA(Controles que lançem exceptions devem ser tratados)
    ''' </summary>
    ''' <typeparam name="T">Tipo de controle herdado de formsControl</typeparam>
    ''' <param name="controlToClone">controle de origem(Copiar de)</param>
    ''' <returns>O Clone gerado, após executar sua inicialização(Propriedades "Não" inicializáveis retornam em seu estado de cópia)</returns>
    <Extension()>
    Public Function Clone(Of T As Control)(ByVal controlToClone As T) As T
        ' Properties come from T, the declared type. Properties that exist only on a subclass of T
        ' are not copied.
        Dim controlType = GetType(T)
        Dim controlProperties = controlType.GetProperties(BindingFlags.Public _
                                        Or BindingFlags.Instance)
        ' T needs a public parameterless constructor, or Activator throws.
        Dim newControl As T = Activator.CreateInstance(Of T)()
        ' GetProperties has no fixed order, so setters that depend on one another may run in any
        ' order. Any setter that throws aborts the whole clone.
        For Each propriedade As PropertyInfo In controlProperties
            If propriedade.CanWrite Then
                ' Option Compare Text makes this name check case-insensitive.
                If propriedade.Name <> "WindowTarget" Then _
                propriedade.SetValue(newControl, propriedade.GetValue(controlToClone, Nothing), Nothing)
            End If
        Next

        Return newControl
    End Function

End Module

End Namespace
