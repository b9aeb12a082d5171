' Reports an error when a receipt cannot be saved because it has no order lines or none of them
' can take payment. The caller decides this; Assert only adds the issue on True and removes it by
' the GetKey key on False.
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()> _
Public Class CannotCreateReceiptForTheOrderIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Cannot save receipt as there are no order lines associated with it or order lines cannot accept payment.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotCreateReceiptForTheOrderIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' Both causes share one message and one key, so the issue cannot say which cause applied.
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotCreateReceiptForTheOrderIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
