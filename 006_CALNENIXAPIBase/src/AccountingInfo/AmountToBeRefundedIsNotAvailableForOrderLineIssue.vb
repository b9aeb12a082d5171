' Tracks an error-severity issue saying no refund amount is available for a line. The issue can
' sit on a single business object or on a whole collection, and each Assert overload adds or
' removes it in the matching ValidationIssues list. The object overload also takes the issue
' straight back out after adding it if the stored entry reports Responded. It removes the issue
' only when the key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo

    <Serializable()>
    Public Class AmountToBeRefundedIsNotAvailableForOrderLineIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Refund amount not available for this line.")
        End Sub

        ''' <summary>
        ''' The collection argument is not kept. The issue is built with no business object, so
        ''' every instance from this constructor shares one key.
        ''' </summary>
        Public Sub New(ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Nothing, "", IssueSeverityEnum.Error, Nothing, False, "Refund amount not available for this line.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmountToBeRefundedIsNotAvailableForOrderLineIssue).FullName)
        End Function

        ''' <summary>
        ''' Has the form ":&lt;full type name&gt;:&lt;message&gt;", as IssueBase keys an issue with
        ''' no object, the same for every collection.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            ' A throwaway instance is created only so the key that IssueBase assigns to an
            ' object-less issue can be read.
            Return New AmountToBeRefundedIsNotAvailableForOrderLineIssue(BusinessObjectCollection).Key
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AmountToBeRefundedIsNotAvailableForOrderLineIssue(BusinessObject))
                ' Looks the entry up again by key right after Add. If it reports Responded, it is
                ' removed, so an issue that has already been answered does not stay listed.
                If BusinessObject.ValidationIssues.Item(GetKey(BusinessObject)).Responded Then
                    'remove it
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            Else
                ' Remove runs only when Contains finds the key, unlike the collection overload
                ' below.
                If BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New AmountToBeRefundedIsNotAvailableForOrderLineIssue(BusinessObjectCollection))
            Else
                ' Uses the shared object-less key, so this clears the issue from whichever
                ' collection is passed.
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))

            End If
        End Sub

#End Region

    End Class

End Namespace
