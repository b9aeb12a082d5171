Imports CALNENIX.API.Core

Namespace MeetingInfo
''' <summary>
''' Yes/no issue keyed by caller text rather than a Guid, so equal AdditionalKey values share one
''' key.
''' </summary>
<System.Serializable()> _
Public Class MultipleDefaultConfigIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    'Return the unique key for the given config and facility combination
    Public Shared Shadows Function GetKey(ByVal AdditionalKey As String) As String
        Return String.Format(":{0}:{1}", GetType(MultipleDefaultConfigIssue).FullName, AdditionalKey)
    End Function

End Class
End Namespace
