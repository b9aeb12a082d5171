' Reports, as an Error, a customer with no primary search group and names the customer in the
' message. Unlike the other issues, it tolerates a missing business object. In that case GetKey
' returns a key with an empty Guid part, and Assert does nothing.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()>
  Partial Public Class PrimarySearchGroupNotFound
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject, ByVal CustomerName As String)
      MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, $"{CustomerName} has no primary search group; postal codes cannot be mapped to it.")
    End Sub


    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      ' With Nothing the result is ":<full type name>:", the same shape as a normal key without
      ' the Guid.
      If BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", String.Empty, GetType(PrimarySearchGroupNotFound).FullName)
      End If
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimarySearchGroupNotFound).FullName)
    End Function

    Public Shared Sub Assert(Expression As Boolean, BusinessObject As API.Core.IBusinessObject, CustomerName As String)
      ' When the object is Nothing, no issue is added or removed, whatever Expression is.
      If BusinessObject IsNot Nothing Then
        If Expression Then
          BusinessObject.ValidationIssues.Add(New PrimarySearchGroupNotFound(BusinessObject, CustomerName))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub
  End Class
End Namespace
