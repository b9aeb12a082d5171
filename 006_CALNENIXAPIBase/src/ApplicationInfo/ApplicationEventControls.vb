' Event control collection that asks the database to create default notification setups through
' the stored procedure "create_default_notify_setup". CreateDefaultSetups sends org, org unit,
' current user, event code and subsystem, then runs the request through the application. On
' failure it records a StoredProcedureExecutionError on the collection and returns False;
' otherwise it returns True.
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer
Imports System.Runtime.Serialization
Imports CALNENIX.Extensions

Namespace ApplicationInfo
<Serializable()> _
Public Class ApplicationEventControls
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationEventControls

#Region "Contructor"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)

    End Sub
#End Region

    ''' <summary>
    ''' Creates default notify settings for system user
    ''' </summary>
    ''' <param name="EventCode">EventCode</param>
    ''' <param name="Subsystem">Subsystems</param>
    Public Overrides Function CreateDefaultSetups(ByVal EventCode As String, ByVal Subsystem As String) As Boolean

        Dim MinRequest As SqlObjects.IStoredProcedureRequest = New SqlObjects.StoredProcedureRequest("create_default_notify_setup")
        Dim ParamsList As IStoredProcedureParameterItems
        Dim QueryRequest As IQueryRequest
        Dim QueryResult As SqlObjects.IQueryResult
        Dim msgBuilder As System.Text.StringBuilder
        Dim j As Int32
        Dim RowsProcessed As Int64 = 0

        '==========================================================================
        ' Create the Stored Procedures parameters
        '==========================================================================
        ParamsList = MinRequest.InvocationParameters
        ' Org and org unit come from the collection's BusinessContext and the add operator from
        ' the application's current user, so callers supply only EventCode and Subsystem.
        ParamsList.Add(New StoredProcedureParameterItem("pstrOrgId", BusinessContext.OrgId, ParameterDirection.Input))
        ParamsList.Add(New StoredProcedureParameterItem("pstrOrgUnitId", BusinessContext.OrgUnitId, ParameterDirection.Input))
        ParamsList.Add(New StoredProcedureParameterItem("pstrAddOper", [Global].App.Context.UserId, ParameterDirection.Input))
        ParamsList.Add(New StoredProcedureParameterItem("pstrEventCode", EventCode, ParameterDirection.Input))
        ParamsList.Add(New StoredProcedureParameterItem("pstrSubSystem", Subsystem, ParameterDirection.Input))
        ' Output parameters are registered with initial values 0 and "", but nothing here reads
        ' them back. Success is judged only by QueryResult.Success.
        ParamsList.Add(New StoredProcedureParameterItem("po_err_num", 0, ParameterDirection.Output))
        ParamsList.Add(New StoredProcedureParameterItem("po_err_txt", "", ParameterDirection.Output))


        QueryRequest = New SqlObjects.QueryRequest(MinRequest)
        QueryResult = [Global].App.Execute(QueryRequest)

        '==========================================================================
        ' If the stored procedure failed then assign the error message
        ' and exit the function
        '==========================================================================
        If Not QueryResult.Success Then
            '================================================================
            ' Build the error message almost identical to what is done in
            ' the FillCollection method
            '================================================================
            msgBuilder = New System.Text.StringBuilder()
            ' With no messages, Count - 1 is -1 and the loop body never runs, so the error text is
            ' empty. Two messages "A" and "B" give "A", newline, "B", newline.
            For j = 0 To QueryResult.ValidationMessages.Count - 1
                msgBuilder.Append(QueryResult.ValidationMessages(j))
                msgBuilder.Append(Environment.NewLine)
            Next  'j
            ' The error is added to this collection's own ValidationIssues, so it affects the
            ' collection's validity as well as the False return.
            ValidationIssues.Add(New StoredProcedureExecutionError("create_default_notify_setup", msgBuilder.ToString()))

            Return False
        End If

        ' Reached only when the stored procedure reported success.
        Return True

    End Function 'CreateDefaultSetups
End Class  'ApplicationEventControls
End Namespace
