' Raises or clears one error-severity issue on a business object, blocking deletion of a plan type
' stage while a Prospect Moves Plan record still matches it. Callers run their own check and pass
' the result to Assert. True attaches a new issue. False removes any earlier one by the key GetKey
' builds from the object's Guid and this type's full name.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Delete is allowed only if no matching record exists in Prospect Moves Plan."
''' </summary> 
<Serializable()> _
Public Class CannotDeletePlanTypeStageIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Delete is allowed only if no matching record exists in Prospect Moves Plan.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' A null object yields a key with no Guid part, only the type name between colons.
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(CannotDeletePlanTypeStageIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeletePlanTypeStageIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDeletePlanTypeStageIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
