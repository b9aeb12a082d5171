' Reports an error that a batch cannot be deleted because receipts exist for it. Assert adds it
' when the caller's condition is True and removes it by its GetKey key when False, so a later
' passing check clears the error.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
<Serializable()> _
Public Class ControlCountAmountDoNotMatchActualDeleteIssue : Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Receipt(s) exist for this Batch. Batch cannot be deleted.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' Keyed on the object's Guid and this type's full name only.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ControlCountAmountDoNotMatchActualDeleteIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ControlCountAmountDoNotMatchActualDeleteIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
    
End Class
End Namespace
