Imports CALNENIX.API.Core
Namespace SubscriptionInfo


    ''' <summary>
    ''' Error issue whose message text is supplied by the caller.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidAgencyCodeIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' The key joins the object's Guid and this type's full name, so it identifies this issue
        ''' on one object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAgencyCodeIssue).FullName)
        End Function

        ''' <summary>
        ''' Add an issue to the businessobject's IssueCollection if criteria is met.
        ''' </summary>
        ''' <param name="Expression">Boolean expresion which resolves to true if the criteria is met.</param>
        ''' <param name="UserMessageText">Message to be displayed to the user for the current language</param>
       
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal Message As String)
            If Expression Then ' Add the Issue

                BusinessObject.ValidationIssues.Add(New InvalidAgencyCodeIssue(BusinessObject, Message))

            Else ' Remove any issue if it is already added.
                Dim sKey As String = GetKey(BusinessObject)
                ' Contains is checked first, so clearing an issue that was never added does
                ' nothing.
                If BusinessObject.ValidationIssues.Contains(sKey) Then
                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            End If
        End Sub

     
    End Class
End Namespace
