' Adds or clears an error-severity issue on a collection when the receipt number given for a
' refund is invalid. The issue holds no business object, so its key is shared across collections.
' Assert adds it to the collection's ValidationIssues when True and removes it by that key when
' False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class ReceiptNumberSpecifiedForRefundIsInvalid
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            ' The collection argument is not kept. Passing Nothing as the object is what makes the
            ' key independent of any Guid.
            MyBase.New(Nothing, "", IssueSeverityEnum.Error, Nothing, False, "Receipt Number specified for refund is invalid")
        End Sub

        ''' <summary>
        ''' The key has no Guid, so it reads ":&lt;full type name&gt;:&lt;message&gt;" whichever
        ''' collection is passed, as IssueBase keys an issue with no object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            Return New ReceiptNumberSpecifiedForRefundIsInvalid(BusinessObjectCollection).Key
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New ReceiptNumberSpecifiedForRefundIsInvalid(BusinessObjectCollection))
            Else
                ' Relies on the shared object-less key, so this removes the issue from the
                ' collection passed here.
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))
            End If
        End Sub

#End Region

    End Class

End Namespace
