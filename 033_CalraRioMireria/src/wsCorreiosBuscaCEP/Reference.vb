' Defines the data contracts that replies of a postal-code lookup service are read into: one
' record for a postal-code result, one for a city, and a list type for city results. Each class
' keeps its values in private fields and exposes them through properties marked DataMember.
' DataContractSerializer matches XML elements to those properties by name and Order and calls
' their setters, while binary serialization works on the fields, which is why OptionalField and
' NonSerialized sit on fields. Every data setter stores a value and calls RaisePropertyChanged
' only when the value differs, so listeners hear only about changes. Instances need no call order:
' they can be created empty and filled one property at a time, or filled by the serializer.
Option Strict On
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Runtime.Serialization

Namespace wsCorreiosBuscaCEP
    
    ''' <summary>
    ''' Data contract for a postal-code lookup reply. Name, Namespace, member names and Order values
    ''' must match the service XML, or replies no longer deserialize.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ModeloCEP", [Namespace]:="http://tempuri.org/")>  _
    Public Class ModeloCEP
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements the contract does not know, so they survive a round trip. NonSerialized
        ''' keeps it out of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Status is the only field without OptionalField, so binary data that lacks it does not
        ''' deserialize.
        ''' </summary>
        Private StatusField As Integer
        
        ''' <summary>
        ''' OptionalField lets binary data that lacks this field still deserialize, leaving the
        ''' field Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDescField As String
        
        ''' <summary>
        ''' Backs Logradouro and, like every string field below it, stays Nothing until a setter
        ''' runs or a reply supplies the element, so callers must allow for Nothing in each of them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LogradouroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BairroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cCidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xUFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cUFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PaisField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cPaisField As String
        
        ''' <summary>
        ''' Backs CEP, the last ordered member, so its element comes after cPais; moving its Order
        ''' would move the element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CEPField As String
        
        ''' <summary>
        ''' Hidden from property grids and designers.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns whatever the deserializer stored, or Nothing if the reply held no
                ' unknown elements; serializing the object again writes those elements back out.
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data properties, this setter neither compares values nor raises
                ' PropertyChanged, so replacing the extension data goes unnoticed by listeners.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired means a reply without a Status element fails to deserialize, and 0 is still
        ''' written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Status() As Integer
            Get
                ' Returns 0 on a new instance, so an unset Status cannot be told apart from a
                ' reply whose Status is 0.
                Return Me.StatusField
            End Get
            Set
                ' Raises PropertyChanged only when the value actually changes.
                If (Me.StatusField.Equals(value) <> true) Then
                    ' Example: on a new instance the field is 0, so setting Status to 0 raises
                    ' nothing, while setting it to 1 stores 1 and raises one event named "Status".
                    Me.StatusField = value
                    ' The string must match the property name exactly, because listeners that
                    ' filter PropertyChanged by name compare against it; renaming the property
                    ' without this literal leaves them waiting for a name that is never raised.
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue False omits the element when the value is Nothing. With no Order, it is
        ''' written before the ordered members, right after Status.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property StatusDesc() As String
            Get
                ' Nothing when the reply had no StatusDesc element; only Status is required, so
                ' every string property in this class can come back Nothing.
                Return Me.StatusDescField
            End Get
            Set
                ' ReferenceEquals compares instances, so an equal string in a new instance still
                ' raises the event, while Nothing to Nothing does not.
                If (Object.ReferenceEquals(Me.StatusDescField, value) <> true) Then
                    ' An empty string is not the default value, so after setting "" the element is
                    ' still written, as an empty element; only Nothing is left out.
                    Me.StatusDescField = value
                    Me.RaisePropertyChanged("StatusDesc")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' From Order 2 on, these set the element sequence after the unordered members. Order 1 is
        ''' unused, which works because only relative order counts.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Logradouro() As String
            Get
                ' Reading follows the member sequence: with Order 2 this element is expected after
                ' StatusDesc and before Bairro, and one found out of place is not mapped to this
                ' property.
                Return Me.LogradouroField
            End Get
            Set
                ' Assigning the same string object back, as in Logradouro = Logradouro, raises
                ' nothing, while a separate string with equal text raises PropertyChanged.
                If (Object.ReferenceEquals(Me.LogradouroField, value) <> true) Then
                    Me.LogradouroField = value
                    Me.RaisePropertyChanged("Logradouro")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Bairro sits between Logradouro (2) and Cidade (4), so the three are written and read in
        ''' that sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Bairro() As String
            Get
                Return Me.BairroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BairroField, value) <> true) Then
                    Me.BairroField = value
                    Me.RaisePropertyChanged("Bairro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property Cidade() As String
            Get
                Return Me.CidadeField
            End Get
            Set
                ' Replacing a value with Nothing raises an event, as does replacing Nothing with a
                ' value; only Nothing to Nothing is silent.
                If (Object.ReferenceEquals(Me.CidadeField, value) <> true) Then
                    Me.CidadeField = value
                    Me.RaisePropertyChanged("Cidade")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 5 places cCidade by number, not by name, so its lowercase first letter has no
        ''' effect on its position here, unlike in ModeloCidade.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property cCidade() As String
            Get
                Return Me.cCidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cCidadeField, value) <> true) Then
                    Me.cCidadeField = value
                    Me.RaisePropertyChanged("cCidade")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With Order values 6, 7 and 8, UF, xUF and cUF are written in that sequence rather than
        ''' alphabetically.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property UF() As String
            Get
                Return Me.UFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UFField, value) <> true) Then
                    Me.UFField = value
                    Me.RaisePropertyChanged("UF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property xUF() As String
            Get
                Return Me.xUFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xUFField, value) <> true) Then
                    Me.xUFField = value
                    Me.RaisePropertyChanged("xUF")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property cUF() As String
            Get
                Return Me.cUFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cUFField, value) <> true) Then
                    Me.cUFField = value
                    Me.RaisePropertyChanged("cUF")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Pais and cPais take Orders 9 and 10, just before CEP at 11.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property Pais() As String
            Get
                Return Me.PaisField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PaisField, value) <> true) Then
                    Me.PaisField = value
                    Me.RaisePropertyChanged("Pais")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public Property cPais() As String
            Get
                Return Me.cPaisField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cPaisField, value) <> true) Then
                    Me.cPaisField = value
                    Me.RaisePropertyChanged("cPais")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public Property CEP() As String
            Get
                Return Me.CEPField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CEPField, value) <> true) Then
                    Me.CEPField = value
                    Me.RaisePropertyChanged("CEP")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from each setter, on the thread that sets the value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' With no subscribers, RaiseEvent does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Builds a fresh PropertyChangedEventArgs on each call and runs the handlers
            ' synchronously, in the order they were added, before the setter returns. A handler
            ' that throws sends the exception out of the setter after the field already holds the
            ' new value. Being Protected, a subclass can raise the event for its own properties.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Data contract for one city record, with the same conventions as ModeloCEP.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ModeloCidade", [Namespace]:="http://tempuri.org/")>  _
    Public Class ModeloCidade
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Plays the same role as in ModeloCEP: it holds unknown elements from a city reply and is
        ''' skipped by binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Every field of ModeloCidade is OptionalField, so, unlike ModeloCEP, binary data missing
        ''' any one of them still deserializes.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cCidadeField As String
        
        ''' <summary>
        ''' Backs xCidade; Nothing until set or supplied by a reply.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xCidadeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private cUFField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xUFField As String
        
        ''' <summary>
        ''' Kept out of property grids, so only the six city values show when an instance is shown
        ''' in one.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Cidade, cCidade and xCidade have no Order, so they are written first, sorted by name,
        ''' followed by UF, cUF and xUF by Order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Cidade() As String
            Get
                Return Me.CidadeField
            End Get
            Set
                ' As in ModeloCEP, a new string instance raises PropertyChanged even when equal.
                If (Object.ReferenceEquals(Me.CidadeField, value) <> true) Then
                    Me.CidadeField = value
                    Me.RaisePropertyChanged("Cidade")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal name sorting puts Cidade before cCidade, because capital C sorts before
        ''' lowercase c, and xCidade after both; renaming any of these three can change the element
        ''' order and break matching against the reply.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property cCidade() As String
            Get
                Return Me.cCidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cCidadeField, value) <> true) Then
                    Me.cCidadeField = value
                    Me.RaisePropertyChanged("cCidade")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property xCidade() As String
            Get
                Return Me.xCidadeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xCidadeField, value) <> true) Then
                    Me.xCidadeField = value
                    Me.RaisePropertyChanged("xCidade")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' UF starts at Order 3, but the unordered members come first whatever the numbers, so only
        ''' the relative sequence counts: UF, cUF, xUF. This puts cUF before xUF, while ModeloCEP
        ''' writes xUF before cUF.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property UF() As String
            Get
                Return Me.UFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UFField, value) <> true) Then
                    Me.UFField = value
                    Me.RaisePropertyChanged("UF")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' cUF has Order 4 here but 8 in ModeloCEP; each contract keeps its own sequence, so
        ''' changing one does not affect the other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property cUF() As String
            Get
                Return Me.cUFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.cUFField, value) <> true) Then
                    Me.cUFField = value
                    Me.RaisePropertyChanged("cUF")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' As the last member, xUF is read only after cUF; a reply that lists xUF first does not
        ''' fill this property from that element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property xUF() As String
            Get
                Return Me.xUFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xUFField, value) <> true) Then
                    Me.xUFField = value
                    Me.RaisePropertyChanged("xUF")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from each of the six data setters, never from ExtensionData.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' As in ModeloCEP, handlers run on the thread that called the setter, and the property
            ' name arrives exactly as each setter spells it.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
Namespace wsCorreiosBuscaCEP
    
    ''' <summary>
    ''' Collection contract that serializes as ArrayOfGetCidadesRet, with each item as a
    ''' getCidadesRet element. It adds no members beyond List.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.CollectionDataContractAttribute(Name:="ArrayOfGetCidadesRet", [Namespace]:="http://tempuri.org/", ItemName:="getCidadesRet")>  _
    Public Class ArrayOfGetCidadesRet
        Inherits System.Collections.Generic.List(Of getCidadesRet)
    End Class
    
End Namespace
