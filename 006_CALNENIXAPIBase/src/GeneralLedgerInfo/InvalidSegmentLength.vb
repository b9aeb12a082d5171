' Error-level validation issue stating the length a segment must have. Assert carries that length
' into the message when its condition is true, and removes the keyed entry otherwise.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
<Serializable()>
Partial Public Class InvalidSegmentLength
    Inherits CALNENIX.API.Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ActualSegmentLength As Integer)
        ' ActualSegmentLength fills the message: a value of 4 gives a message that the segment
        ' must be 4 characters long.
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Invalid segment length: the segment must be {0} characters long.", ActualSegmentLength))
    End Sub


    ''' <summary>
    ''' The key holds no length, so removal matches whatever length was reported.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Base.GeneralLedgerInfo.InvalidSegmentLength).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal ActualSegmentLength As Integer, ByRef BusinessObject As IBusinessObject)

        If Expression Then
            BusinessObject.ValidationIssues.Add(New Base.GeneralLedgerInfo.InvalidSegmentLength(BusinessObject, ActualSegmentLength))
        Else
            'This should be an exact one to match.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
