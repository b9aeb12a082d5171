' Adds goal-range validation to the membership and product goal business objects by extending
' their generated base classes. Both Validate overrides run the base validation first and then
' raise or clear InvalidGoalRangeIssue, so a later pass with a corrected range removes the issue.
' The constructors forward unchanged to the generated base.
Imports CALNENIX.API.Core

Namespace BusinessIntelligenceSystemInfo
    <Global.System.Serializable()> _
    Public Class BusinessIntelligenceMembershipGoal
        Inherits CALNENIX.API.Generated.BusinessIntelligenceSystemInfo.BusinessIntelligenceMembershipGoal

        ''' <summary>
        ''' Deserialization constructor taking SerializationInfo and StreamingContext; it forwards
        ''' so the generated base restores its state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Equal values count as invalid: low 50 and medium 50 raise the issue, while medium 51
            ' clears it.
            InvalidGoalRangeIssue.Assert(Me.GoalMediumRange <= Me.GoalLowRange, Me)
        End Sub
    End Class
    <Global.System.Serializable()> _
    Public Class BusinessIntelligenceProductGoal
        Inherits CALNENIX.API.Generated.BusinessIntelligenceSystemInfo.BusinessIntelligenceProductGoal

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Same rule as the membership goal, applied after the product goal's base validation.
            InvalidGoalRangeIssue.Assert(Me.GoalMediumRange <= Me.GoalLowRange, Me)
        End Sub
    End Class

    <Global.System.Serializable()> _
    Public Class InvalidGoalRangeIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Object-level error with an empty property name; the text describes the rule that the
            ' caller's expression negates.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Medium goal range must be greater than low goal range.")
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGoalRangeIssue).FullName)
        End Function

        ''' <summary>
        ''' The key has no property slot, so each object holds one range issue at most under this
        ''' key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidGoalRangeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
