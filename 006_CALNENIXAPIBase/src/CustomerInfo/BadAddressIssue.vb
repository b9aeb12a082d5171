' Defines a yes/no validation issue warning that marking an address bad will remove it from the
' customer's committee membership. Assert adds a new issue to the object's ValidationIssues when
' the condition is true and removes it by the key from GetKey otherwise. Callers re-run Assert
' with the current condition to keep the issue in step.
Option Strict On
Imports CALNENIX.API.Core

Namespace CustomerInfo

  <System.Serializable()>
  <CALNENIX.API.Core.ValidationIssues.ValidationIssueOption(CALNENIX.API.Core.Validation.StandardResponseEnum.No, "No")>
  <CALNENIX.API.Core.ValidationIssues.ValidationIssue(Name:="BadAddressIssue", Caption:="Mark Address as Bad", Message:="The address you are attempting to mark as bad is used for this customer on a committee membership. If you mark this address as bad, the address will be removed from this customer's committee membership. Do you want to continue?", Subsystem:="CUS")>
  <CALNENIX.API.Core.ValidationIssues.ValidationIssueOption(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, "Yes")>
  Partial Public Class BadAddressIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
    End Sub

#Region " Shared Functions "

    ''' <summary>
    ''' The key is the object's Guid and this type's full name, each followed by a colon. Assert
    ''' removes by this key, so it must match the key the added issue is stored under.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BadAddressIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New CALNENIX.API.Base.CustomerInfo.BadAddressIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(CALNENIX.API.Base.CustomerInfo.BadAddressIssue.GetKey(BusinessObject))
      End If
    End Sub

#End Region

  End Class

End Namespace
