' Builds a yes/no confirmation asking whether to keep an end date on the primary constituent role.
' The YesNoIssue base gets an empty second argument, and the message is assigned afterwards.
' Assert adds a new issue when its condition is true; otherwise it removes the entry whose key
' GetKey builds from the object's Guid.
Namespace CustomerInfo
  <Serializable()> _
  Partial Public Class CanNotEndPrimaryConstituentRoleIssue
    Inherits API.Core.Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
      Message = "The primary constituent role has an end date. Do you want to keep the end date?"
    End Sub
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CanNotEndPrimaryConstituentRoleIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New CanNotEndPrimaryConstituentRoleIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
