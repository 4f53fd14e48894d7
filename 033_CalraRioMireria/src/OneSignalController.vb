Option Compare Text

Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports RestSharp

Public Class OneSignalController
    Private Const AppId As String = "YOUR_ONESIGNAL_APP_ID"
    Private Const AppKey As String = "Basic YOUR_ONESIGNAL_REST_API_KEY"
    Private Const SubscribedTag As String = "Subscribed Users"
    Private _segments As New List(Of String)
    ''' <summary>
    ''' Page size for the full fetch; CheckIfHasNew asks for just one.
    ''' </summary>
    Private Const Limit As Int16 = 6

    Private Shared _instance As Object
    ''' <summary>
    ''' Created on first call and reused by later calls.
    ''' </summary>
    Public Shared Function Instance() As OneSignalController
        If _instance Is Nothing Then
            _instance = New OneSignalController()
        End If
        Return CType(_instance, OneSignalController)
    End Function

    Public Sub New()
    End Sub

    Private _lastCheck As Nullable(Of DateTime) = Nothing

    Private _notifications As New List(Of NotificationDto)
    Private _isDirty As Boolean
    Private _initialized As Boolean
    Public ReadOnly Property Notifications As List(Of NotificationDto)
        Get
            ' Refetches on the first read, or after CheckIfHasNew has flagged a new completed
            ' item.
            If Not _initialized Or _isDirty Then
                GetNotifications()
                _initialized = True
                _isDirty = False
            End If
            ' Once marked read, the list comes back empty until a refetch clears the flag.
            If Global.Mireria.Configuracao.MireriaConfig.Outros_MsgLidaOneSignal Then
                _notifications.Clear()
            End If
            Return _notifications
        End Get
    End Property

    Private Function GetNotifications(limit As Int16) As ContentDto
        ' The service's address is the setting OneSignal_UrlApi (onesignal.com's v1 API by default).
        Dim url As String = [String].Format("{0}/notifications?app_id={1}&limit={2}&offset=0", Global.Mireria.Configuracao.MireriaConfig.OneSignal_UrlApi.TrimEnd("/"c), AppId, limit)
        Dim client = New RestClient(url)
        client.Timeout = 5000
        Dim request = New RestRequest(Method.GET)
        request.AddHeader("Authorization", AppKey)
        request.AddHeader("Content-Type", "application/json")
        Dim response As IRestResponse = client.Execute(request)

        ' A missing body or malformed JSON is logged and yields Nothing.
        Try
            Return JsonConvert.DeserializeObject(Of ContentDto)(response.Content)
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
        Return Nothing
    End Function

    Public Sub CheckIfHasNew()
        If Not _lastCheck.HasValue Then
            _lastCheck = DateTime.Now
        Else
            Dim interval = DateTime.Now - _lastCheck
            ' Calls within 90 seconds of the last check return without a request.
            If interval.Value.TotalSeconds < 90 Then Return
            _lastCheck = DateTime.Now
        End If

        Dim content = GetNotifications(1)
        If content IsNot Nothing Then
            Dim last = content?.Notifications?.FirstOrDefault()
            ' An empty list or a pending newest item leaves nothing to show. A failed fetch keeps
            ' the previous flag.
            If last Is Nothing OrElse last?.CompletedAt Is Nothing Then
                _isDirty = False
            ElseIf content.Notifications.First().id <> Global.Mireria.Configuracao.MireriaConfig.Outros_UltimoIdOneSignal Then
                _isDirty = True
            Else
                _isDirty = False
            End If
        End If
    End Sub

    Private Sub GetNotifications()
        Dim content = GetNotifications(Limit)
        If content Is Nothing Then Return

        _notifications.Clear()
        If content.Notifications IsNot Nothing Then
            For Each item In content.Notifications
                ' Stops at the id last marked read, so that item and all later ones in the
                ' returned order are skipped.
                If item.id = Global.Mireria.Configuracao.MireriaConfig.Outros_UltimoIdLidoOneSignal Then Exit For

                If item.CompletedAt Is Nothing Then Continue For
                ' With several segments, one must be in the filter, matched case-sensitively by
                ' Contains. With one segment, it must equal SubscribedTag, case-insensitively
                ' under Option Compare Text. Zero segments passes both checks.
                If item.IncludedSegments.Length > 1 Then
                    Dim any = item.IncludedSegments.Any(Function(e) _segments.Contains(e))
                    If Not any Then Continue For
                End If
                If item.IncludedSegments.Length = 1 AndAlso Not item.IncludedSegments.Any(Function(e) e = SubscribedTag) Then Continue For

                If item.dataPayload Is Nothing Then Continue For
                _notifications.Add(item)
            Next
        End If
        ' Stores the first kept id, or Nothing if none were kept. Clears the read flag so the
        ' getter returns the new list.
        Global.Mireria.Configuracao.MireriaConfig.Outros_UltimoIdOneSignal = _notifications?.FirstOrDefault?.id
        Global.Mireria.Configuracao.MireriaConfig.Outros_MsgLidaOneSignal = False
    End Sub

    ''' <summary>
    ''' Later fetches stop at the first shown item.
    ''' </summary>
    Friend Sub SetMsgRead()
        If _notifications.Any Then
            Global.Mireria.Configuracao.MireriaConfig.Outros_UltimoIdLidoOneSignal = _notifications.First.id
        End If
        Global.Mireria.Configuracao.MireriaConfig.Outros_MsgLidaOneSignal = True
    End Sub

    Public Sub SetSegmentFilter(segments As List(Of String))
        _segments.Clear()
        _segments.AddRange(segments)
    End Sub
End Class
