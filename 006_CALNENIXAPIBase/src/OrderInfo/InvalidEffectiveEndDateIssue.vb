' Defines a warning that the effective end date must be later than the current date. Its shared
' Assert adds the issue to a business object or removes it, following a condition that the caller
' evaluates.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <Serializable()> _
    Public Class InvalidEffectiveEndDateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Effective End Date Issue"
            Message = "Effective End Date has to have a value greater than Current Date"
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEffectiveEndDateIssue).FullName)
        End Function

        ''' <summary>
        ''' When Expression is True a new issue is added; when it is False the issue stored under
        ''' the "&lt;guid&gt;:&lt;type name&gt;:" key is removed. Shadows hides any inherited Assert
        ''' of the same name.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidEffectiveEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


    End Class
End Namespace
