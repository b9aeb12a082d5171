' Defines an error-severity validation issue for an invalid customer ID. Callers pass a condition
' to Assert, which adds the issue when it is true and otherwise removes it by the key GetKey
' builds from the object's Guid and this type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace LockBoxInfo

<Serializable()>
Public Class InvalidCustomerIDIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Customer ID is not valid")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerIDIssue).FullName)
    End Function
    ''' <summary>
    ''' Add and Remove share one key per object and type, so repeated calls toggle a single entry.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidCustomerIDIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
