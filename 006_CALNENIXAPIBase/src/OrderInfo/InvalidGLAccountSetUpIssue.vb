Imports CALNENIX.Exceptions
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Namespace OrderInfo
    ''' <summary>
    ''' Issue raised when the GL account is not available
    ''' </summary>
    <Serializable()> _
    Public Class InvalidGLAccountSetUpIssue
        Inherits IssueBase
        ''' <summary>
        ''' Constructor parameters
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            ' A plain warning with fixed text and no responses, so nothing waits on an answer.
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid GL Account SetUp"
            Message = "GL account not available."

        End Sub
        ''' <summary>
        ''' Get Key
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the record Guid plus the full type name. This is the same format the
            ' other issue types use for lookup and removal.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGLAccountSetUpIssue).FullName)
        End Function

    End Class

End Namespace
