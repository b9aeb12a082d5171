' Reports a validation problem whose message and severity both come from the caller. GetKey uses
' only the Guid and the type name. A false Assert therefore removes the issue regardless of the
' message or severity it was raised with.
Namespace CustomerInfo
  <Serializable()> _
  Public Class SSOValidationIssue
    Inherits API.Core.Validation.IssueBase
#Region "Constructors"
    Public Sub New(BusinessObject As API.Core.IBusinessObject, Message As String, IssueType As API.Core.Validation.IssueSeverityEnum)

      MyBase.New(BusinessObject, "", IssueType, Nothing, False, Message)
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SSOValidationIssue).FullName)
    End Function
    ''' <summary>
    ''' IssueType defaults to Error when omitted, and only the true branch uses Message and
    ''' IssueType.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As API.Core.IBusinessObject, Message As String, Optional IssueType As API.Core.Validation.IssueSeverityEnum = API.Core.Validation.IssueSeverityEnum.Error)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New SSOValidationIssue(BusinessObject, Message, IssueType))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
