' Raises or clears an Error issue when a postal code for a country is already assigned to another
' primary search group. Both values are embedded in the message text.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class PostalCodeAlreadyAssignedIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Country As String, ByVal ZipCode As String)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, String.Format("Postal Code '{0}' for country '{1}' is already assigned to another Primary Search Group.", ZipCode, Country))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' This reads Guid with no Nothing check, so it needs a real object. The key ignores the
        ' country and code, so removal clears the entry whatever code it named.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PostalCodeAlreadyAssignedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Country As String, ByVal ZipCode As String)
        ' The guard keeps GetKey from receiving Nothing through this path.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New PostalCodeAlreadyAssignedIssue(BusinessObject, Country, ZipCode))
        Else
            BusinessObject.ValidationIssues.Remove(PostalCodeAlreadyAssignedIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
