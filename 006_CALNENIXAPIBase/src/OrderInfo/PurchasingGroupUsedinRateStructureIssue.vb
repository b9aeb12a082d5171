Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of purchasing group used in rate structure Issue.
    ''' </summary>
    <Serializable()> Public Class PurchasingGroupUsedinRateStructureIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a purchasing group used in rate structure issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal strRateStructures As String)

            ' strRateStructures is inserted as given, so the caller formats the list. For example,
            ' "A, B" gives "...following rate structures:  A, B. The purchasing group...".
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("This purchasing group is linked to the following rate structures:  {0}. The purchasing group will need to be removed from the rate structures before it can be deleted.", strRateStructures))

        End Sub

        ''' <summary>
        ''' The rate structures are not part of the key, so each object holds one such issue
        ''' whatever structures are listed.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PurchasingGroupUsedinRateStructureIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal strRateStructures As String)
            ' strRateStructures is used only when raising. False removes by key alone.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New PurchasingGroupUsedinRateStructureIssue(BusinessObject, strRateStructures))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
