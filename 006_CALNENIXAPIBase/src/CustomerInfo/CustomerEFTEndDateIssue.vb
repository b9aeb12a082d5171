' Asks the user to pick a status for a customer bank account. It offers Yes labelled CLOSED and No
' labelled DO NOT USE, with Yes as the default. The issue has Error severity and requires a
' response. Assert takes the concrete BusinessObject type, and its false branch removes the issue
' only after checking that the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerEFTEndDateIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject)
      ' Clears any responses the base constructor set, so the list holds only the two added below.
      Me.Responses.Clear()
      Me.Responses.Add(New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, BusinessObject, "CLOSED"))
      Me.Responses.Add(New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, BusinessObject, "DO NOT USE"))
      ' The default is looked up by the Yes enum value, so this line must run after the Yes
      ' response is added.
      Me.Responses.DefaultResponse = Me.Responses(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes)
      Me.Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Error
      Me.ResponseRequired = True
      Me.Caption = "Customer EFT End Date"
      Me.Message = "Select the status for the bank account."
    End Sub
#End Region


#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerEFTEndDateIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As CALNENIX.API.Core.BusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New CustomerEFTEndDateIssue(BusinessObject))
      Else
        Dim key As String = GetKey(BusinessObject)
        ' The Contains guard makes a false Expression a no-op when the issue was never added.
        If BusinessObject.ValidationIssues.Contains(key) Then
          BusinessObject.ValidationIssues.Remove(key)
          End If
      End If
    End Sub
#End Region
  End Class
End Namespace
