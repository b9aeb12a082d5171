Imports CALNENIX.API.Core

Namespace AccountingInfo

    ''' <summary>
    ''' Error-severity validation issue raised when a payment action has to wait until the payment
    ''' has been collected.
    ''' </summary>
    <Serializable()> _
    Public Class FARReceiptIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MsgText1 As String, ByVal MsgText2 As String, ByVal UntilDate As Date)
            ' The message reads "...attempting to {MsgText1} cannot be {MsgText2} until on or
            ' after {UntilDate}". Only the date part of UntilDate is used, so its time of day
            ' becomes midnight.
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("The payment you are attempting to {0} cannot be {1} until on or after {2} because the payment has not been collected.", MsgText1, MsgText2, UntilDate.Date))
        End Sub

        ''' <summary>
        ''' Gets the unique key for accessing items in the ValidationIssues collection
        ''' </summary>
        ''' <param name="BusinessObject">The business object to get the key for</param>
        ''' <returns>The unique key</returns>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Every issue of this type on one object gets the same key: the object's Guid plus
            ' this type's full name. That is why Assert can remove the issue by key without
            ' holding the instance that was added.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FARReceiptIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts or de-asserts the condition
        ''' </summary>
        ''' <param name="Expression">A boolean expression that is true if the condition exists or false if the condition does not exist</param>
        ''' <param name="BusinessObject">The business object associated with the condition</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MsgText1 As String, MsgText2 As String, ByVal UntilDate As Date)
            If Expression Then
                'Boolean condition is true, add the issue that represents the condition
                BusinessObject.ValidationIssues.Add(New FARReceiptIssue(BusinessObject, MsgText1, MsgText2, UntilDate))
            Else
                'Boolean condition is false, remove the issue that represents the condition
                BusinessObject.ValidationIssues.Remove(FARReceiptIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
