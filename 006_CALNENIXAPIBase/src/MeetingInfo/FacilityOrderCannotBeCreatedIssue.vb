' Error-severity issue reporting that a facility order cannot be created. The caller supplies the
' message, and the caption about missing required data is fixed. Assert adds a new issue carrying
' the given message when its expression is true, and removes the entry under GetKey's key when it
' is false.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable()> _
Public Class FacilityOrderCannotBeCreatedIssue
    Inherits IssueBase

#Region " Business Rules "

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage, New String() {})
        Caption = "Required data missing issue"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FacilityOrderCannotBeCreatedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ErrorMessage As String)
        If Expression Then
            ' ErrorMessage is used only on this branch; removal needs just the key.
            BusinessObject.ValidationIssues.Add(New FacilityOrderCannotBeCreatedIssue(BusinessObject, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

#End Region

End Class
End Namespace
