' Adds or clears an error-severity issue on a business object when a receipt transfer fails. The
' caller's error text is appended to a fixed message. Assert adds the issue when True and removes
' it by the Guid-based key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class ReceiptTransferWasNotSuccessful
        Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "
        Public Sub New(BusinessObject As IBusinessObject, ErrorMessage As String)
            ' Appends ErrorMessage directly after "Error:" with no space. For example, "timeout"
            ' gives "Receipt Transfer was not successfull - Error:timeout".
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Receipt Transfer was not successfull - Error:" + ErrorMessage)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key ignores ErrorMessage, so Remove clears the issue whatever error text it
            ' carried.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptTransferWasNotSuccessful).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As Core.IBusinessObject, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReceiptTransferWasNotSuccessful(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
#End Region
    End Class
End Namespace
