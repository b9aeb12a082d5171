' Error-severity issue stating that a badge field, line number and position combination already
' exists for the badge configuration. Assert keeps the issue in step with its expression. When the
' expression is true it adds an issue unless one is already stored under GetKey's key. When it is
' false it removes that key's entry.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace MeetingInfo
<Serializable()> _
Public Class BadgeFieldLineNoPositionAlreadyExistsIssue
    Inherits IssueBase

#Region " Business Rules "

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject">The business object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The badge field, line no and position definition already exists for the badge configuration.", New String() {})
    End Sub

    ''' <summary>
    ''' The key has the form "&lt;Guid&gt;:&lt;full type name&gt;:" with an empty last part.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BadgeFieldLineNoPositionAlreadyExistsIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            ' Checking the key first means that repeated true assertions skip Add once an issue is
            ' stored for this object.
            If Not BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
                BusinessObject.ValidationIssues.Add(New BadgeFieldLineNoPositionAlreadyExistsIssue(BusinessObject))
            End If
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

#End Region

End Class
End Namespace
