' Selects and runs the combo promotion calculator for a promotion type string. On every call it
' scans the types of the executing assembly and creates the first class whose PromocaoComboTipo
' attribute matches the requested type. It then hands the order to that class's Aplicar. If no
' class matches, the discount is 0. The service is reached through the lazily created shared
' instance in GetInstance.
Imports System.Reflection
Imports Mireria.DataManager.Modelo

Namespace Utils.Promocao.PromocaoCombo

  Public Class PromocaoComboService

    Private Shared instancia As PromocaoComboService

    ''' <summary>
    ''' The order is passed ByRef to the chosen calculator, which changes its items' discount
    ''' fields.
    ''' </summary>
    Public Function Aplicar(tipoPromocao As String, ByRef pedido As Pedido) As Decimal
      Dim calculadora As IPromocaoComboCalculo = GetPromocaoCalculadora(tipoPromocao)
      If (calculadora IsNot Nothing) Then
        Return calculadora.Aplicar(pedido)
      Else
        Return 0
      End If
    End Function

    ''' <summary>
    ''' Nothing is cached, so every call repeats the reflection scan.
    ''' </summary>
    Private Function GetPromocaoCalculadora(tipoPromocao As String) As IPromocaoComboCalculo
      Dim calculadoras As List(Of Type) = GetCalculatoras()
      Return GetCalculadoraByTipoPromocao(calculadoras, tipoPromocao)
    End Function

    Private Function GetCalculadoraByTipoPromocao(calculadoras As List(Of Type), tipoPromocao As String) As IPromocaoComboCalculo
      For Each calculadoraType As Type In calculadoras
        If (VerificarTipoPromocaoCalculadora(calculadoraType, tipoPromocao)) Then
          ' The new object is converted to IPromocaoComboCalculo on return, so a tagged class
          ' needs a parameterless constructor and must implement that interface.
          Return Activator.CreateInstance(calculadoraType)
        End If
      Next
      Return Nothing
    End Function

    Private Function VerificarTipoPromocaoCalculadora(calc As Type, tipoPromocao As String) As Boolean
      ' This overload also returns attributes inherited from base classes, so a subclass of a
      ' tagged calculator matches the same type.
      Dim attributes = Attribute.GetCustomAttributes(calc)
      For Each attr As Attribute In attributes
        If TypeOf attr Is PromocaoComboTipoAttribute Then
          Dim atributoTipo = CType(attr, PromocaoComboTipoAttribute)
          ' String.Equals is an ordinal, case-sensitive comparison, so the requested type must
          ' match the attribute text exactly.
          If (atributoTipo.Tipo.Equals(tipoPromocao)) Then
            Return True
          End If
        End If
      Next
      Return False
    End Function

    Public Shared ReadOnly Property GetInstance As PromocaoComboService
      Get
        If instancia Is Nothing Then
          instancia = New PromocaoComboService()
        End If
        Return instancia
      End Get
    End Property

    Private Shared Function GetCalculatoras() As List(Of Type)
      Return GetCalcularorasByReflexion()
    End Function

    Private Shared Function GetCalcularorasByReflexion() As List(Of Type)
      Dim tipo = GetType(IPromocaoComboCalculo)
      Dim tipos As List(Of Type)
      Try
        tipos = GetClasses().ToList()
      Catch ex As ReflectionTypeLoadException
        For Each ltype As Exception In ex.LoaderExceptions
          Dim msg = ltype.Message
          Dim ex_type = ltype.GetType()
        Next
      End Try
      Return tipos
    End Function

    Private Shared Function GetClasses() As IEnumerable(Of Type)
      ' Calculators defined in other assemblies are never found.
      Dim asm = Assembly.GetExecutingAssembly()
      Return asm.GetTypes()
    End Function

  End Class

  ''' <summary>
  ''' The tag is limited to classes and, with the default AllowMultiple, a class carries at most
  ''' one.
  ''' </summary>
  <AttributeUsage(AttributeTargets.[Class])>
  Public Class PromocaoComboTipoAttribute
    Inherits Attribute

    Public Property Tipo As String

    Public Sub New(valorTipo As String)
      Me.Tipo = valorTipo
    End Sub

  End Class

End Namespace
