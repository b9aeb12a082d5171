' Marks a business object's appeal as invalid with a fixed error message. The caller validates the
' appeal and passes the result to Assert. Assert adds a new issue when the result is true and,
' when it is false, removes the issue stored under the key from GetKey.
Imports System.Web

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace FundRaisingInfo

''' <summary>
''' "Invalid Appeal."
''' </summary> 
<Serializable()> _
Public Class InvalidAppealIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Appeal.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidAppealIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAppealIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' With a null object, Assert returns without touching any issue collection.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAppealIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
