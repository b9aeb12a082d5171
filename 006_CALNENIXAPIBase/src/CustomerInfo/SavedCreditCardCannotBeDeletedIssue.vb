' Defines an Information-severity notice that a saved credit card cannot be deleted because it is
' on a schedule with pending payments. GetKey combines the object's Guid with this type's full
' name, giving text like "g:<full type name>:".
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()>
  Public Class SavedCreditCardCannotBeDeletedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
      ' The message is fixed, with no caller-supplied parts, and severity is Information.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Sorry, this card cannot be deleted from this screen because it is on a schedule with pending payments. Select the ‘View Orders’ button for more information.")
    End Sub

#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SavedCreditCardCannotBeDeletedIssue).FullName)
    End Function
    Public Shared Sub Assert(BusinessObject As API.Core.IBusinessObject)
      BusinessObject.ValidationIssues.Add(New SavedCreditCardCannotBeDeletedIssue(BusinessObject))
      BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
    End Sub

#End Region
  End Class
End Namespace
