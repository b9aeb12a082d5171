' Represents a moves plan template and guards its lifetime with two database checks, and new rows
' start active. Deleting is refused when any prospect moves plan in the current organization and
' unit uses the template's plan type. Otherwise the template's tasks are switched to DeleteAll
' mode, so each task skips its own reference check and renumbering. Saving first checks that no
' other template has the same plan type and template name, and only then runs base validation.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.DataAccess

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingMovesPlanTemplate
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingMovesPlanTemplate

#Region "ConstructorsSerialization"
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        'Place custom serialization code here
    End Sub

    Sub New()
        MyBase.New()

    End Sub

    Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)

    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(Schema As ISchema)
        MyBase.New(Schema)

    End Sub
#End Region

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ActiveFlag = True
    End Sub

    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            ' The issue is reset first so it reflects only this check; when a prospect plan uses
            ' the type, the delete is refused before the tasks are touched.
            CannotDeletePlanTypeIssue.Assert(False, Me)
            If PlanReferencedinProspectPlans() Then
                CannotDeletePlanTypeIssue.Assert(True, Me)
                Return False
            End If
            ' DeleteAll is set before the base decision so the tasks delete without prompting
            ' about links to tasks that are going away too.
            If Tasks.Count > 0 Then
                Tasks.DeleteAll = True
            End If
            Return MyBase.CanDelete
        End Get
    End Property

    Public Overrides Sub Validate()
        TemplateForPlanAlreadyExistsIssue.Assert(False, Me)
        ' A duplicate stops validation there, so base rules are not checked until the duplicate is
        ' resolved.
        If IsPlanTemplateExistsForPlanType() Then
            TemplateForPlanAlreadyExistsIssue.Assert(True, Me)
            Return
        End If
        MyBase.Validate()
    End Sub

    ''' <summary>
    ''' Any returned row means the type is in use; the organization and unit in the filter come from
    ''' the business context.
    ''' </summary>
    Private Function PlanReferencedinProspectPlans() As Boolean
        Dim sql As New System.Text.StringBuilder
        With sql
            .Append("SELECT 1 FROM FND_PROSPECT_MOVES_PLAN WHERE ")
            .Append(" MOVES_PLAN_TYPE = ")
            .Append(QuoteString(MovesPlanTypeString))
            .Append(" AND ORG_ID = ")
            .Append(QuoteString(BusinessContext.OrgId))
            .Append(" AND ORG_UNIT_ID = ")
            .Append(QuoteString(BusinessContext.OrgUnitId))

        End With

        Dim returnDataSet As DataSet
        Dim returnResultSet As CALNENIX.Interfaces.IResultSet

        returnResultSet = App.GetData(New SimpleRequest("T1", sql.ToString, Nothing))
        returnDataSet = returnResultSet.Unpack
        If Not returnDataSet Is Nothing AndAlso returnDataSet.Tables.Count = 1 _
            AndAlso returnDataSet.Tables(0).Rows.Count >= 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks for rows with the same plan type and template name in the current organization and
    ''' unit.
    ''' </summary>
    Private Function IsPlanTemplateExistsForPlanType() As Boolean

        Dim sql As New System.Text.StringBuilder
        With sql
            .Append("SELECT 1 FROM FND_MOVES_PLAN_TEMPLATE WHERE ")
            .Append(" MOVES_PLAN_TYPE = ")
            .Append(QuoteString(MovesPlanTypeString))
            .Append(" AND MOVES_PLAN_TYPE_TEMPLATE_NAME = ")
            .Append(QuoteString(MovesPlanTypeTemplateName))
            .Append(" AND ORG_ID = ")
            .Append(QuoteString(BusinessContext.OrgId))
            .Append(" AND ORG_UNIT_ID = ")
            .Append(QuoteString(BusinessContext.OrgUnitId))

        End With

        Dim returnDataSet As DataSet
        Dim returnResultSet As CALNENIX.Interfaces.IResultSet

        returnResultSet = App.GetData(New SimpleRequest("T1", sql.ToString, Nothing))
        returnDataSet = returnResultSet.Unpack

        ' A new template is a duplicate if any row matches. An updated one is stored under its
        ' original type and name: while both are unchanged its own row matches and it takes two or
        ' more rows, else any row is another template. Any other state returns False.
        If ObjectState = CALNENIX.Enumerations.BusinessObjectState.IsNew Then
            If returnDataSet Is Nothing OrElse returnDataSet.Tables.Count <> 1 OrElse returnDataSet.Tables(0).Rows.Count <= 0 Then
                Return False
            Else
                Return True
            End If
        ElseIf ObjectState = CALNENIX.Enumerations.BusinessObjectState.IsUpdated Then
            ' Example of the threshold: an updated template whose type and name are unchanged
            ' passes with one row, its own, and fails with two; if either was changed, a single
            ' matching row already fails.
            If returnDataSet Is Nothing OrElse returnDataSet.Tables.Count <> 1 OrElse returnDataSet.Tables(0).Rows.Count <= If(StringsEqual(CStr(GetOriginalPropertyValue("MovesPlanType")), MovesPlanTypeString, True) AndAlso StringsEqual(CStr(GetOriginalPropertyValue("MovesPlanTypeTemplateName")), MovesPlanTypeTemplateName, True), 1, 0) Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

End Class
End Namespace
