' Reports an Error about a household address, with the text supplied by the caller through Assert.
' GetKey omits the message, so a false Assert removes the issue for that business object
' regardless of which message raised it.
Imports CALNENIX.API.Core
Namespace CustomerInfo
  <Serializable()>
  Public Class InvalidHouseholdAddressIssue
    Inherits API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, strMessage As String)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)

    End Sub

    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidHouseholdAddressIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, strMessage As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidHouseholdAddressIssue(BusinessObject, strMessage))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class
End Namespace
