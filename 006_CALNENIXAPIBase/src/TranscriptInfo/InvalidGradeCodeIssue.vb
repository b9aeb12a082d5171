' Defines an error-severity validation issue whose text comes from the caller. Its static Assert
' either attaches a new instance to a business object's ValidationIssues or clears it by a
' per-object, per-type key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace TranscriptInfo
<Serializable()> _
Public Class InvalidGradeCodeIssue
    Inherits IssueBase

    ''' <summary>
    ''' The key joins the object's Guid and this class's full type name and ends with a colon, so
    ''' one key covers this issue type on that object.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGradeCodeIssue).FullName)
    End Function
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidGradeCodeIssue(BusinessObject, Message))
        Else
            Dim Key As String = GetKey(BusinessObject)
            ' Removal is attempted only when the collection reports the key as present.
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub

End Class
End Namespace
