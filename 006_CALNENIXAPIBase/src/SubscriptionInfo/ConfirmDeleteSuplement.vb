' Raises a Question-severity confirmation before the supplements of an issue are deleted from a
' given supplement onward, offering Yes to delete and No to cancel. Assert builds the message and
' adds the issue when its expression is true. Otherwise it removes the entry under GetKey, which
' joins the object's Guid with this type's full name.
Imports CALNENIX.API.Core
Namespace SubscriptionInfo
<Serializable()> _
Public Class ConfirmDeleteSuplement
    Inherits CALNENIX.API.Core.Validation.IssueBase
    ''' <summary>
    ''' ConfirmDeleteSuplement constructor
    ''' </summary>
    ''' <param name="BusinessObject">BusinessObject on which the Issue is generated</param>
    ''' <param name="sMessageText">Confirmation Message Text</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal sMessageText As String)
        MyBase.New(BusinessObject)
        Caption = "Delete Confirmation"
        Message = sMessageText
        Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Question

        Dim iResponse As New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, True, "Delete all supplements")
        Me.Responses.Add(iResponse)

        iResponse = New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, True, "Cancel delete")
        Me.Responses.Add(iResponse)

    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmDeleteSuplement).FullName)
    End Function
    ''' <summary>
    ''' IssueNumber and SupplementNumber always appear in the message, and Volume changes the
    ''' wording only when it is above zero.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal IssueNumber As Integer, ByVal SupplementNumber As Integer, ByVal Volume As Integer)
        Dim sMssg As String
        If Expression Then


            'there is a issue associated to the selected supplement
            sMssg = String.Format("All supplements for Issue {0} starting from Supplement {1} will be deleted. What do you want to do?", IssueNumber.ToString(), SupplementNumber.ToString())

            'there is a volume and an issue associated to the selected supplement
            If Volume > 0 Then
                ' With IssueNumber 3, SupplementNumber 2 and Volume 0, the message covers
                ' supplements for Issue 3 from Supplement 2; with Volume 4 it covers Volume 4
                ' Issue 3 from Supplement 2.
                sMssg = String.Format("All supplements for Volume {0} Issue {1} starting from Supplement {2} will be deleted. What do you want to do?", Volume.ToString(), IssueNumber.ToString(), SupplementNumber.ToString())
            End If

            BusinessObject.ValidationIssues.Add(New ConfirmDeleteSuplement(BusinessObject, sMssg))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If

    End Sub
End Class
End Namespace
