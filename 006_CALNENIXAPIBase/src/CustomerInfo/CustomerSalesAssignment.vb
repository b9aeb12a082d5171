' Extends the generated customer sales assignment object with organization stamping and two
' validation rules. A newly built row takes its organization and organization unit from the
' current business context. Validation first recomputes ActiveFlag from the begin and end dates
' against the server date. It then flags this assignment when it is a sales rep or sales territory
' assignment and the container also holds an active assignment of the other of those two types.
' The base validation runs only after both checks.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Base.SalesForceAutomationInfo

Namespace CustomerInfo
<Serializable()> _
Public Class CustomerSalesAssignment
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerSalesAssignment

#Region "CTOR"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Methods"

    Public Overrides Property SalesAssignmentTypeCode() As ICode
        Get
            Return MyBase.SalesAssignmentTypeCode
        End Get
        Set(value As ICode)
            MyBase.SalesAssignmentTypeCode = value
        End Set
    End Property

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' The organization values are assigned only after the base has built the row.
        OrganizationId = BusinessContext.OrgId
        OrganizationUnitId = BusinessContext.OrgUnitId
    End Sub

    Public Overrides Sub Validate()
        ' Both checks run before the base validation, so it sees the refreshed ActiveFlag and any
        ' issue just asserted.
        VerifyDateFieldsAndUpdateActiveFlag()
        VerifySalesAssignmentTypeCode()
        MyBase.Validate()
    End Sub

    Private Sub VerifySalesAssignmentTypeCode()
        Dim key As String = String.Empty

        key = SalesAssignmentTypeCodeIssue.GetKey(Me)
        ' Any earlier issue for this object is removed, so the issue stands only if the check
        ' below raises it again.
        If ValidationIssues.Contains(key) Then
            ValidationIssues.Remove(key)
        End If
        ' A lone assignment has nothing to conflict with.
        If Me.Container.Count > 1 Then
            Dim otherTypeCode As String = String.Empty
            Select Case SalesAssignmentTypeCodeString.ToUpper()
                Case "SALES_REP"
                    otherTypeCode = "SALES_TERRITORY"
                Case "SALES_TERRITORY"
                    otherTypeCode = "SALES_REP"
            End Select
            ' Any type other than the two above leaves otherTypeCode empty and skips the search.
            If otherTypeCode.Length > 0 Then
                Dim activeOther As New System.Collections.Specialized.ListDictionary
                activeOther.Add("SalesAssignmentTypeCode", otherTypeCode)
                activeOther.Add("ActiveFlag", True)
                If Container.FindObject(activeOther) IsNot Nothing Then
                    SalesAssignmentTypeCodeIssue.Assert(True, Me)
                End If
            End If
        End If
    End Sub

    Private Sub VerifyDateFieldsAndUpdateActiveFlag()
        ' The issue is cleared first and raised again only when an end date is set and falls
        ' before the begin date.
        BeginAndEndDateIssue.Assert(False, Me)
        If (EndDate > Date.MinValue AndAlso EndDate < BeginDate) Then
            BeginAndEndDateIssue.Assert(True, Me)
        End If

        ' An EndDate of Date.MinValue means open-ended, so an assignment that began yesterday with
        ' no end is active, while one whose end date was yesterday is inactive.
        If BeginDate <= App.ServerDateTime.Date AndAlso (EndDate = Date.MinValue OrElse EndDate >= App.ServerDateTime.Date) Then
            Me.ActiveFlag = True
        Else
            Me.ActiveFlag = False
        End If
    End Sub

#End Region

End Class
End Namespace
