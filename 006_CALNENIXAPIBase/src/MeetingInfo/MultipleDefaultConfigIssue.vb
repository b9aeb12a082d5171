Imports CALNENIX.API.Core

Namespace MeetingInfo
''' <summary>
''' Yes/no issue keyed by caller text rather than a Guid, so equal AdditionalKey values share one
''' key.
''' </summary>
<System.Serializable()> _
Public Class MultipleDefaultConfigIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue
    ''' <summary>
    ''' Asks whether this configuration replaces the existing default one.
    ''' </summary>
    Public Sub New(ByVal ExistingConfigId As Long, ByVal ExistingConfigDescription As String, ByVal ConfigId As Long, ByVal ConfigDescription As String, ByVal AdditionalKey As String)
        MyBase.New(Nothing, AdditionalKey)
        Me.Message = String.Format("Badge configuration {0} ({1}) is already the default. Do you want to make {2} ({3}) the default instead?", ExistingConfigId, ExistingConfigDescription, ConfigId, ConfigDescription)
    End Sub

    'Return the unique key for the given config and facility combination
    Public Shared Shadows Function GetKey(ByVal AdditionalKey As String) As String
        Return String.Format(":{0}:{1}", GetType(MultipleDefaultConfigIssue).FullName, AdditionalKey)
    End Function

End Class
End Namespace
