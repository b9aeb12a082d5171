' Flags a list code given while no key code is defined, and clears the flag once the check passes.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class InvalidListCodeIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "List code can only be defined if Key Code is defined")
    End Sub

    ''' <summary>
    ''' Joins the object's Guid and this type's full name with colons; the same object always yields
    ''' the same key.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Concat(String.Empty, ":", GetType(InvalidListCodeIssue).FullName, ":")
        End If
        Return String.Concat(BusinessObject.Guid, ":", GetType(InvalidListCodeIssue).FullName, ":")
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A Nothing object is ignored. True adds a new issue to the object's ValidationIssues, and
        ' False removes the entry keyed by GetKey.
        If BusinessObject Is Nothing Then Exit Sub

        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidListCodeIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub


End Class
End Namespace
