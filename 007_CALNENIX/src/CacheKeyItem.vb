''' <summary>
''' Records a cache entry's where clause, whether it is a root entry, and when it was last accessed.
''' After construction, only the where clause and access time can change.
''' </summary>
<Serializable()>
Public Class CacheKeyItem
    Private _WhereClause As String
    Private _LastAccessed As Date
    Private _IsRoot As Boolean

    Sub New(dataProperty As String, isRoot As Boolean)
        _WhereClause = dataProperty
        _IsRoot = isRoot
    End Sub

    ''' <summary>
    ''' IsRoot stays False here, and LastAccessed keeps the default Date value until a caller sets
    ''' it.
    ''' </summary>
    Sub New(dataProperty As String)
        _WhereClause = dataProperty
    End Sub

    Public ReadOnly Property IsRoot As Boolean
        Get
            Return _IsRoot
        End Get
    End Property
    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            _WhereClause = value
        End Set
    End Property

    Public Property LastAccessed As Date
        Get
            Return _LastAccessed
        End Get
        Set(value As Date)
            _LastAccessed = value
        End Set
    End Property

End Class
