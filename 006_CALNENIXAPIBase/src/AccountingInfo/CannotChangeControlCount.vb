' Defines an issue reporting that the control count cannot be changed, raised with Information
' severity rather than Error. Assert adds it when the caller's expression is true and otherwise
' removes the entry stored under this object's Guid-and-type key.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class CannotChangeControlCount
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Information, Nothing, False, "Cannot change Control Count.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeControlCount).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeControlCount(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
