' Data contracts describing an update response. ModUpdate pairs a ModUpdateStatus with an array of
' ModUpdates, and each ModUpdates entry carries an integer identifier, version and note texts, and
' arrays of SQL, query, module and rule entries. All three classes can be serialized both by
' DataContractSerializer and by [Serializable] formatters, keep undeclared XML in ExtensionData,
' and raise PropertyChanged from their setters. Setters of reference-typed members test by
' instance, so only assigning a different object or array notifies. Changes made inside an array
' or a nested object are never reported by the parent.
Namespace wsReportarErros
    
    ''' <summary>
    ''' Top-level contract. Status and Updates carry no Order, so they serialize alphabetically with
    ''' Status first, and either one is omitted from the XML when it is Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ModUpdate", [Namespace]:="http://tempuri.org/")>  _
    Public Class ModUpdate
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from [Serializable] output. Under DataContractSerializer it stores elements the
        ''' contract doesn't declare, so they survive a read-then-write round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField tolerates formatter streams that lack this field; it then stays Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusField As ModUpdateStatus
        
        ''' <summary>
        ''' Nothing and an empty array are different states: Nothing is omitted from the XML, while
        ''' an empty array is written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UpdatesField() As ModUpdates
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Status() As ModUpdateStatus
            Get
                Return Me.StatusField
            End Get
            Set
                ' The change test is ReferenceEquals. Reassigning the same ModUpdateStatus
                ' instance raises nothing, and editing that instance's own properties raises only
                ' its own PropertyChanged, never Status here.
                If (Object.ReferenceEquals(Me.StatusField, value) <> true) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Updates() As ModUpdates()
            Get
                Return Me.UpdatesField
            End Get
            Set
                ' Only a new array instance notifies; writing Updates(i) = x goes unreported. The
                ' getter returns the stored array itself, so callers can change it in place.
                If (Object.ReferenceEquals(Me.UpdatesField, value) <> true) Then
                    Me.UpdatesField = value
                    Me.RaisePropertyChanged("Updates")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raised with this instance as sender; nothing happens when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Serialized as cStatus, then xStatus (members without Order come first, in alphabetical
    ''' order), then DescStatus with Order 2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ModUpdateStatus", [Namespace]:="http://tempuri.org/")>  _
    Public Class ModUpdateStatus
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Unlike the string fields, this field has no OptionalField, so a [Serializable] stream
        ''' must contain it for deserialization to succeed.
        ''' </summary>
        Private cStatusField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xStatusField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescStatusField As String
        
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
        ''' IsRequired makes deserialization throw when the XML has no cStatus element. Because
        ''' EmitDefaultValue keeps its default here, 0 is still written out rather than dropped.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property cStatus() As Integer
            Get
                Return Me.cStatusField
            End Get
            Set
                ' Integers compare by value: setting 5 over 5 is silent, while setting 5 over 0
                ' raises PropertyChanged once.
                If (Me.cStatusField.Equals(value) <> true) Then
                    Me.cStatusField = value
                    Me.RaisePropertyChanged("cStatus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property xStatus() As String
            Get
                Return Me.xStatusField
            End Get
            Set
                ' Same instance test as the other string setters, so an equal but distinct string
                ' still notifies.
                If (Object.ReferenceEquals(Me.xStatusField, value) <> true) Then
                    Me.xStatusField = value
                    Me.RaisePropertyChanged("xStatus")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 places DescStatus after both unordered members, even though no member uses Order
        ''' 0 or 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property DescStatus() As String
            Get
                Return Me.DescStatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescStatusField, value) <> true) Then
                    Me.DescStatusField = value
                    Me.RaisePropertyChanged("DescStatus")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One update entry. Its XML order is ID_Atualizacao then Versao (both unordered, so
    ''' alphabetical), followed by Obs, SQLs, Consultas, Modulos and Regras by Order 2 to 6.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ModUpdates", [Namespace]:="http://tempuri.org/")>  _
    Public Class ModUpdates
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Like cStatusField, this field has no OptionalField and must be present in [Serializable]
        ''' streams.
        ''' </summary>
        Private ID_AtualizacaoField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VersaoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObsField As String
        
        ''' <summary>
        ''' These four collection fields start as Nothing and stay so when the incoming XML has no
        ''' matching element, so readers must test for Nothing before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SQLsField() As ModSQLs
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConsultasField() As ModConsultas
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ModulosField() As ModModulos
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegrasField() As ModRegras
        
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
        ''' IsRequired on the identifier: XML without ID_Atualizacao fails to deserialize, and 0 is
        ''' emitted rather than left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ID_Atualizacao() As Integer
            Get
                Return Me.ID_AtualizacaoField
            End Get
            Set
                ' Value comparison, so setting the same number again raises nothing.
                If (Me.ID_AtualizacaoField.Equals(value) <> true) Then
                    Me.ID_AtualizacaoField = value
                    Me.RaisePropertyChanged("ID_Atualizacao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Versao is held as plain text; nothing here parses or orders versions.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Versao() As String
            Get
                Return Me.VersaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VersaoField, value) <> true) Then
                    Me.VersaoField = value
                    Me.RaisePropertyChanged("Versao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 puts Obs right after the two unordered members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Obs() As String
            Get
                Return Me.ObsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ObsField, value) <> true) Then
                    Me.ObsField = value
                    Me.RaisePropertyChanged("Obs")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SQLs, Consultas, Modulos and Regras share one pattern: EmitDefaultValue false omits a
        ''' Nothing array, and an event fires only when a different array instance is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property SQLs() As ModSQLs()
            Get
                Return Me.SQLsField
            End Get
            Set
                ' Changing an element of the current array leaves this test true for the same
                ' reference, so no PropertyChanged is raised.
                If (Object.ReferenceEquals(Me.SQLsField, value) <> true) Then
                    Me.SQLsField = value
                    Me.RaisePropertyChanged("SQLs")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property Consultas() As ModConsultas()
            Get
                Return Me.ConsultasField
            End Get
            Set
                ' The getter hands back the stored Consultas array itself, so edits through it
                ' change this entry without notification.
                If (Object.ReferenceEquals(Me.ConsultasField, value) <> true) Then
                    Me.ConsultasField = value
                    Me.RaisePropertyChanged("Consultas")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property Modulos() As ModModulos()
            Get
                Return Me.ModulosField
            End Get
            Set
                ' Assigning Modulos the array it already holds, even after resizing it in place
                ' elsewhere, is silent.
                If (Object.ReferenceEquals(Me.ModulosField, value) <> true) Then
                    Me.ModulosField = value
                    Me.RaisePropertyChanged("Modulos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property Regras() As ModRegras()
            Get
                Return Me.RegrasField
            End Get
            Set
                ' Regras follows the same instance test; Nothing to Nothing raises nothing.
                If (Object.ReferenceEquals(Me.RegrasField, value) <> true) Then
                    Me.RegrasField = value
                    Me.RaisePropertyChanged("Regras")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Used by every setter in this class; handlers receive the property name as a string, for
        ''' example "SQLs" after SQLs gets a new array.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
