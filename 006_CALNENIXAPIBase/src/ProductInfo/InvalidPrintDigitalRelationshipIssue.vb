' Reports an invalid print-digital relationship as an Error on a business object, with
' caller-supplied text and a fixed caption. Assert adds the issue when its expression is True;
' when False it builds the Guid-and-type key and removes the entry only if the collection holds
' it.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo
Imports Microsoft.VisualBasic.CompilerServices

Namespace ProductInfo
	<Serializable()>
	Public Class InvalidPrintDigitalRelationshipIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            ' The one-argument base constructor is used and each property is then set, so the
            ' message is exactly what the caller passes.
            MyBase.New(BusinessObject)
            MyBase.Severity = IssueSeverityEnum.Error

            MyBase.ResponseRequired = False
            MyBase.Caption = "Invalid Print Digitial relationship Issue"
            MyBase.Message = strMessage

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPrintDigitalRelationshipIssue).FullName)
        End Function


        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal Message As String)

            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New InvalidPrintDigitalRelationshipIssue(BusinessObject, Message))
            Else
                'If this key exists from the bind, we want to remove it
                Dim strKey As String
                ' The key carries no message, so the entry is cleared whatever text it was raised
                ' with.
                strKey = InvalidPrintDigitalRelationshipIssue.GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(strKey) Then
                    BusinessObject.ValidationIssues.Remove(strKey)
                End If
            End If

        End Sub
    End Class
End Namespace
