' Raises or clears an Error issue saying a postal code is not valid for a country. Both values are
' embedded in the message.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class InvalidPostalCodeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Country As String, ByVal ZipCode As String)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, String.Format("Postal Code '{0}' is not valid for country '{1}'.", ZipCode, Country))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' Unlike most sibling issues, this reads Guid without a Nothing check, so the object must
        ' not be Nothing. The key leaves out the country and code, so one entry covers any code.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPostalCodeIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Country As String, ByVal ZipCode As String)
        ' The guard here keeps GetKey from ever seeing Nothing through Assert.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidPostalCodeIssue(BusinessObject, Country, ZipCode))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidPostalCodeIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
