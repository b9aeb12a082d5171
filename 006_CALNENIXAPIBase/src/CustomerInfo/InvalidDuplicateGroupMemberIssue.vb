' Reports an Error about a duplicate group member, with the message supplied by the caller. GetKey
' ignores the message, so every message for one business object shares the same key. A false
' Assert therefore removes the issue whatever text it was raised with.
Imports CALNENIX.API.Core
Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidDuplicateGroupMemberIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject, Message As String)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)

    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDuplicateGroupMemberIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidDuplicateGroupMemberIssue(BusinessObject, Message))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class

End Namespace
