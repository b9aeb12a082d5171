' Looks up localized message text for the running application and language, falls back to US
' English, and fills numbered placeholders with the caller's values. Message text and the
' application list are each read from the database into a shared table on first use and reused
' afterward. Long messages with titles are queried fresh on every call. GetMessage relies on
' GetApplicationId to map the application name to an id, and that lookup loads the application
' list when it is needed. CreateInstance hands out one shared instance, although every lookup
' method is shared and needs no instance.
Imports System.Text
Imports CALNENIX.Interfaces

Namespace API.Core
    <Serializable()>
    Public Class AppMessages

        'this is called if singleton

#Region " Member variables and constructors "
        ''' <summary>
        ''' Protected, so outside code gets the object only through CreateInstance.
        ''' </summary>
        Protected Sub New()
            'no op
        End Sub

        <CLSCompliant(False)>
        Protected _Subsystem As String
        <CLSCompliant(False)>
        Protected _MessageId As Integer
        <CLSCompliant(False)>
        Protected _Message As String
        <CLSCompliant(False)>
        Protected _Parameters As String()
#End Region

#Region "Inner Class"

#End Region

#Region " Methods "
        ''' <summary>
        ''' _Instance backs CreateInstance. _Data caches the whole APP_MESSAGE_TEXT table once
        ''' LoadMessages has run, and nothing in this class reloads it afterward.
        ''' </summary>
        Private Shared _Instance As AppMessages
        Private Shared _Data As DataTable

        'this is CLS compliant
        Public Shared Function CreateInstance() As AppMessages
            ' Creates the instance on the first call only; later calls return the same object.
            If _Instance Is Nothing Then
                _Instance = New AppMessages
            End If
            Return _Instance
        End Function

        ''' <summary>
        ''' Cached APP_Application rows, filled by LoadApplicationList on the first GetApplicationId
        ''' call.
        ''' </summary>
        Private Shared _ApplicationIdList As DataTable

        ''' <summary>
        ''' Matches on the enum member's name. If no row matches, it uses the first row flagged as
        ''' default, and if there is no default row either, it returns 1.
        ''' </summary>
        Private Shared Function GetApplicationId(ByVal pApplication As CALNENIX.Enumerations.ApplicationName) As Integer
            Try
                If _ApplicationIdList Is Nothing Then LoadApplicationList()
                Dim Rows() As DataRow = _ApplicationIdList.Select("application_name = " & Common.Functions.QuoteString(pApplication.ToString))

                If Rows.Length > 0 Then
                    Return CInt(Rows(0).Item("application_id"))
                Else
                    Rows = _ApplicationIdList.Select("default_flag = 'Y' ")
                    If Rows.Length > 0 Then
                        Return CInt(Rows(0).Item("application_id"))
                    Else
                        Return 1
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Reads the entire APP_Application table into the shared cache. Any failure is wrapped in
        ''' a message naming the table, with the original exception kept as the inner one.
        ''' </summary>
        Private Shared Sub LoadApplicationList()
            Dim Sql As New System.Text.StringBuilder
            Sql.Append("select * from APP_Application")
            Dim rs As IRequestSet = New CALNENIX.DataAccess.RequestSet
            rs.Add(New CALNENIX.DataAccess.SimpleRequest("APP_Application", Sql.ToString, Nothing))
            Dim res As IResultSet
            Dim ds As DataSet
            Try
                res = CType(Global.App.GetData(rs), IResultSet)
                ds = CType(res.Unpack, DataSet)
                _ApplicationIdList = ds.Tables(0)
            Catch ex As Exception
                Throw New Exception("Unable to read the APP_Application table", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Tries an exact match on subsystem, id, current language and application id first. It
        ''' then retries in EN-US without the application filter. If no text is found, it returns
        ''' the parameters joined by spaces, so GetMessage("X", 5, "a", "b") with no row gives "a
        ''' b". Otherwise the first matching row's text is filled in by FormatMessage.
        ''' </summary>
        Public Shared Function GetMessage(ByVal Subsystem As String, ByVal MessageId As Integer, ByVal ParamArray Parameters() As String) As String
            Dim datarow() As DataRow
            If _Data Is Nothing Then LoadMessages()

            Dim TmpSelect As String
            Dim TmpValue As String

            Dim lang As String = Global.App.Context.Language
            Dim ApplicationId = GetApplicationId(Global.App.ApplicationName)
            TmpSelect = String.Format("SUBSYSTEM='{0}' and MESSAGE_ID={1} and LANGUAGE='{2}' and APPLICATION_ID={3} ", Subsystem, MessageId, Global.App.Context.Language, ApplicationId)
            datarow = _Data.Select(TmpSelect)
            ' The fallback drops the application filter, so an EN-US row belonging to any
            ' application can answer.
            If datarow.Length = 0 Then
                TmpSelect = String.Format("SUBSYSTEM='{0}' and MESSAGE_ID={1} and LANGUAGE='{2}'", Subsystem, MessageId, "EN-US")
                datarow = _Data.Select(TmpSelect)
                If datarow.Length = 0 Then
                    TmpValue = ""
                Else
                    TmpValue = CType(datarow(0)("MESSAGE_TEXT"), String)
                End If


            Else
                TmpValue = CType(datarow(0)("MESSAGE_TEXT"), String)
            End If

            ' An empty MESSAGE_TEXT is treated the same as a missing row.
            If TmpValue = "" Then
                Return String.Join(" ", Parameters)
            Else
                Return FormatMessage(TmpValue, Parameters)
            End If
        End Function

        ''' <summary>
        ''' Returns a list with the long message at index 0 and the title at index 1, trying the
        ''' context language first and EN-US second. If neither language has a row, or either text
        ''' is empty, the list comes back empty.
        ''' </summary>
        Public Shared Function GetAppMessageAndTitleFromAppMessage(ByVal Subsystem As String, ByVal MessageId As Integer) As ArrayList
            Dim sLongMessage As String = String.Empty
            Dim sTitle As String = String.Empty
            Dim AppArrayList As ArrayList
            Dim AppMessageTable As DataTable

            AppArrayList = Nothing
            AppMessageTable = Nothing
            AppMessageTable = LoadAppMessages(Subsystem, MessageId.ToString, Global.App.Context.Language)

            If AppMessageTable IsNot Nothing Then
                If AppMessageTable.Rows.Count = 0 Then
                    AppMessageTable = Nothing
                    AppMessageTable = LoadAppMessages(Subsystem, MessageId.ToString, "EN-US")
                    If AppMessageTable.Rows.Count = 0 Then
                        AppArrayList = Nothing
                    Else
                        sLongMessage = AppMessageTable.Rows(0)("LONG_MESSAGE_TEXT").ToString
                        sTitle = AppMessageTable.Rows(0)("MESSAGE_TITLE").ToString
                    End If
                Else
                    sLongMessage = AppMessageTable.Rows(0)("LONG_MESSAGE_TEXT").ToString
                    sTitle = AppMessageTable.Rows(0)("MESSAGE_TITLE").ToString
                End If
                AppArrayList = New ArrayList
                ' Both parts must be present; a message without a title, or a title without a
                ' message, adds nothing.
                If Not String.IsNullOrEmpty(sLongMessage) AndAlso Not String.IsNullOrEmpty(sTitle) Then
                    AppArrayList.Add(sLongMessage)
                    AppArrayList.Add(sTitle)
                End If
            End If
            Return AppArrayList
        End Function

        ''' <summary>
        ''' Loads every message row for all subsystems, languages and applications at once;
        ''' GetMessage then filters these rows in memory.
        ''' </summary>
        Private Shared Sub LoadMessages()
            Dim Sql As New StringBuilder
            Sql.Append("select * from APP_MESSAGE_TEXT")
            Dim rs As IRequestSet = New CALNENIX.DataAccess.RequestSet
            rs.Add(New CALNENIX.DataAccess.SimpleRequest("Messages", Sql.ToString, Nothing))
            Dim res As IResultSet
            Dim ds As DataSet
            Try
                res = CType(Global.App.GetData(rs), IResultSet)
                ds = CType(res.Unpack, DataSet)
                _Data = ds.Tables(0)
            Catch ex As Exception
                Throw New Exception("Unable to read the APP_MESSAGE_TEXT table", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Queries APP_MESSAGE on each call with no caching. Single quotes in the subsystem and
        ''' language are doubled so they stay inside the SQL literals. The message id is the text of
        ''' an Integer, so it holds only digits and an optional minus sign.
        ''' </summary>
        Private Shared Function LoadAppMessages(ByVal sSubSystem As String, ByVal sMessageId As String, ByVal sLanguage As String) As DataTable
            Dim sMessageTable As DataTable
            Dim sql As New StringBuilder
            sql.Append("select LONG_MESSAGE_TEXT,MESSAGE_TITLE " & _
                       " from APP_MESSAGE WHERE SUBSYSTEM = '" & Replace(sSubSystem, "'", "''") & "' AND LANGUAGE = '" & Replace(sLanguage, "'", "''") & "' AND MESSAGE_ID =  " & sMessageId & " ")
            Dim rs As IRequestSet = New CALNENIX.DataAccess.RequestSet
            rs.Add(New CALNENIX.DataAccess.SimpleRequest("Messages", sql.ToString, Nothing))
            Dim res As IResultSet
            Dim ds As DataSet
            Try
                res = CType(Global.App.GetData(rs), IResultSet)
                ds = CType(res.Unpack, DataSet)
                sMessageTable = ds.Tables(0)
            Catch ex As Exception
                Throw New Exception("Unable to read the APP_MESSAGE table", ex)
            End Try
            Return sMessageTable
        End Function

        ''' <summary>
        ''' Replaces #1#, #2# and so on in order, counting only values that are not Nothing. With
        ''' values ("x", Nothing, "y"), #1# becomes x and #2# becomes y. Placeholders with no
        ''' matching value stay in the text unchanged.
        ''' </summary>
        Private Shared Function FormatMessage(ByVal Message As String, ByVal ParamArray Values() As String) As String
            Dim i As Integer = 0
            For Each Value As Object In Values
                If Value IsNot Nothing Then
                    i += 1
                    Message = Message.Replace("#" & i & "#", CType(Value, String))
                End If
            Next
            Return Message
        End Function

#End Region

    End Class

End Namespace
