' Gathers connection parameters and checks the environment before a reporting request is sent,
' then offers shared helpers that build super-user queries and turn their results into DataSets. A
' BusinessObjectsEnvironment does all of its work in its constructor: it loads the configured
' parameters, adds the caller's org, org unit, user and report type, and then sets two validity
' flags. ExecuteGetWebiDocRequest sends a synchronous request only when both flags are true,
' passing the parameter table along unchanged. The GetSuperUserData overloads build SelectRequest
' objects, and ReturnDataTableQuery runs them and unpacks the result.
Option Explicit On
Option Strict On

Imports System.IO

Namespace ThirdPartyInterfaces

    Public Class BusinessObjectsEnvironment

        ''' <summary>
        ''' This table holds the configured parameters plus the five keys added in Initialize, and
        ''' the Paramaters property hands out this same table, not a copy.
        ''' </summary>
        Private _Paramaters As Hashtable
        Private _ReportType As ReportTypeEnum
        Private _IsValidBOEnvironment As Boolean
        Private _IsValidRemotingEnvironment As Boolean
        Private _Server As String
        ''' <summary>
        ''' This field is set only when ValidateBOEnvironment fails, and it records the first check
        ''' that failed.
        ''' </summary>
        Private _ConfigurationError As String

        ''' <summary>
        ''' The report type defaults to TR and must be assigned before Initialize runs, because
        ''' Initialize reads it to fill the TIMSSCONNECTION parameter.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize a default constructor
            _ReportType = ReportTypeEnum.TR
            Me.Initialize(OrgId, OrgUnitId)

        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportType As ReportTypeEnum)
            'Initilize from an explicitly specified ReportTypeEnum
            _ReportType = ReportType
            Me.Initialize(OrgId, OrgUnitId)

        End Sub

        Public ReadOnly Property IsValidRemotingEnvironment() As Boolean
            Get
                Return _IsValidRemotingEnvironment
            End Get
        End Property

        Public ReadOnly Property IsValidBOEnvironment() As Boolean
            Get
                Return _IsValidBOEnvironment
            End Get
        End Property

        Public ReadOnly Property Server() As String
            Get
                Return _Server
            End Get
        End Property

        Public ReadOnly Property Paramaters() As Hashtable
            Get
                Return _Paramaters
            End Get
        End Property

        Public ReadOnly Property ReportType() As ReportTypeEnum
            Get
                Return _ReportType
            End Get
        End Property

        ''' <summary>
        ''' The five keys are added with Hashtable.Add, which throws ArgumentException if the loaded
        ''' parameters already contain one of them. For example, a configured ORGID entry would stop
        ''' the constructor from finishing.
        ''' </summary>
        Private Sub Initialize(ByVal OrgId As String, ByVal OrgUnitId As String)
            'Parameters
            _Paramaters = [Global].InterfaceParameters.GetParamValues("BUSINESSOBJECTS")
            _Paramaters.Add("ORGID", OrgId)
            _Paramaters.Add("ORGUNITID", OrgUnitId)
            _Paramaters.Add("TIMSSUSER", Global.App.Context.UserId)
            _Paramaters.Add("PASSWORD", [Global].Personas(OrgId, OrgUnitId).UserData)
            ' The enum is stored by name, so TIMSSCONNECTION becomes "TR" for value 0 or "TA" for
            ' value 1.
            _Paramaters.Add("TIMSSCONNECTION", Me.ReportType.ToString)
            'Check remoting environment
            _IsValidRemotingEnvironment = ValidateRemotingEnvironment()

            'If remoting is valid check for Business Object Environment
            If _Paramaters.ContainsKey("SERVER") Then
                ' Without a SERVER key, _Server stays Nothing and _IsValidBOEnvironment keeps its
                ' default of False, so the environment counts as invalid even when remoting is
                ' configured.
                _Server = CStr(_Paramaters("SERVER"))
                'Check BO Environment
                _IsValidBOEnvironment = ValidateBOEnvironment()
            End If

        End Sub


        ''' <summary>
        ''' The strategy check runs first, and the ping is attempted only when a matching strategy
        ''' entry is registered.
        ''' </summary>
        Private Function ValidateBOEnvironment() As Boolean

            'Check for the registered Reporting Strategy
            If Not CheckReportStrategyRegistered() Then
                _ConfigurationError = String.Format("Reporting Strategy ( CALNENIX.Server.Reporting.dll ) is not conifigured")
                Return False
            End If

            If Not CheckServer() Then
                _ConfigurationError = "Business Object Server " & Me.Server & " is not reachable"
                Return False
            End If

            Return True

        End Function
        ' <summary>
        'Returns false if remoting url is not configured as in the config file
        'means if remote server does not exist.
        '</summary>
        Private Function ValidateRemotingEnvironment() As Boolean

            ' The environment counts as valid only when the configured messaging URI is a
            ' non-empty string.
            Return CALNENIX.Configuration.Settings.GetValue("Remoting.MessagingServiceUri", CALNENIX.Enumerations.Configuration.SettingsPropertyTypeEnum.Default).ToString.Length > 0

        End Function

        Private Function CheckReportStrategyRegistered() As Boolean
            Dim XmlNode As Xml.XmlNode = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetSection("ExecutionEnvironment")

            ' The method scans every SetupStrategy child of the ExecutionEnvironment section. It
            ' returns True at the first entry whose Path and Name both match exactly, using a
            ' case-sensitive string comparison.
            For Each XmlElement As Xml.XmlElement In XmlNode.SelectNodes("./SetupStrategy")

                Dim Path As String = CStr(XmlElement.Attributes("Path").Value)
                Dim Name As String = CStr(XmlElement.Attributes("Name").Value)

                If Path = "CALNENIX.Server.Reporting.dll" AndAlso Name = "CALNENIX.Server.Reporting.SetupStrategy" Then
                    Return True
                End If

            Next XmlElement

            Return False

        End Function

        ''' <summary>
        ''' Any exception from the ping, such as a host name that cannot be resolved, is turned into
        ''' False, so this check never throws.
        ''' </summary>
        Private Function CheckServer() As Boolean
            Dim Result As Boolean
            Try
                Result = My.Computer.Network.Ping(Me.Server)

            Catch ex As Exception
                Result = False
            End Try

            Return Result

        End Function

        Public Enum ReportTypeEnum As Integer
            TR = 0
            TA = 1
        End Enum

    End Class

    ''' <summary>
    ''' Shared helpers only: none of them keeps any state between calls.
    ''' </summary>
    Public Class BusinessObjectsHelper

        ' Method to execute get webi doc request, always executed in synchronus mode.
        Public Shared Function ExecuteGetWebiDocRequest(ByVal OrgId As String, ByVal OrgUnitId As String) As DataSet

            Dim BoEnv As BusinessObjectsEnvironment

            'Create a request and execute in sync manner.
            Dim Request As CALNENIX.Server.Reporting.Messages.GetListOfWebiDocumentsRequest = New CALNENIX.Server.Reporting.Messages.GetListOfWebiDocumentsRequest
            Dim Response As CALNENIX.Server.Reporting.Messages.GetListOfWebiDocumentsResponse = New CALNENIX.Server.Reporting.Messages.GetListOfWebiDocumentsResponse

            ' The environment is built outside the Try block, so a failure during parameter
            ' loading reaches the caller without the message prefix added below.
            BoEnv = New BusinessObjectsEnvironment(OrgId, OrgUnitId)

            ' This sets the implicit return value, so the function returns Nothing whenever either
            ' validity flag is False.
            ExecuteGetWebiDocRequest = Nothing

            Try
                If BoEnv.IsValidRemotingEnvironment AndAlso BoEnv.IsValidBOEnvironment Then
                    Request.BoParms = BoEnv.Paramaters
                    ' If the current delivery strategy does not implement
                    ' ISynchronousMessageProcessor, or the reply is a different response type,
                    ' DirectCast throws InvalidCastException. That exception is then rethrown by
                    ' the Catch below as a plain Exception that carries only the message text.
                    Response = DirectCast(DirectCast(Global.App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(Request), CALNENIX.Server.Reporting.Messages.GetListOfWebiDocumentsResponse)
                    Return Response.DocumentListing
                End If
            Catch ex As Exception
                Throw New Exception("Synchronize SuperUser." & ex.Message)
            Finally
                BoEnv = Nothing
            End Try

        End Function

        'Handling the Void response.
        Public Shared Sub HandleResponseVoid(ByVal message As CALNENIX.Messaging.IMessage, ByVal responseProvider As CALNENIX.Messaging.Asynchronous.IMessageProvider)
            'No handling action at this time.
        End Sub

        ''' <summary>
        ''' Returns an empty DataSet holding a sec_user table with ten String columns and no rows,
        ''' ready for callers to fill.
        ''' </summary>
        Public Shared Function GetUserDataset() As Data.DataSet
            ' Returns blank dataset having sec_user table with all the columns
            Dim ds As Data.DataSet = New Data.DataSet

            Dim dt As Data.DataTable = New Data.DataTable("sec_user")

            With dt.Columns
                .Add(New Data.DataColumn("org_id", Type.GetType("System.String")))
                .Add(New Data.DataColumn("org_unit_id", Type.GetType("System.String")))
                .Add(New Data.DataColumn("user_id", Type.GetType("System.String")))
                .Add(New Data.DataColumn("user_password", Type.GetType("System.String")))
                .Add(New Data.DataColumn("orig_user_password", Type.GetType("System.String")))
                .Add(New Data.DataColumn("user_descr", Type.GetType("System.String")))
                .Add(New Data.DataColumn("email_address", Type.GetType("System.String")))
                .Add(New Data.DataColumn("active_flag", Type.GetType("System.String")))
                .Add(New Data.DataColumn("user_group", Type.GetType("System.String")))
                .Add(New Data.DataColumn("user_group_descr", Type.GetType("System.String")))
            End With

            ds.Tables.Add(dt)

            Return ds


        End Function

        ''' <summary>
        ''' Lists active groups across every org and org unit, with no further filter.
        ''' </summary>
        Public Shared Function GetSuperUserData() As System.Data.DataSet

            ' Create Select Request to get SuperUser BO data
            Dim request As CALNENIX.DataAccess.SelectRequest = New CALNENIX.DataAccess.SelectRequest

            With request
                .AddColumn("org_id")
                .AddColumn("org_unit_id")
                .AddColumn("group_id")
                .AddColumn("group_name")
                .AddTable("psm_group")
                .AddCondition("active_flag='Y'")
            End With

            Return ReturnDataTableQuery(request)

        End Function

        ''' <summary>
        ''' The equality conditions link group members to their group, user and password rows by
        ''' group_id and user_id. The remaining conditions keep only active super users in the given
        ''' org and org unit.
        ''' </summary>
        Public Shared Function GetSuperUserData(ByVal OrgId As String, ByVal OrgUnitId As String) As System.Data.DataSet

            ' Create Select Request to get SuperUserdata for specific Org and OrgUnit
            Dim request As CALNENIX.DataAccess.SelectRequest = New CALNENIX.DataAccess.SelectRequest

            With request
                .AddColumn("psm_group_member.group_id")
                .AddColumn("psm_group.group_name")
                .AddColumn("psm_group_member.user_id")
                .AddColumn("psm_user.user_name")
                .AddColumn("psm_user_password.password")
                .AddColumn("psm_user.email_address")
                .AddTable("psm_group_member")
                .AddTable("psm_group")
                .AddTable("psm_user")
                .AddTable("psm_user_password")
                .AddCondition("psm_group_member.group_id=psm_group.group_id")
                .AddCondition("psm_group_member.user_id=psm_user.user_id")
                .AddCondition("psm_user.user_id=psm_user_password.user_id")
                .AddCondition("psm_user.active_flag='Y'")
                .AddCondition("psm_user.super_user_flag='Y'")
                .AddCondition(String.Format("psm_group_member.org_id='{0}'", EscapeSqlValue(OrgId)))
                .AddCondition(String.Format("psm_group_member.org_unit_id='{0}'", EscapeSqlValue(OrgUnitId)))
            End With

            Return ReturnDataTableQuery(request)

        End Function

        ''' <summary>
        ''' Same query as the two-argument overload, narrowed to one group; group_id is left out of
        ''' the columns because every returned row shares the same value.
        ''' </summary>
        Public Shared Function GetSuperUserData(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal GroupId As String) As System.Data.DataSet

            ' Create Select Request to get SuperUserdata for specific Org,OrgUnit and group
            Dim request As CALNENIX.DataAccess.SelectRequest = New CALNENIX.DataAccess.SelectRequest

            With request
                .AddColumn("psm_group.group_name")
                .AddColumn("psm_group_member.user_id")
                .AddColumn("psm_user.user_name")
                .AddColumn("psm_user_password.password")
                .AddColumn("psm_user.email_address")
                .AddTable("psm_group_member")
                .AddTable("psm_group")
                .AddTable("psm_user")
                .AddTable("psm_user_password")
                .AddCondition("psm_group_member.group_id=psm_group.group_id")
                .AddCondition("psm_group_member.user_id=psm_user.user_id")
                .AddCondition(String.Format("psm_group_member.group_id='{0}'", EscapeSqlValue(GroupId)))
                .AddCondition("psm_user.user_id=psm_user_password.user_id")
                .AddCondition("psm_user.active_flag='Y'")
                .AddCondition("psm_user.super_user_flag='Y'")
                .AddCondition(String.Format("psm_group_member.org_id='{0}'", EscapeSqlValue(OrgId)))
                .AddCondition(String.Format("psm_group_member.org_unit_id='{0}'", EscapeSqlValue(OrgUnitId)))
            End With

            Return ReturnDataTableQuery(request)

        End Function

        ' Doubles single quotes so a value stays inside its quoted SQL literal.
        Private Shared Function EscapeSqlValue(ByVal value As String) As String
            ' A Nothing value stays Nothing, and String.Format renders it as empty text, so the
            ' condition compares against ''. For example, O'Brien becomes O''Brien.
            If value Is Nothing Then
                Return Nothing
            End If
            Return value.Replace("'", "''")
        End Function

        ''' <summary>
        ''' Any failure while querying or unpacking is passed on to the caller with its original
        ''' exception.
        ''' </summary>
        Public Shared Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As System.Data.DataSet
            Dim rs As CALNENIX.Interfaces.IResultSet = Nothing
            Dim rqs As CALNENIX.DataAccess.RequestSet = Nothing

            ReturnDataTableQuery = Nothing

            Try
                ' The RequestSet is cleared in the Finally block whether GetData and Unpack
                ' succeed or throw.
                rqs = New CALNENIX.DataAccess.RequestSet

                rs = Global.App.GetData(pSelectRequest)
                ' With no Catch block, an exception from GetData or Unpack leaves the Nothing
                ' return value unused and propagates to the caller.
                ReturnDataTableQuery = rs.Unpack
            Finally
                If Not rqs Is Nothing Then
                    rqs.Clear()
                    rqs = Nothing
                End If
            End Try

        End Function

    End Class

End Namespace
