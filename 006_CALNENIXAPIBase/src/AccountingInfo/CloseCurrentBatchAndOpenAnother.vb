' Raises or clears a yes/no question issue on a business object. It is built on YesNoIssue rather
' than IssueBase. Assert adds it when the caller's condition is True and removes it by the
' object's Guid key otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class CloseCurrentBatchAndOpenAnother
        Inherits CALNENIX.API.Core.Validation.YesNoIssue

#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The base receives no literal text and no severity here, only the subsystem code
            ' "FAR" and entry 88.
            MyBase.New(BusinessObject, "", Nothing, "FAR", 88)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CloseCurrentBatchAndOpenAnother).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CloseCurrentBatchAndOpenAnother(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
End Namespace
