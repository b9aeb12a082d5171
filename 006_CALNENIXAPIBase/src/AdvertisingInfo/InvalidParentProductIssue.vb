' Error-level issue raised when a product's parent does not equal the advertising media, attached
' to a named property. The property name goes to the base and into the key's last segment, so each
' property on an object gets its own issue. Assert must be given the same name to clear it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidParentProductIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , , "Parent product must be equal to the advertising media")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' For example, property "ParentProduct" gives "<Guid>:<full type name>:ParentProduct".
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidParentProductIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidParentProductIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
