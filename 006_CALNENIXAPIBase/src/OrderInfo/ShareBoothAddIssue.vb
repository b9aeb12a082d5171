' Error raised when a shared-booth product is added before the booth product it depends on; Assert
' adds or removes it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
    <Serializable()> Public Class ShareBoothAddIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Every setting, including the message, is passed to the base constructor in a single
            ' call.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Share booth Product should add after adding the booth product.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ShareBoothAddIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                ' Each true call builds a new issue, and the object must not be Nothing.
                BusinessObject.ValidationIssues.Add(New ShareBoothAddIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
