Namespace DataAccess

    ''' <summary>
    ''' Base for SQL requests. Subclasses supply the SQL text.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class BaseRequest

        Implements CALNENIX.Interfaces.IRequest

        Friend _Name As String

        Public MustOverride ReadOnly Property SQL() As String Implements CALNENIX.Interfaces.IRequest.SQL

        ''' <summary>
        ''' DiscardMetadata is True when DataSetMetadataContainer already holds metadata for this
        ''' table, so the request does not return it again. A Nothing table name always gives False.
        ''' </summary>
        Public Sub New(ByVal metadataTableName As String)
            _MetadataTableName = metadataTableName
            If (metadataTableName Is Nothing) Then
                _DiscardMetadata = False
            Else
                _DiscardMetadata = Not (API.Core.DataSetMetadataContainer.GetMetadata(metadataTableName) Is Nothing)
            End If
        End Sub

        Public Property Name() As String Implements CALNENIX.Interfaces.IRequest.Name
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        ''' <summary>
        ''' The name of the table that contains the metadata for the query,
        ''' </summary>
        Public ReadOnly Property MetadataTableName() As String _
            Implements CALNENIX.Interfaces.IRequest.MetadataTableName

        ''' <summary>
        ''' Indicates that Metadata will not be returned from the request. This is the
        ''' standard behaviour for One Time Requests.
        ''' </summary>
        Public ReadOnly Property DiscardMetadata() As Boolean _
            Implements CALNENIX.Interfaces.IRequest.DiscardMetadata

        Public Property IsUdfRequest As Boolean

    End Class

End Namespace
