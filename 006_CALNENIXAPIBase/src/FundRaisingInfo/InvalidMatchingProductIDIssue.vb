' Raises or clears the error that the associated matching product on a business object is invalid.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class InvalidMatchingProductIDIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Associated Matching Product is invalid.")
    End Sub

    ''' <summary>
    ''' The key joins the object's Guid and this type's full name with colons, so it differs per
    ''' object and per issue type.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Concat(String.Empty, ":", GetType(InvalidMatchingProductIDIssue).FullName, ":")
        End If
        Return String.Concat(BusinessObject.Guid, ":", GetType(InvalidMatchingProductIDIssue).FullName, ":")
    End Function

    ''' <summary>
    ''' Returns at once for a Nothing object. A True expression records a new issue in the object's
    ''' ValidationIssues, and False clears it by key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject Is Nothing Then Exit Sub

        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidMatchingProductIDIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub


End Class
End Namespace
