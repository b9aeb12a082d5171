' Reports an error that a batch cannot be deleted because orders exist for it. Assert raises the
' issue on a True condition and clears it by its GetKey key on False, so the caller's order check
' drives both.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
<Serializable()> _
Public Class OrdersAssociatedCannotDeleteIssue : Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Order(s) exist for this Batch. Batch cannot be deleted.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrdersAssociatedCannotDeleteIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' Only the object passed in is touched; the orders themselves are not read here.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New OrdersAssociatedCannotDeleteIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
