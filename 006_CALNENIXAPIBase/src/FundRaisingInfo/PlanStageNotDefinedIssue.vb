' Blocks use of a plan that has no valid stage data, with an error telling the user to choose
' another plan or add stages to the plan type. Assert adds the issue when the caller finds no
' stages and removes it by the object's key otherwise.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "The plan you have selected does not have valid stage data."
''' </summary> 
<Serializable()> _
Public Class PlanStageNotDefinedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The plan you have selected does not have valid stage data. Choose another plan or add stages to the plan type and try again.")
    End Sub

    ''' <summary>
    ''' The key ignores which plan was selected, so switching to a plan that has stages and
    ''' asserting False again clears the issue.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(PlanStageNotDefinedIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PlanStageNotDefinedIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PlanStageNotDefinedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
