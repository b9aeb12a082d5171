' Asks for confirmation before a record with details is deleted. Assert adds the question to the
' object's issue list or removes it by the object's key.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    <Serializable()> _
    Partial Public Class DetailsExistIssue
        Inherits YesNoIssue

        ''' <summary>
        ''' Asks before a record that has details is deleted; Delete allows it, Cancel keeps the record.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Message = "Details exist for this record. Do you want to delete it with its details?"
            ' The base yes/no choices are replaced, so a response handler sees Delete or Cancel
            ' rather than Yes or No.
            Responses.Clear()
            Responses.Add(New IssueResponse(StandardResponseEnum.Delete, Nothing, "Delete"))
            Responses.Add(New IssueResponse(StandardResponseEnum.Cancel, Nothing, "Cancel"))
        End Sub

        ''' <summary>
        ''' The key uses the object's Guid, so Assert with False clears the question for that object
        ''' only.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DetailsExistIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New DetailsExistIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
