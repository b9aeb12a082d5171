Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Pending Recycling Atteration Issue.
    ''' </summary>
    <Serializable()> Public Class PendingRecyclingResponseIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a pending recycling response issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal MsgText1 As String, ByVal MsgText2 As String)
            ' The message is built from two caller words. For example, "order" and "deleted" gives
            ' "This order cannot be deleted until a response...".
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("This {0} cannot be {1} until a response has been received from Vantiv.", MsgText1, MsgText2))
        End Sub

        ''' <summary>
        ''' Key is "{Guid}:{type full name}:". The message texts are not part of it.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PendingRecyclingResponseIssue).FullName)
        End Function

        ''' <summary>
        ''' Asserts if issue present(bad) or not present(good).
        ''' </summary>
        ''' <param name="Expression">The truth expression.</param>
        ''' <param name="BusinessObject">The BO.  Generally use Me for this parameter.</param>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal MsgText1 As String, ByVal MsgText2 As String)
            ' MsgText1 and MsgText2 are used only when raising. False removes by key alone.
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New PendingRecyclingResponseIssue(BusinessObject, MsgText1, MsgText2))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
