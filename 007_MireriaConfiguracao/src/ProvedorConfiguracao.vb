' Stores application settings in one XML file with a "mireria" root. Each setting sits at
' /mireria/<group>/<name>, and XmlHelper supplies the group. The constructor makes sure the file
' exists and parses before any read or write happens. Reads go from GetPropertyValues to
' GetPropertyValue, which adds any missing node with its default and saves. SetPropertyValues
' writes a whole batch of values at once. Both paths load and save the entire document under the
' shared Arquivo lock.
Imports System.Configuration
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Reflection

Public Class ProvedorConfiguracao
    Inherits SettingsProvider

    ' The file is read and saved whole on each access; the program's threads (a worker saving its
    ' timestamp, the screen saving a setting) take turns, so none reads it half written.
    Private Shared ReadOnly Arquivo As New Object

    ''' <summary>
    ''' Source file that is copied to PATH when PATH does not exist yet. Because it is public and
    ''' not ReadOnly, other code can repoint it before the first construction.
    ''' </summary>
    Public Shared PATH_COMPATIBILIDADEV1 As String = IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "mireria.xml")
    ''' <summary>
    ''' Gives the settings file location: the executable's base folder when the entry assembly's
    ''' full name contains "SincronizadorPDV", otherwise
    ''' LocalApplicationData\&lt;CompanyName&gt;\mireria.xml.
    ''' </summary>
    Public Shared ReadOnly Property PATH As String
        Get
            Dim ENTRADA As String = ""

            ' GetEntryAssembly can return Nothing, for example when called from unmanaged code.
            ' ENTRADA then stays empty, InStr returns 0, and the per-user path is used.
            If Assembly.GetEntryAssembly() IsNot Nothing Then ENTRADA = Assembly.GetEntryAssembly().FullName

            If InStr(ENTRADA, "SincronizadorPDV") > 0 Then
                Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mireria.xml")
            Else
                Return IO.Path.Combine(IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), My.Application.Info.CompanyName), "mireria.xml")
            End If

        End Get

    End Property
    ''' <summary>
    ''' Does nothing when PATH already exists, so an existing settings file is never replaced.
    ''' </summary>
    Public Shared Sub RecriarArquivo()

        Dim arquivoInfo As New FileInfo(PATH)

        If Not arquivoInfo.Exists Then

            ' The company folder under LocalApplicationData may not exist yet, and both CopyTo and
            ' Save fail without it.
            If Not arquivoInfo.Directory.Exists Then arquivoInfo.Directory.Create()

            Dim fileInfoOrigem As New FileInfo(PATH_COMPATIBILIDADEV1)

            If fileInfoOrigem.Exists Then

                ' CopyTo without the overwrite flag throws if the target exists. It is only
                ' reached after the existence check above.
                fileInfoOrigem.CopyTo(PATH)

            Else

                ' An empty root element ensures that DocumentElement is never Nothing in the
                ' methods that read and write settings.
                Dim documento As New XmlDocument
                Dim noRaiz As XmlNode = documento.CreateElement("mireria")
                documento.AppendChild(noRaiz)

                documento.Save(PATH)

            End If

        End If

    End Sub

    Public ReadOnly Property GetPATH As String
        Get
            Return PATH
        End Get
    End Property
    ''' <summary>
    ''' Loading the document here makes a missing or malformed file fail when the provider is
    ''' created rather than on the first read.
    ''' </summary>
    Public Sub New()

        Try

            RecriarArquivo()

        Catch ex As Exception

            Throw ex

        End Try


        Try

            Dim doc As New XmlDocument
            doc.Load(PATH)
            Dim xmlConfiguracao As XmlElement = doc.DocumentElement

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    Public Overrides Property ApplicationName() As String
        Get
            ' The name comes from the first module of the assembly that contains this class. The
            ' setter discards any value assigned to it.
            Return Assembly.GetExecutingAssembly.GetModules()(0).Name.ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyCollection) As SettingsPropertyValueCollection

        Dim result As New SettingsPropertyValueCollection

        For Each setting As SettingsProperty In collection
            Dim propertyValue As New SettingsPropertyValue(setting)

            ' Values marked clean are not passed back to SetPropertyValues by the settings base
            ' class when it saves.
            propertyValue.IsDirty = False
            Try

                propertyValue.SerializedValue = GetPropertyValue(setting.Name, setting.DefaultValue)

            Catch ex As Exception

                ' If the read throws, a fresh value object for the setting is written through
                ' SetPropertyValues. The entry is still added to the result, without a read value.
                Dim propValueCollection As New SettingsPropertyValueCollection
                Dim sp As New SettingsPropertyValue(setting)
                propValueCollection.Add(sp)
                SetPropertyValues(context, propValueCollection)

            End Try

            result.Add(propertyValue)

        Next

        Return result

    End Function

    ''' <summary>
    ''' Settings live at /mireria/&lt;group&gt;/&lt;propertyName&gt;, where the group comes
    ''' from XmlHelper.
    ''' </summary>
    Private Function GetPropertyValue(ByVal propertyName As String, ByVal defaultValue As String) As String

        Dim _result As String = String.Empty

        ' For example, if XmlHelper returns "Rede" for "Porta", the node read is
        ' /mireria/Rede/Porta.
        Dim XPATH As String = "/mireria/" & XmlHelper.RecuperarPathParaItemDeConfiguracao(propertyName)
        Dim xNAME As String = "/" & propertyName

        Dim doc As New XmlDocument
        SyncLock Arquivo
        doc.Load(PATH)

        Dim softhopElement As XmlElement = doc.DocumentElement
        Dim propNode As XmlElement = softhopElement.SelectSingleNode(XPATH & xNAME)

        ' A missing setting gets its group element, if needed, and its own element. The default is
        ' assigned as InnerXml, so it is treated as markup.
        If propNode Is Nothing Then

            Dim parentPropNode As XmlNode = softhopElement.SelectSingleNode(XPATH)

            If parentPropNode Is Nothing Then

                parentPropNode = doc.CreateElement(XmlHelper.RecuperarPathParaItemDeConfiguracao(propertyName))
                softhopElement.AppendChild(parentPropNode)

            End If

            propNode = doc.CreateElement(propertyName)
            parentPropNode.AppendChild(propNode)

            propNode.InnerXml = defaultValue

        End If

        ' The file is saved on every read, so defaults created above are persisted the first time
        ' they are read.
        doc.Save(PATH)

        _result = propNode.InnerXml
        End SyncLock

        ' Values are written with InnerText and read as InnerXml, so decoding restores escaped
        ' text: "a<b" is stored as "a&lt;b" and returned as "a<b".
        Return WebUtility.HtmlDecode(_result)

    End Function

    ''' <summary>
    ''' All values in the collection share one load and one save of the file.
    ''' </summary>
    Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyValueCollection)
        Try
            SyncLock Arquivo

            Dim doc As New XmlDocument
            doc.Load(PATH)
            Dim mireriaElement As XmlElement = doc.DocumentElement

            For Each propertyValue As SettingsPropertyValue In collection

                Dim xPROPERTY As String = XmlHelper.RecuperarPathParaItemDeConfiguracao(propertyValue.Name)


                Dim XPATH As String = "/mireria/" & xPROPERTY

                Dim propNode As XmlElement = mireriaElement.SelectSingleNode(XPATH)

                If propNode Is Nothing Then

                    propNode = doc.CreateElement(xPROPERTY)
                    mireriaElement.AppendChild(propNode)

                End If

                ' GetElementsByTagName matches at any depth under the group element. A new element
                ' is added only when there is no match, and the value is left unchanged when there
                ' are two or more.
                Dim PROPNODES As XmlNodeList = propNode.GetElementsByTagName(propertyValue.Name)

                If PROPNODES.Count = 0 Then

                    Dim novoItemNode As XmlElement = doc.CreateElement(propertyValue.Name)
                    novoItemNode.InnerText = CStr(propertyValue.SerializedValue)

                    propNode.AppendChild(novoItemNode)

                ElseIf PROPNODES.Count = 1 Then

                    Dim itemNode As XmlElement = PROPNODES(0)
                    itemNode.InnerText = CStr(propertyValue.SerializedValue)

                End If


            Next

            doc.Save(PATH)
            End SyncLock

        Catch ex As Exception

            Throw ex

        End Try
    End Sub

    Public Overrides Sub Initialize(ByVal name As String, ByVal config As System.Collections.Specialized.NameValueCollection)
        ' The base class is initialized with ApplicationName rather than the name that was passed
        ' in.
        MyBase.Initialize(ApplicationName, config)
    End Sub

End Class
