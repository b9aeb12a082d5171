' Adds or clears a warning-severity issue on a business object whose receipt type code has invalid
' options. The fixed text can be replaced by a caller-supplied message. Assert adds the issue when
' True and removes it by the Guid-based key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class InvalidOptionsInReceiptTypeCode
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Invalid Options in Receipt Type code. Please contact system Administrator.")
            ' An empty Message, which is Assert's default, keeps the fixed text. Any other text
            ' replaces it; for example, "Option X unknown" becomes the whole message.
            If Message.Length > 0 Then
                MyBase.Message = Message
            End If
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key ignores the message, so Remove finds the issue whatever text it was given.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOptionsInReceiptTypeCode).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, Optional ByVal Message As String = "")
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOptionsInReceiptTypeCode(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
