' Error-level validation issue saying a segment length must be greater than zero. Assert adds a
' new instance to the object's ValidationIssues when its condition is true. Otherwise it removes
' the entry whose key GetKey builds from the object's Guid and this type's full name.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
<Serializable()>
Public Class InvalidSegmentLengthGreaterThanZero
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid Segment Length. Segment length must be greater than zero.")
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Base.GeneralLedgerInfo.InvalidSegmentLengthGreaterThanZero).FullName)
    End Function

    ''' <summary>
    ''' The caller decides the condition; nothing here reads a length.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New Base.GeneralLedgerInfo.InvalidSegmentLengthGreaterThanZero(BusinessObject))
        Else
            'This should be an exact one to match.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub


End Class
End Namespace
