' Defines an Error-severity issue saying a bank account is being used on orders. The issue is
' keyed by the business object's Guid and this type's full name. Assert adds it when the condition
' holds and otherwise removes it by that key.
Namespace CustomerInfo
  <Serializable()> _
  Public Class CanNotDeleteBankAccountIssue
    Inherits API.Core.Validation.IssueBase
#Region "Constructors"
    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Account is being used on orders.")
    End Sub
#End Region
#Region "Shared Methods"
    ''' <summary>
    ''' For Guid g the result is "g:&lt;full type name&gt;:", with a trailing colon and nothing
    ''' after it.
    ''' </summary>
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotDeleteBankAccountIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New CanNotDeleteBankAccountIssue(BusinessObject))
      Else
        ' The false branch removes by the same text GetKey builds, so changing the key format
        ' changes what gets removed.
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
