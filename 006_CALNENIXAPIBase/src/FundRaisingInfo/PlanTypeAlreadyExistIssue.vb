' Reports a duplicate plan type as a fixed error on a business object. The uniqueness check
' belongs to the caller. Assert adds the issue when a duplicate is found and removes it by the
' Guid-and-type key when none is.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "This plan type already exists."
''' </summary> 
<Serializable()> _
Public Class PlanTypeAlreadyExistIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "This plan type already exists.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(PlanTypeAlreadyExistIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PlanTypeAlreadyExistIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' A null object makes the call do nothing, so it cannot clear an issue left on another object.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PlanTypeAlreadyExistIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
