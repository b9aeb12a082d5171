Imports CALNENIX.API.Core.Validation

Namespace API.Core.ValidationIssues
    ' Sets metadata for each possible response option to a validation issue
    <Serializable()> _
    <AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)> _
    Public Class ValidationIssueOptionAttribute
        Inherits Attribute

        Public Value As StandardResponseEnum        ' The code for the response option
        Public Description As String                ' The text for the response option

        ''' <summary>
        ''' AllowMultiple lets a class declare one of these for each response it offers.
        ''' </summary>
        Public Sub New(ByVal Value As StandardResponseEnum, ByVal Description As String)
            Me.Value = Value
            Me.Description = Description
        End Sub

    End Class

End Namespace
