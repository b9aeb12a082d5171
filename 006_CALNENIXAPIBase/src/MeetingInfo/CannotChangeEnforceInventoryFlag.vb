' Error-severity issue saying that the predefine-requirements-inventory flag cannot change once
' inventories are assigned. Assert adds a new issue when its expression is true and removes the
' entry under GetKey's Guid-and-type-name key when it is false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<System.Serializable()> _
Public Class CannotChangeEnforceInventoryFlag
    Inherits IssueBase


    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' No Caption is assigned here, and no string array is passed, so the issue carries only
        ' this fixed message text.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Inventories already assigned. Cannot change the Predefine Requirements Inventory flag now.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotChangeEnforceInventoryFlag).FullName)

    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotChangeEnforceInventoryFlag(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If

    End Sub

End Class
End Namespace
