Namespace wsReportarErros
    
    ''' <summary>
    ''' Data contract named ModSQLs. Members without an Order come first, sorted alphabetically, and
    ''' then come members with an Order, sorted by that number. So the element sequence on the wire
    ''' is ID_SQL, TabelaNome, CriarLocal, SQL, Obs. Renaming a property or changing an Order
    ''' changes the XML that this contract expects.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ModSQLs", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ModSQLs
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized leaves this field out of serialization through SerializableAttribute
        ''' formatters. Unknown elements are therefore kept only on the data contract path, and a
        ''' copy made by a binary formatter comes back with this field set to Nothing.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' This field has no OptionalField attribute, unlike the string fields, so a
        ''' SerializableAttribute formatter that reads a stream without it fails instead of leaving
        ''' 0.
        ''' </summary>
        Private ID_SQLField As Integer
        
        ''' <summary>
        ''' OptionalField lets a SerializableAttribute formatter accept a stream that lacks this
        ''' field. The field then stays Nothing instead of causing a deserialization error.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TabelaNomeField As String
        
        Private CriarLocalField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SQLField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObsField As String
        
        ''' <summary>
        ''' Browsable(False) hides this slot from property grids. Its setter stores the value
        ''' directly and raises no PropertyChanged, unlike every data member below.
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
        ''' IsRequired makes deserialization throw a SerializationException when the ID_SQL element
        ''' is absent. Because EmitDefaultValue keeps its default of True, a value of 0 is still
        ''' written out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ID_SQL() As Integer
            Get
                Return Me.ID_SQLField
            End Get
            Set
                ' Integer.Equals compares values. Assigning 7 when the field already holds 7 skips
                ' both the store and the notification, so listeners only hear about real changes.
                If (Me.ID_SQLField.Equals(value) <> true) Then
                    Me.ID_SQLField = value
                    Me.RaisePropertyChanged("ID_SQL")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue:=False means a Nothing value is omitted from the output rather than
        ''' written as a nil element. Since this member is not required, reading such a message back
        ''' leaves TabelaNome as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property TabelaNome() As String
            Get
                Return Me.TabelaNomeField
            End Get
            Set
                ' ReferenceEquals compares identity, not text. Assigning a different String
                ' instance that holds the same characters still counts as a change and raises
                ' PropertyChanged, while assigning Nothing over Nothing returns silently.
                If (Object.ReferenceEquals(Me.TabelaNomeField, value) <> true) Then
                    Me.TabelaNomeField = value
                    Me.RaisePropertyChanged("TabelaNome")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A required Boolean is always written, False included, and a message missing the element
        ''' fails to deserialize. Order 2 places it after the two unordered members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property CriarLocal() As Boolean
            Get
                Return Me.CriarLocalField
            End Get
            Set
                If (Me.CriarLocalField.Equals(value) <> true) Then
                    Me.CriarLocalField = value
                    Me.RaisePropertyChanged("CriarLocal")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property SQL() As String
            Get
                Return Me.SQLField
            End Get
            Set
                ' Same identity test as TabelaNome. A caller that rebuilds an equal SQL string on
                ' each refresh triggers a notification every time.
                If (Object.ReferenceEquals(Me.SQLField, value) <> true) Then
                    Me.SQLField = value
                    Me.RaisePropertyChanged("SQL")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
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
        ''' VB backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads directly to invoke the subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so only this class or a subclass can raise the event. The name passed must
        ''' match a property name exactly, because listeners use the string to decide what to
        ''' reread.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate to a local means that a handler removed on another thread
            ' between the Nothing test and the call cannot cause a null invocation.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Data contract named ModConsultas. Its two required integers have no Order, so they lead
    ''' alphabetically as ID_Consulta then Operacao. They are followed by ConsultaNome (2), SQL (3)
    ''' and Obs (4). The SQL and Obs members share names with ModSQLs but belong to a separate
    ''' contract.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ModConsultas", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ModConsultas
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ID_ConsultaField As Integer
        
        ''' <summary>
        ''' A plain Integer with no OptionalField attribute. Before any assignment it holds 0, and
        ''' that 0 is serialized because the member is required and emits defaults.
        ''' </summary>
        Private OperacaoField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConsultaNomeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SQLField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObsField As String
        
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
        ''' Required, so a message lacking ID_Consulta is rejected during deserialization rather
        ''' than producing an object with ID 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ID_Consulta() As Integer
            Get
                Return Me.ID_ConsultaField
            End Get
            Set
                If (Me.ID_ConsultaField.Equals(value) <> true) Then
                    Me.ID_ConsultaField = value
                    Me.RaisePropertyChanged("ID_Consulta")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Also required with no Order. Alphabetical sorting puts it right after ID_Consulta and
        ''' before every ordered member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Operacao() As Integer
            Get
                Return Me.OperacaoField
            End Get
            Set
                ' Value comparison. Setting Operacao to its current number leaves the object
                ' untouched and raises nothing.
                If (Me.OperacaoField.Equals(value) <> true) Then
                    Me.OperacaoField = value
                    Me.RaisePropertyChanged("Operacao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Omitted from output when Nothing. A missing element on input leaves ConsultaNome as
        ''' Nothing instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property ConsultaNome() As String
            Get
                Return Me.ConsultaNomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ConsultaNomeField, value) <> true) Then
                    Me.ConsultaNomeField = value
                    Me.RaisePropertyChanged("ConsultaNome")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property SQL() As String
            Get
                Return Me.SQLField
            End Get
            Set
                ' Identity test on the string. Equal text held in a new instance still raises
                ' PropertyChanged for SQL.
                If (Object.ReferenceEquals(Me.SQLField, value) <> true) Then
                    Me.SQLField = value
                    Me.RaisePropertyChanged("SQL")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same local-copy pattern as in ModSQLs. The event is raised on the calling thread, so
            ' handlers that touch UI controls need a caller already on that thread.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Data contract named ModModulos. The resulting element order is ID_Modulo, Operacao (both
    ''' required and unordered, sorted alphabetically), then ModuloNome 2, MetodoNome 3, CodigoVB 4
    ''' and Obs 5.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ModModulos", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ModModulos
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The two integer fields lack OptionalField, so SerializableAttribute formatters require
        ''' both fields in any stream they read.
        ''' </summary>
        Private ID_ModuloField As Integer
        
        Private OperacaoField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ModuloNomeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MetodoNomeField As String
        
        ''' <summary>
        ''' Holds arbitrary text. Its value is treated only as a string here and is never parsed or
        ''' run by this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodigoVBField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObsField As String
        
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
        ''' Required key of the contract. Deserialization fails without it, and a 0 value is still
        ''' emitted on output.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ID_Modulo() As Integer
            Get
                Return Me.ID_ModuloField
            End Get
            Set
                If (Me.ID_ModuloField.Equals(value) <> true) Then
                    Me.ID_ModuloField = value
                    Me.RaisePropertyChanged("ID_Modulo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required integer with no Order. It is serialized second, after ID_Modulo, because
        ''' unordered members sort alphabetically.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Operacao() As Integer
            Get
                Return Me.OperacaoField
            End Get
            Set
                If (Me.OperacaoField.Equals(value) <> true) Then
                    Me.OperacaoField = value
                    Me.RaisePropertyChanged("Operacao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property ModuloNome() As String
            Get
                Return Me.ModuloNomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ModuloNomeField, value) <> true) Then
                    Me.ModuloNomeField = value
                    Me.RaisePropertyChanged("ModuloNome")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property MetodoNome() As String
            Get
                Return Me.MetodoNomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MetodoNomeField, value) <> true) Then
                    Me.MetodoNomeField = value
                    Me.RaisePropertyChanged("MetodoNome")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 places CodigoVB after MetodoNome. Nothing is left out of the output, so long
        ''' text costs nothing when unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property CodigoVB() As String
            Get
                Return Me.CodigoVBField
            End Get
            Set
                ' Reference comparison. Reassigning the same String instance is a no-op, but a
                ' copy with identical content still notifies listeners.
                If (Object.ReferenceEquals(Me.CodigoVBField, value) <> true) Then
                    Me.CodigoVBField = value
                    Me.RaisePropertyChanged("CodigoVB")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers run synchronously inside the setter, so an exception thrown by a handler
            ' propagates out of the property assignment that triggered it.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Data contract named ModRegras with 23 data members. ID_Regra has no Order and comes first,
    ''' and the other 22 carry unique Orders 1 through 22, so their sequence is strictly numeric.
    ''' Seven members are required (ID_Regra, SubFormAtivo, SubFormPesquisar, SecundarioFormAtivo,
    ''' RegraAtiva, Ordem and Gravidade). The 16 strings are optional and dropped from the output
    ''' when Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ModRegras", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ModRegras
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ID_RegraField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GrupoValidacaoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CampoRegistroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CampoRegistroFormField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescricaoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomeConsultaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomeFormField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NomeCampoFormField As String
        
        ''' <summary>
        ''' Boolean fields carry no OptionalField attribute, so unlike the strings they must be
        ''' present in any stream read by a SerializableAttribute formatter.
        ''' </summary>
        Private SubFormAtivoField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubFormNomeField As String
        
        Private SubFormPesquisarField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubFormRegistroField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubFormRegistroFormField As String
        
        Private SecundarioFormAtivoField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecundarioFormNomeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AliasFormField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AliasCampoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegraField As String
        
        Private RegraAtivaField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorSelecaoField As String
        
        ''' <summary>
        ''' OrdemField is ordinary data. Its value has no effect on element order, which comes only
        ''' from the Order arguments on the DataMember attributes.
        ''' </summary>
        Private OrdemField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ObsField As String
        
        ''' <summary>
        ''' Declared last among the fields, but Gravidade's position in the XML comes from Order 22
        ''' on its property, not from this declaration order.
        ''' </summary>
        Private GravidadeField As Integer
        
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
        ''' The only member without an Order in this contract, so it is written before
        ''' GrupoValidacao (Order 1). It is required, so input lacking it is rejected.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ID_Regra() As Integer
            Get
                Return Me.ID_RegraField
            End Get
            Set
                If (Me.ID_RegraField.Equals(value) <> true) Then
                    Me.ID_RegraField = value
                    Me.RaisePropertyChanged("ID_Regra")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 starts the numbered sequence. Inserting a new member between existing numbers
        ''' means renumbering, or the new member is sorted alphabetically among members that share
        ''' its number.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property GrupoValidacao() As String
            Get
                Return Me.GrupoValidacaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GrupoValidacaoField, value) <> true) Then
                    Me.GrupoValidacaoField = value
                    Me.RaisePropertyChanged("GrupoValidacao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property CampoRegistro() As String
            Get
                Return Me.CampoRegistroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CampoRegistroField, value) <> true) Then
                    Me.CampoRegistroField = value
                    Me.RaisePropertyChanged("CampoRegistro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property CampoRegistroForm() As String
            Get
                Return Me.CampoRegistroFormField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CampoRegistroFormField, value) <> true) Then
                    Me.CampoRegistroFormField = value
                    Me.RaisePropertyChanged("CampoRegistroForm")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property Descricao() As String
            Get
                Return Me.DescricaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescricaoField, value) <> true) Then
                    Me.DescricaoField = value
                    Me.RaisePropertyChanged("Descricao")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property NomeConsulta() As String
            Get
                Return Me.NomeConsultaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NomeConsultaField, value) <> true) Then
                    Me.NomeConsultaField = value
                    Me.RaisePropertyChanged("NomeConsulta")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property NomeForm() As String
            Get
                Return Me.NomeFormField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NomeFormField, value) <> true) Then
                    Me.NomeFormField = value
                    Me.RaisePropertyChanged("NomeForm")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property NomeCampoForm() As String
            Get
                Return Me.NomeCampoFormField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NomeCampoFormField, value) <> true) Then
                    Me.NomeCampoFormField = value
                    Me.RaisePropertyChanged("NomeCampoForm")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required Boolean. False is written explicitly, and the setter changes only this flag,
        ''' with no effect on SubFormNome or the other SubForm fields.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=8)>  _
        Public Property SubFormAtivo() As Boolean
            Get
                Return Me.SubFormAtivoField
            End Get
            Set
                If (Me.SubFormAtivoField.Equals(value) <> true) Then
                    Me.SubFormAtivoField = value
                    Me.RaisePropertyChanged("SubFormAtivo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property SubFormNome() As String
            Get
                Return Me.SubFormNomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SubFormNomeField, value) <> true) Then
                    Me.SubFormNomeField = value
                    Me.RaisePropertyChanged("SubFormNome")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required at Order 10, between SubFormNome (9) and SubFormRegistro (11). A message that
        ''' omits it fails to deserialize even though its neighbours may be absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=10)>  _
        Public Property SubFormPesquisar() As Boolean
            Get
                Return Me.SubFormPesquisarField
            End Get
            Set
                If (Me.SubFormPesquisarField.Equals(value) <> true) Then
                    Me.SubFormPesquisarField = value
                    Me.RaisePropertyChanged("SubFormPesquisar")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public Property SubFormRegistro() As String
            Get
                Return Me.SubFormRegistroField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SubFormRegistroField, value) <> true) Then
                    Me.SubFormRegistroField = value
                    Me.RaisePropertyChanged("SubFormRegistro")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=12)>  _
        Public Property SubFormRegistroForm() As String
            Get
                Return Me.SubFormRegistroFormField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SubFormRegistroFormField, value) <> true) Then
                    Me.SubFormRegistroFormField = value
                    Me.RaisePropertyChanged("SubFormRegistroForm")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required Boolean at Order 13. As with SubFormAtivo, its setter does not check or clear
        ''' SecundarioFormNome.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=13)>  _
        Public Property SecundarioFormAtivo() As Boolean
            Get
                Return Me.SecundarioFormAtivoField
            End Get
            Set
                If (Me.SecundarioFormAtivoField.Equals(value) <> true) Then
                    Me.SecundarioFormAtivoField = value
                    Me.RaisePropertyChanged("SecundarioFormAtivo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=14)>  _
        Public Property SecundarioFormNome() As String
            Get
                Return Me.SecundarioFormNomeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SecundarioFormNomeField, value) <> true) Then
                    Me.SecundarioFormNomeField = value
                    Me.RaisePropertyChanged("SecundarioFormNome")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=15)>  _
        Public Property AliasForm() As String
            Get
                Return Me.AliasFormField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AliasFormField, value) <> true) Then
                    Me.AliasFormField = value
                    Me.RaisePropertyChanged("AliasForm")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=16)>  _
        Public Property AliasCampo() As String
            Get
                Return Me.AliasCampoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AliasCampoField, value) <> true) Then
                    Me.AliasCampoField = value
                    Me.RaisePropertyChanged("AliasCampo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional string at Order 17. Like every string here, it is compared by reference in the
        ''' setter, so notifications fire on any new instance.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=17)>  _
        Public Property Regra() As String
            Get
                Return Me.RegraField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RegraField, value) <> true) Then
                    Me.RegraField = value
                    Me.RaisePropertyChanged("Regra")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required Boolean at Order 18. Its default of False is serialized, so a receiver can
        ''' never confuse a missing flag with False without rejecting the message.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=18)>  _
        Public Property RegraAtiva() As Boolean
            Get
                Return Me.RegraAtivaField
            End Get
            Set
                If (Me.RegraAtivaField.Equals(value) <> true) Then
                    Me.RegraAtivaField = value
                    Me.RaisePropertyChanged("RegraAtiva")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=19)>  _
        Public Property CorSelecao() As String
            Get
                Return Me.CorSelecaoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CorSelecaoField, value) <> true) Then
                    Me.CorSelecaoField = value
                    Me.RaisePropertyChanged("CorSelecao")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required Integer at Order 20. The serializer writes its value, including 0, but does not
        ''' use it to arrange anything.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=20)>  _
        Public Property Ordem() As Integer
            Get
                Return Me.OrdemField
            End Get
            Set
                If (Me.OrdemField.Equals(value) <> true) Then
                    Me.OrdemField = value
                    Me.RaisePropertyChanged("Ordem")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=21)>  _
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
        ''' Last data member, at Order 22. Because it is required, older messages that lack
        ''' Gravidade cannot be read by this contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=22)>  _
        Public Property Gravidade() As Integer
            Get
                Return Me.GravidadeField
            End Get
            Set
                ' Value comparison on Integer. Repeating the current severity number raises no
                ' event.
                If (Me.GravidadeField.Equals(value) <> true) Then
                    Me.GravidadeField = value
                    Me.RaisePropertyChanged("Gravidade")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same delegate-copy logic as the other three classes. Each class keeps its own copy, so a
        ''' change to notification behaviour has to be made in all four.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
