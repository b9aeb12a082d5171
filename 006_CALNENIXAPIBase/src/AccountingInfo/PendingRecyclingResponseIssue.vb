Imports CALNENIX.API.Core

Namespace AccountingInfo

    ''' <summary>
    ''' Error-severity validation issue raised while a recycled payment is still waiting for a
    ''' response from the payment processor.
    ''' </summary>
    <Serializable()> _
    Public Class PendingRecyclingResponseIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MsgText1 As String, MsgText2 As String)
            ' MsgText1 names the item and MsgText2 the blocked action, as in "This {item} cannot
            ' be {action} until a response has been received".
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("This {0} cannot be {1} until a response has been received from Vantiv.", MsgText1, MsgText2))
        End Sub

        ''' <summary>
        ''' Gets the unique key for accessing items in the ValidationIssues collection
        ''' </summary>
        ''' <param name="BusinessObject">The business object to get the key for</param>
        ''' <returns>The unique key</returns>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Same key shape as the other issues: the object's Guid plus this type's full name.
            ' Assert with False removes the issue by this key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PendingRecyclingResponseIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts or de-asserts the condition
        ''' </summary>
        ''' <param name="Expression">A boolean expression that is true if the condition exists or false if the condition does not exist</param>
        ''' <param name="BusinessObject">The business object associated with the condition</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MsgText1 As String, MsgText2 As String)
            If Expression Then
                'Boolean condition is true, add the issue that represents the condition
                BusinessObject.ValidationIssues.Add(New PendingRecyclingResponseIssue(BusinessObject, MsgText1, MsgText2))
            Else
                'Boolean condition is false, remove the issue that represents the condition
                BusinessObject.ValidationIssues.Remove(PendingRecyclingResponseIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
