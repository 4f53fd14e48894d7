' Defines a status message exchanged with a registration service: a required integer code, three
' required flags, optional texts and an optional collection of SQL entries. Serialization is
' declared twice, by private fields for formatter-based serialization and by DataMember properties
' for DataContractSerializer. Each setter compares the stored value and raises PropertyChanged
' only when it differs.
Option Strict On
Option Explicit On


Namespace wsRegistro
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="wsRegistroModStatus", [Namespace]:="http://tempuri.org/")>  _
    Public Class wsRegistroModStatus
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unrecognised XML members across a DataContract round trip; NonSerialized excludes
        ''' it from formatter-based serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The integer and four Boolean fields lack OptionalField, so formatter-based
        ''' deserialization expects them in the stream, while the string and array fields may be
        ''' absent and stay Nothing.
        ''' </summary>
        Private cStatusField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xStatusField As String
        
        Private MsgField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xMsgField As String
        
        Private QuitField As Boolean
        
        Private SaveField As Boolean
        
        Private SqlField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xSqlField As ArrayOfWsRegistroModSQL
        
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
        ''' IsRequired makes DataContract deserialization throw when the element is missing;
        ''' EmitDefaultValue stays true, so a value of 0 is still written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property cStatus() As Integer
            Get
                Return Me.cStatusField
            End Get
            Set
                ' Equals compares values here, so assigning 5 when 5 is stored raises nothing; the
                ' Boolean setters work the same way.
                If (Me.cStatusField.Equals(value) <> true) Then
                    Me.cStatusField = value
                    Me.RaisePropertyChanged("cStatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing is omitted from the XML; with cStatus also lacking an Order, the two come first,
        ''' cStatus before xStatus alphabetically, followed by Msg, xMsg, Quit, Save, Sql and xSql
        ''' by ascending Order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property xStatus() As String
            Get
                Return Me.xStatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xStatusField, value) <> true) Then
                    Me.xStatusField = value
                    Me.RaisePropertyChanged("xStatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required like cStatus, so a false value is still serialized rather than dropped.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property Msg() As Boolean
            Get
                Return Me.MsgField
            End Get
            Set
                If (Me.MsgField.Equals(value) <> true) Then
                    Me.MsgField = value
                    Me.RaisePropertyChanged("Msg")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property xMsg() As String
            Get
                Return Me.xMsgField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xMsgField, value) <> true) Then
                    Me.xMsgField = value
                    Me.RaisePropertyChanged("xMsg")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property Quit() As Boolean
            Get
                Return Me.QuitField
            End Get
            Set
                If (Me.QuitField.Equals(value) <> true) Then
                    Me.QuitField = value
                    Me.RaisePropertyChanged("Quit")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property Save() As Boolean
            Get
                Return Me.SaveField
            End Get
            Set
                If (Me.SaveField.Equals(value) <> true) Then
                    Me.SaveField = value
                    Me.RaisePropertyChanged("Save")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property Sql() As Boolean
            Get
                Return Me.SqlField
            End Get
            Set
                If (Me.SqlField.Equals(value) <> true) Then
                    Me.SqlField = value
                    Me.RaisePropertyChanged("Sql")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The setter compares the collection by reference, so adding items to the stored instance
        ''' changes its contents without raising PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property xSql() As ArrayOfWsRegistroModSQL
            Get
                Return Me.xSqlField
            End Get
            Set
                If (Object.ReferenceEquals(Me.xSqlField, value) <> true) Then
                    Me.xSqlField = value
                    Me.RaisePropertyChanged("xSql")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Setters pass their own property name as a literal string, so renaming a property needs
        ''' the matching string changed to keep notifications accurate.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
