Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    ''' <summary>
    ''' Error on a collection when the requested order line cannot be found. No object is passed.
    ''' </summary>
    <Serializable()> _
    Public Class OrderLineNotFoundForRefundIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            MyBase.New(Nothing, "", IssueSeverityEnum.Error, Nothing, False, "Order line not found for refund requested")
        End Sub

        ''' <summary>
        ''' The key has the form ":&lt;full type name&gt;:&lt;message&gt;" with no Guid, as IssueBase
        ''' keys an issue with no object, so one key covers the whole collection.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            Return New OrderLineNotFoundForRefundIssue(BusinessObjectCollection).Key
        End Function

        ''' <summary>
        ''' True adds the error and False removes it by the fixed key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New OrderLineNotFoundForRefundIssue(BusinessObjectCollection))
            Else
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))
            End If
        End Sub

#End Region

    End Class

End Namespace
