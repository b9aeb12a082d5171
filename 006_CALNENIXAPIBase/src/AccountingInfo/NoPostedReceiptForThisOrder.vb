' Adds or clears an error-severity issue on a collection when an order has no posted receipt. The
' issue holds no business object, so its key is the same for every collection. Assert adds it to
' the collection's ValidationIssues when True and removes it by that shared key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class NoPostedReceiptForThisOrder
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            ' The collection is not stored. The issue is built with no business object, so the
            ' collection matters only as the list it is added to.
            MyBase.New(Nothing, "", IssueSeverityEnum.Error, Nothing, False, "There is no posted receipt associated with this order number.")
        End Sub

        ''' <summary>
        ''' The key has no Guid, so it reads ":&lt;full type name&gt;:&lt;message&gt;" for every
        ''' collection, as IssueBase keys an issue with no object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            Return New NoPostedReceiptForThisOrder(BusinessObjectCollection).Key
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New NoPostedReceiptForThisOrder(BusinessObjectCollection))
            Else
                ' GetKey returns the same string for any collection, so this removes the issue
                ' from the collection passed here.
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))
            End If
        End Sub

#End Region

    End Class

End Namespace
