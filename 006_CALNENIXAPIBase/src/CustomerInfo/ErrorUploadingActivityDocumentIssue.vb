' Wraps an error message from uploading an activity document as an Error issue, taking the text
' from the caller instead of a fixed string. GetKey uses the object's Guid and this type's full
' name.
Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class ErrorUploadingActivityDocumentIssue
    Inherits API.Core.Validation.IssueBase
#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject, ErrorMessage As String)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorUploadingActivityDocumentIssue).FullName)
    End Function
    ''' <summary>
    ''' Parameter order differs from the sibling issues: the business object comes first, then
    ''' Expression, then the message, which is used only when Expression is true.
    ''' </summary>
    Public Shared Sub Assert(BusinessObject As IBusinessObject, ByVal Expression As Boolean, ErrorMessage As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New ErrorUploadingActivityDocumentIssue(BusinessObject, ErrorMessage))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
