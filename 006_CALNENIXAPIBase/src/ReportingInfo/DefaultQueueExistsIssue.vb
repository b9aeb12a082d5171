Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    ''' <summary>
    ''' Shows warning message to the user that if the user answers no to change the default queue, 
    ''' the new default queue may not be available to appear for the sponsor.
    ''' </summary>
    <Serializable()> _
    Public Class DefaultQueueExistsIssue
        Inherits YesNoIssue

        Public Sub New(ByVal BusinessObject As IBusinessObject, _
                       ByVal MessageTag() As String)
            ' No message text is given here. The base constructor receives "CUS", 54 and the tags
            ' instead, and no severity argument.
            MyBase.New(BusinessObject, _
                       "", _
                       Nothing, _
                       "CUS", _
                       54, _
                       MessageTag)
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(DefaultQueueExistsIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            Dim strArray() As String = Nothing

            If Expression Then
                strArray = {"Default Queue", "Default Queue", "Default Queue"}

                ' Unlike the other issues, Assert(True) adds only when no issue with this key
                ' exists. Repeated asserts therefore leave a single issue, and an existing one is
                ' not replaced.
                If Not BusinessObject.ValidationIssues.IndexOf(GetKey(BusinessObject)) >= 0 Then
                    BusinessObject.ValidationIssues.Add(New DefaultQueueExistsIssue(BusinessObject, strArray))

                End If

            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

            End If

        End Sub

    End Class

End Namespace
