Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    ''' <summary>
    ''' Error on a collection. It is attached to the collection, so the base receives no object.
    ''' </summary>
    <Serializable()> _
    Public Class AmountToRefundIsNotSpecified
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            MyBase.New(Nothing, "", IssueSeverityEnum.Error, Nothing, False, "Amount to be refunded is not specified for receipt/order line")
        End Sub

        ''' <summary>
        ''' The key holds no Guid, only ":&lt;full type name&gt;:" and the message, which IssueBase
        ''' adds for an issue with no object. It is the same for every collection.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            Return New AmountToRefundIsNotSpecified(BusinessObjectCollection).Key
        End Function

        ''' <summary>
        ''' True adds to the collection's issues and False removes by the fixed key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New AmountToRefundIsNotSpecified(BusinessObjectCollection))
            Else
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))
            End If
        End Sub

#End Region

    End Class

End Namespace
