Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of purchasing group details exists Issue.
    ''' </summary>
    <Serializable()> Public Class PurchasingGroupDetailsExistsIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a purchasing group details exists issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)

            ' Error that blocks deleting a purchasing group that still has customers. The empty
            ' second argument means no property name is given.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Purchasing group has customers and therefore can not be deleted.")

        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:" with a trailing colon.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PurchasingGroupDetailsExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            ' True adds and False removes by key. BusinessObject must not be Nothing.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New PurchasingGroupDetailsExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
