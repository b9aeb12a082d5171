' Reports an info issue that a receipt type code has invalid options. Assert adds it with the
' caller's message, or with the built-in text when that message is empty. When Expression is
' false, it removes the entry under the key; BusinessObject must not be Nothing, as neither method
' guards it.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo


    <Serializable>
    Public Class InvalidOptionsInReceiptTypeCode : Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Info, Nothing, False, "Invalid Options in Receipt Type code. Please contact system Administrator.")
            ' Message must not be Nothing, since its Length is read; the default "" keeps the text
            ' passed to the base.
            If Message.Length > 0 Then Me.Message = Message
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' Guid g gives "g:<full type name>:" with an empty last part.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOptionsInReceiptTypeCode).FullName)
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Optional Message As String = "")
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOptionsInReceiptTypeCode(BusinessObject, Message))
            Else
                Dim Key As String = GetKey(BusinessObject)
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End Sub

    End Class

End Namespace
