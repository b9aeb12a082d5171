' Error-level issue raised when the chosen customer is not an agency. Assert adds it on a true
' expression and removes it by key on a false one, so the caller evaluates the condition again and
' passes the result in.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class InvalidAgencyIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , , "Customer is not an Agency.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the object's Guid and this type's full name, with an empty last segment.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAgencyIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAgencyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
