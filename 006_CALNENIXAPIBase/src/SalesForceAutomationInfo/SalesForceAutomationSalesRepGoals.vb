Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.SalesForceAutomationInfo

Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Collection of sales rep goals. Validation flags any goal whose date range overlaps another
    ''' goal in the same collection.
    ''' </summary>
    <Serializable()> _
Public Class SalesForceAutomationSalesRepGoals
        Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepGoals


#Region " Public Sub New() "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region " Protected Overrides Function Validate() As Boolean "

        ''' <summary>
        ''' Validate this object.
        ''' </summary>
        ''' <returns>True if there area no issues and the object is ready for save. False otherwise.</returns>
        Protected Overrides Function Validate() As Boolean
            ' Runs first so the overlap issues are already on the goals when MyBase.Validate runs.
            ValidateBeginAndEndDates()
            Return MyBase.Validate()
        End Function

#End Region

#Region " Private Sub ValidateBeginAndEndDates() "

        ''' <summary>
        ''' Validate that begin and end dates do not overlap.
        ''' </summary>
        Private Sub ValidateBeginAndEndDates()

            Dim osalesRepGoal As ISalesForceAutomationSalesRepGoal
            Dim strBeginAndEndDateOverlap As String = String.Empty

            For Each osalesRepGoal In Me
                ' Each goal's earlier overlap issue is removed on every pass, so a goal whose
                ' overlap has been fixed loses it. Unchanged goals are only cleared, never checked
                ' again.
                strBeginAndEndDateOverlap = String.Empty
                strBeginAndEndDateOverlap = BeginAndEndDateOverlapIssue.GetKey(osalesRepGoal)

                'remove all found error messages from the collection
                If osalesRepGoal.ValidationIssues.Contains(strBeginAndEndDateOverlap) Then
                    osalesRepGoal.ValidationIssues.Remove(strBeginAndEndDateOverlap)
                End If

                With osalesRepGoal
                    ' Only added or modified goals are checked. If a new goal overlaps an
                    ' unchanged one, only the new goal gets the issue.
                    If .ObjectState = Enumerations.BusinessObjectState.Added OrElse .ObjectState = Enumerations.BusinessObjectState.Modified Then
                        If Not IsBeginAndEndDateValid(.SalesForceAutomationSalesRepGoalId, .BeginDate, .EndDate) Then
                            BeginAndEndDateOverlapIssue.Assert(True, osalesRepGoal, "There is a begin and end date overlap for " & .BeginDate.ToShortDateString & " - " & .EndDate.ToShortDateString)
                        End If
                    End If
                End With

            Next osalesRepGoal
        End Sub
#End Region

#Region " Private Function IsBeginAndEndDateValid(ByVal lngMappingId As Long, ByVal dtBeginDate As Date, ByVal dtEndDate As Date) As Boolean"

        ''' <summary>
        ''' Returns true if there is no overlap in begin and end date.
        ''' </summary>
        Private Function IsBeginAndEndDateValid(ByVal lngMappingId As Long, ByVal dtBeginDate As Date, ByVal dtEndDate As Date) As Boolean

            ' Compares the given range with every other goal and stops at the first conflict. Any
            ' goal whose id equals lngMappingId is skipped, which leaves out the goal itself and
            ' any other goal sharing that id. An EndDate equal to Nothing is Date.MinValue and is
            ' handled as an open end.
            Dim oSalesRepGoal As ISalesForceAutomationSalesRepGoal
            Dim blnValid As Boolean = True

            For Each oSalesRepGoal In Me
                With oSalesRepGoal
                    'Used for validating dates for existing records
                    If Not .SalesForceAutomationSalesRepGoalId = lngMappingId Then
                        ' Against an open-ended goal, a range conflicts if it begins or ends on or
                        ' after that goal's begin.
                        If (.EndDate = Nothing) AndAlso (dtEndDate = Nothing) AndAlso (dtBeginDate >= .BeginDate) Then
                            blnValid = False
                            Exit For
                        End If
                        If (.EndDate = Nothing) AndAlso (dtBeginDate >= .BeginDate) Then
                            blnValid = False
                            Exit For
                        End If
                        If (.EndDate = Nothing) AndAlso (dtEndDate >= .BeginDate) Then
                            blnValid = False
                            Exit For
                        End If
                        ' Closed ranges are inclusive at both ends. With an existing goal of 1 Jan
                        ' to 31 Mar, a range of 31 Mar to 30 Jun conflicts because its begin
                        ' equals the other end, while 1 Apr to 30 Jun passes.
                        If (dtBeginDate <= .BeginDate) AndAlso ((dtEndDate >= .EndDate) OrElse (dtEndDate = Nothing)) Then
                            blnValid = False
                            Exit For
                        End If
                        If (dtBeginDate >= .BeginDate) AndAlso (dtEndDate <= .EndDate) Then
                            blnValid = False
                            Exit For
                        End If
                        If (dtBeginDate >= .BeginDate) AndAlso (dtBeginDate <= .EndDate) Then
                            blnValid = False
                            Exit For
                        End If
                        ' A range starting before the other goal conflicts only if it ends on or after
                        ' that goal's begin. Ending on the same day as the other begin conflicts,
                        ' e.g. 1 Dec to 1 Jan against 1 Jan to 31 Mar.
                        If (dtBeginDate <= .BeginDate) AndAlso (dtEndDate >= .BeginDate) AndAlso (dtEndDate <= .EndDate) Then
                            blnValid = False
                            Exit For
                        End If
                    End If
                End With
            Next oSalesRepGoal
            Return blnValid
        End Function

#End Region

    End Class
End Namespace
