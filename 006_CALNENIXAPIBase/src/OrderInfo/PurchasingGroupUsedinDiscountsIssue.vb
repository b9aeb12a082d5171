Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of purchasing group used in discounts Issue.
    ''' </summary>
    <Serializable()> Public Class PurchasingGroupUsedinDiscountsIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a purchasing group used in discounts issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal strDiscountIds As String)

            ' strDiscountIds is inserted as given, so the caller formats the list. For example,
            ' "12, 15" gives "...following discounts:  12, 15. The purchasing group...".
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("This purchasing group is linked to the following discounts:  {0}. The purchasing group will need to be removed from the discounts before it can be deleted.", strDiscountIds))

        End Sub

        ''' <summary>
        ''' The discount ids are not part of the key, so each object holds one such issue whatever
        ''' discounts are listed.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PurchasingGroupUsedinDiscountsIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal strDiscountIds As String)
            ' strDiscountIds is used only when raising. False removes by key alone.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New PurchasingGroupUsedinDiscountsIssue(BusinessObject, strDiscountIds))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
