' Defines a yes/no confirmation issue for deleting a batch, raised and cleared through a shared
' Assert on the business object's ValidationIssues collection. It carries no literal message text.
' The constructor passes the caller's MessageTag array and a fixed identifier pair to the yes/no
' base.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class BatchDeleteConfirmationIssue
    Inherits Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MessageTag As String())
        MyBase.New(BusinessObject, "", Nothing, "FAR", 116, MessageTag)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchDeleteConfirmationIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MessageTag As String())
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BatchDeleteConfirmationIssue(BusinessObject, MessageTag))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
