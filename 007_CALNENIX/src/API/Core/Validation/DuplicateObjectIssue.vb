Namespace API.Core.Validation
    <Serializable()> _
    Public Class DuplicateObjectIssue
        Inherits IssueBase
        Private _PropertyName As String

        Public Sub New()
            ' There is no business object and the key is a fresh GUID, so ParentGuid is empty and
            ' every instance is distinct.
            MyBase.New(Nothing, System.Guid.NewGuid.ToString("N"), IssueSeverityEnum.Error, Nothing, False, "Another object already exists with the same key.")
        End Sub

        ''' <summary>
        ''' The issue of one business object, keyed by it, so Assert can raise and clear it.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Another object already exists with the same key.")
        End Sub

        Public ReadOnly Property PropertyName() As String
            Get
                Return _PropertyName
            End Get
        End Property

    End Class
End Namespace
