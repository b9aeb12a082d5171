' Business object for one reporting application record that adds database-backed operations on top
' of its generated base. It runs the stored procedures that create default setups and delete a
' user setup, checks TRS_JOB rows for a setup, and imports report parameters into the
' ApplicationParameters collection through ImportCrystalReportParameters. Every query and
' permission check is scoped by the OrgId and OrgUnitId of the BusinessContext. Two lookup lists
' derived from UserSetupList are built lazily on first read and cached in private fields;
' OnFillComplete discards both so the next read rebuilds them from freshly filled data.
' CanReportParameterBeRefreshed repeats the submit-type test that RefreshReportParameters uses to
' pick its import name, so the two must change together.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.SqlObjects

Namespace ReportingInfo
    ''' <summary>
    ''' Represents properties and methods for the APPLICATION table.
    ''' </summary>
    <Serializable> _
    Public Class ReportingApplication
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplication

#Region "  Declarations "

        ''' <summary>
        ''' Cache behind UserSetups, mapping each setup code to its description; Nothing until the
        ''' first read and again after OnFillComplete.
        ''' </summary>
        Private oUserSetupCode As CodeList = Nothing
        ''' <summary>
        ''' Cache behind PublicUserSetupList; once built it is kept, even when it holds no setups,
        ''' until OnFillComplete sets it back to Nothing.
        ''' </summary>
        Private _PublicUserSetupList As IReportingUserSetupList

#End Region

#Region "  Constructors "

        ''' <summary>
        ''' The constructor for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New()
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param>
        ''' <param name="Row">Data fields to be loaded into the object.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Schema">Container class reference.</param>
        ''' <remarks>For use in Web Forms.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
            'Nothing required here
        End Sub

#End Region

#Region "  Methods "

        ''' <summary>
        ''' Returns True when the stored procedure call succeeds. On failure every validation
        ''' message from the result is joined into one StoredProcedureExecutionError added to
        ''' ValidationIssues, and False is returned so the caller can inspect that issue. The
        ''' po_err_num and po_err_txt outputs are registered with the call, but their values are not
        ''' read here.
        ''' </summary>
        Public Function CreateDefaultTRSSetups() As Boolean
            Dim StoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("CREATE_DEFAULT_TRS_SETUPS")
            With StoredProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("pstrOrgId", BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrOrgUnitId", BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrApplication", Application, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pstrAddOper", App.Context.UserId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("po_err_num", 0, ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("po_err_txt", "", ParameterDirection.Output))
            End With
            Dim QueryRequest As IQueryRequest = New QueryRequest(StoredProcedureRequest, Nothing)
            Dim QueryResult As IQueryResult = App.Execute(QueryRequest)
            If Not QueryResult.Success Then
                Dim sbFailureMessages As StringBuilder = New StringBuilder
                Dim Counter As Integer
                ' Each message is followed by a newline, so two messages give m1, NewLine, m2,
                ' NewLine in one string.
                For Counter = 0 To QueryResult.ValidationMessages.Count - 1
                    sbFailureMessages.Append(QueryResult.ValidationMessages(Counter))
                    sbFailureMessages.Append(System.Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError("CREATE_DEFAULT_TRS_SETUPS", sbFailureMessages.ToString()))
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Imports the report's parameters and adds any that ApplicationParameters lacks, returning
        ''' the import's status string, or "FAILURE" when there is no name to import by. Parameters
        ''' already present with the same name are left untouched and none are removed, so a refresh
        ''' only ever grows the collection.
        ''' </summary>
        Public Overrides Function RefreshReportParameters() As String
            Dim dsResults As DataSet = Nothing
            Dim strStatus As String
            Dim objParam As IReportingApplicationParameter
            Dim intTotalCount As Integer
            Dim colSorted As List(Of IBusinessObject)
            Dim strCheckProgramName As String = String.Empty

            ' Non-batch applications import by ProgramName; batch ones import only when the
            ' lowercased program name is trsruncrystal.exe, and then by the Application code. Any
            ' other batch program leaves the name empty, so the import is skipped.
            If Not StringsEqual(SubmitTypeCodeString, "BATCH") Then
                strCheckProgramName = ProgramName
            ElseIf StringsEqual(SubmitTypeCodeString, "BATCH") AndAlso StringsEqual(ProgramName.ToLower, "trsruncrystal.exe") Then
                strCheckProgramName = Application
            End If

            If strCheckProgramName.Length > 0 Then
                strStatus =
                    CALNENIX.ThirdPartyInterfaces.BusinessObjectsInterface.ImportCrystalReportParameters(BusinessContext.OrgId,
                                                                                                      BusinessContext.OrgUnitId,
                                                                                                      strCheckProgramName,
                                                                                                      dsResults)
            Else
                strStatus = "FAILURE"
            End If
            ' Rows are processed only on a "SUCCESS" status with at least one table; each row of
            ' the first table is read through its Parameter_Name, Parameter_Type,
            ' Parameter_Caption, Parameter_Value and Help_Text columns.
            If strStatus = "SUCCESS" AndAlso Not dsResults Is Nothing AndAlso dsResults.Tables.Count > 0 Then
                For Each drRow As DataRow In dsResults.Tables(0).Rows
                    ' The ?ReportComment entry is never added as an application parameter.
                    If Not StringsEqual(CStr(drRow.Item("Parameter_Name")), "?ReportComment") Then
                        objParam =
                            CType(ApplicationParameters.FindObject("ParameterName", drRow.Item("Parameter_Name")),
                                  IReportingApplicationParameter)
                        If objParam Is Nothing Then
                            ' A new parameter gets fixed defaults: its type is mapped from
                            ' Parameter_Type through the datatype code list, with SMALL size,
                            ' length 2000, required, not advanced, no case conversion and no spell
                            ' check. It is read-only only for the four org-id style names.
                            objParam = ApplicationParameters.AddNew
                            ' The With block keeps the new parameter it started with, so reusing
                            ' objParam as the loop variable below does not redirect later
                            ' assignments such as ParamCaption and DisplayOrder.
                            With objParam
                                .ParameterName = drRow.Item("Parameter_Name").ToString
                                .DatatypeCode = .DatatypeCode.List.Item(drRow.Item("Parameter_Type")).ToCodeObject
                                .ParamSizeCode = .ParamSizeCode.List("SMALL").ToCodeObject()
                                .ParamLength = 2000
                                .RequiredFlag = True
                                .AdvancedParamFlag = False
                                .ConvertCaseCode = .ConvertCaseCode.List("N").ToCodeObject()
                                .SpellCheckFlag = False
                                .ReadOnlyFlag = StringInArr(CStr(drRow.Item("Parameter_Name")),
                                                            New String() {"ORGID", "ORGUNITID", "ORG_ID", "ORG_UNIT_ID"})

                                ' Picks the new parameter's display order: the first gap in the
                                ' ascending orders, otherwise one past the highest. The walk keeps
                                ' a running count, and an entry whose order is not count+1 and
                                ' whose name differs from the row being added stops it at the gap.
                                ' For example, orders 1, 2 and 4 give counts 1 and 2, then stop at
                                ' 3; orders 1, 2 and 3 end at 3, which equals the last order, so 4
                                ' is used.
                                colSorted = ApplicationParameters.GetSortedList("DisplayOrder", ListSortDirection.Ascending)
                                If Not colSorted Is Nothing Then
                                    intTotalCount = 0

                                    For intCounter As Integer = 0 To colSorted.Count - 1
                                        objParam = CType(colSorted.Item(intCounter), IReportingApplicationParameter)
                                        If Not (intTotalCount = objParam.DisplayOrder - 1) AndAlso _
                                        Not StringsEqual(objParam.ParameterName, drRow.Item("Parameter_Name").ToString) Then
                                            intTotalCount = objParam.DisplayOrder - 1
                                            Exit For
                                        Else
                                            intTotalCount = objParam.DisplayOrder
                                        End If
                                        objParam = Nothing
                                    Next
                                    If intTotalCount = CType(colSorted.Item(colSorted.Count - 1), _
                                                             IReportingApplicationParameter).DisplayOrder Then
                                        intTotalCount = intTotalCount + 1
                                    End If
                                Else
                                    ' With no sorted list the parameter is placed first, at order
                                    ' 1.
                                    intTotalCount = 1
                                End If
                                .ParamCaption = CStr(drRow.Item("Parameter_Caption"))
                                .DisplayOrder = intTotalCount

                                ' DefaultValue is set only when the import supplied a value; a
                                ' DBNull value leaves it at its initial state.
                                If Not drRow.Item("Parameter_Value") Is DBNull.Value Then .DefaultValue =
                                                                                              CStr(drRow.Item("Parameter_Value"))
                                ' Date parameters (datatype D) get a date picker; every other type
                                ' gets a text box.
                                If Not StringsEqual(.DatatypeCodeString.ToUpper, "D") Then
                                    .ControltypeCode = .ControltypeCode.List("TEXTBOX").ToCodeObject()
                                Else
                                    .ControltypeCode = .ControltypeCode.List("DATEPICKER").ToCodeObject()
                                End If
                                .HelpText = CStr(drRow.Item("Help_Text"))
                            End With
                        End If
                    End If
                Next
            End If
            Return strStatus
        End Function

        ''' <summary>
        ''' True when at least one TRS_JOB row exists for the given application code and setup
        ''' within the current org and org unit. The Application argument, not the object's own
        ''' Application property, supplies the code.
        ''' </summary>
        Public Overrides Function IsTRSJobsExistsForUserSetup(ByVal Application As String, ByVal Setup_code As String) _
            As Boolean

            Dim Criteria As New Hashtable

            Criteria.Add("APPLICATION", Application)
            Criteria.Add("ORG_ID", Me.BusinessContext.OrgId)
            Criteria.Add("ORG_UNIT_ID", Me.BusinessContext.OrgUnitId)
            Criteria.Add("SETUP_CODE", Setup_code)

            Return AbstractInfo.AbstractCommon.GetRecordsCount("TRS_JOB", "TRS_JOB_ID", Criteria) > 0

        End Function
        ''' <summary>
        ''' Uses the same criteria as IsTRSJobsExistsForUserSetup plus STATUS_CODE RUNNING, and
        ''' answers with an existence check instead of a count.
        ''' </summary>
        Public Overrides Function IsTRSProcessRunning(ByVal Application As String, ByVal Setup_code As String) As Boolean

            Dim Criteria As New Hashtable

            Criteria.Add("APPLICATION", Application)
            Criteria.Add("ORG_ID", Me.BusinessContext.OrgId)
            Criteria.Add("ORG_UNIT_ID", Me.BusinessContext.OrgUnitId)
            Criteria.Add("SETUP_CODE", Setup_code)
            Criteria.Add("STATUS_CODE", "RUNNING")

            Return AbstractInfo.AbstractCommon.IsRecordExists("TRS_JOB", Criteria, Nothing)

        End Function
        ''' <summary>
        ''' Runs the delete procedure for the setup and returns an empty string on success. On
        ''' failure it returns only the first validation message, or an empty string when the result
        ''' has none, so an empty return alone does not prove success. The declared output
        ''' parameters are not read.
        ''' </summary>
        Public Overrides Function DeleteUserSetUpRecords(ByVal Application As String, ByVal Setup_code As String) As String

            Dim strErrorMessage As String = ""
            Dim oStoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("usp_DeleteTRSUserSetup")
            Dim oQueryResult As IQueryResult
            With oStoredProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("@ip_TRSApplication", Application, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@ip_TRSOrgId", Me.BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@ip_TRSOrgUnitId", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@ip_TRSSetUpCode", Setup_code, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@op_RowCount", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("@op_Operation", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("@op_ErrorNo", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("@op_ErrorMessage", "", ParameterDirection.Output))

            End With
            oQueryResult = App.Execute((New QueryRequest(oStoredProcedureRequest, Nothing)))

            If Not oQueryResult.Success Then
                If oQueryResult.ValidationMessages.Count > 0 Then
                    strErrorMessage = oQueryResult.ValidationMessages.Item(0)
                End If
            End If
            Return strErrorMessage
        End Function

        ''' <summary>
        ''' Builds a caption by inserting a space before each character after the first that ToUpper
        ''' leaves unchanged, which covers digits and symbols as well as capitals, then cuts the
        ''' result to 30 characters. For example, ReportStartDate becomes Report Start Date.
        ''' </summary>
        Private Function GenerateCaptionForParameter(ByVal strParameterName As String) As String
            Dim strCaption As String = String.Empty
            Dim strEachCharacter As String
            For intCounter As Integer = 1 To strParameterName.Trim.Length
                strEachCharacter = strParameterName.Substring(intCounter - 1, 1)
                If (strEachCharacter.ToUpper = strEachCharacter) And intCounter > 1 Then
                    strCaption = strCaption & " " & strEachCharacter
                Else
                    strCaption = strCaption & strEachCharacter
                End If
            Next
            If strCaption.Length > 30 Then strCaption = strCaption.Substring(0, 30)
            Return strCaption
        End Function

#End Region

#Region "  Properties "
        ''' <summary>
        ''' The list maps each setup's SetupCode to its Description, one entry per setup in
        ''' UserSetupList order.
        ''' </summary>
        Public Overrides ReadOnly Property UserSetups() As ICodeList
            Get

                ' The list is rebuilt whenever it is empty, so an application with no setups
                ' rebuilds it on every read. OnFillComplete clears this cache.
                If oUserSetupCode Is Nothing OrElse oUserSetupCode.Count = 0 Then
                    oUserSetupCode = New CodeList
                    For Each oUserSetup As IReportingUserSetup In Me.UserSetupList
                        oUserSetupCode.Add(oUserSetup.SetupCode, oUserSetup.Description)
                    Next
                End If
                Return oUserSetupCode

            End Get
        End Property
    

        ''' <summary>
        ''' Indicated whether or not the current user has RUN permission for this application.
        ''' </summary>
        ''' <value>True or False</value>
        Public Overrides ReadOnly Property HasRunPermission As Boolean
            Get
                ' Asks the persona for the current org and org unit whether RUN is granted on this
                ' Application code.
                Return [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "RUN")
            End Get
        End Property

        ''' <summary>
        ''' Indicated whether or not the current user has VIEW permission for this application.
        ''' </summary>
        ''' <value>True or False</value>
        Public Overrides ReadOnly Property HasViewPermission As Boolean
            Get
                ' Uses the same persona lookup as HasRunPermission, but checks VIEW.
                Return [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Application, "VIEW")
            End Get
        End Property

        Public Overrides ReadOnly Property CanReportParameterBeRefreshed As Boolean
            Get
                ' False for unsaved objects. Otherwise it is True when the submit type is not
                ' BATCH, or is BATCH with program trsruncrystal.exe, which are the cases in which
                ' RefreshReportParameters picks an import name.
                Return Not IsNewObjectFlag AndAlso (Not StringsEqual(SubmitTypeCodeString, "BATCH") OrElse (StringsEqual(SubmitTypeCodeString, "BATCH") AndAlso StringsEqual(ProgramName.ToLower, "trsruncrystal.exe")))
            End Get
        End Property

        Public Overrides ReadOnly Property PublicUserSetupList As IReportingUserSetupList
            Get
                If _PublicUserSetupList Is Nothing Then
                    ' A new collection from GetCollection is filled with the setups from
                    ' UserSetupList whose PublicFlag is set, keeping their order.
                    _PublicUserSetupList =
                        CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingUserSetupList"),
                              IReportingUserSetupList)

                    For Each oUserSetup As IReportingUserSetup In Me.UserSetupList
                        If oUserSetup.PublicFlag Then
                            _PublicUserSetupList.Add(oUserSetup)
                        End If
                    Next
                End If
                Return _PublicUserSetupList
            End Get
        End Property

#End Region

#Region "  Events "

        ''' <summary>
        ''' Override for OnFillComplete method.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            ' Base fill handling runs first; then both caches are dropped, so UserSetups and
            ' PublicUserSetupList rebuild from the newly filled data on their next read.
            MyBase.OnFillComplete()
            ' the purpose of this code is to make sure that we refresh our collection based on collection fill.

            _PublicUserSetupList = Nothing
            oUserSetupCode = Nothing
        End Sub

#End Region

    End Class
End Namespace
