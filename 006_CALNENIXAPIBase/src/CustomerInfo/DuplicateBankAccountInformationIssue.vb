' Flags, as an Error, two bank account entries whose routing and account numbers are not
' different. The comparison happens in the caller. This class holds only the fixed message, the
' Guid-based key from GetKey, and Assert, which adds on true and removes by that key on false.
Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class DuplicateBankAccountInformationIssue
    Inherits API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Routing Number and Bank Account Number must be different in 2 account informations.")
    End Sub

#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateBankAccountInformationIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New DuplicateBankAccountInformationIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
