' Describes a property that holds a list of related objects rather than a column. It keeps
' occurrence limits and Auto flags as plain settings and owns an IRelationship that points back to
' it. Assigning Schema also passes that schema to the relationship as its SourceSchema.
Namespace API.Core

    Public Class ListPropertyInfo
        Inherits PropertyInfo
        Implements IListPropertyInfo

#Region "Private"
        ''' <summary>
        ''' The Auto flags and occurrence counts are stored as given; nothing in this class reads or
        ''' enforces them.
        ''' </summary>
        Friend _AutoCreate As Boolean
        Friend _AutoRemove As Boolean
        Friend _AutoUpdate As Boolean
        Friend _MaxOccurs As Integer
        Friend _MinOccurs As Integer
        Friend _Relationship As IRelationship
#End Region

        Public Sub New()
        End Sub

        Public Property AutoCreate() As Boolean Implements IListPropertyInfo.AutoCreate
            Get
                Return _AutoCreate
            End Get
            Set(ByVal Value As Boolean)
                _AutoCreate = Value
            End Set
        End Property

        Public Property AutoRemove() As Boolean Implements IListPropertyInfo.AutoRemove
            Get
                Return _AutoRemove
            End Get
            Set(ByVal Value As Boolean)
                _AutoRemove = Value
            End Set
        End Property

        Public Property AutoUpdate() As Boolean Implements IListPropertyInfo.AutoUpdate
            Get
                Return _AutoUpdate
            End Get
            Set(ByVal Value As Boolean)
                _AutoUpdate = Value
            End Set
        End Property

        Public Property MaxOccurs() As Integer Implements IListPropertyInfo.MaxOccurs
            Get
                Return _MaxOccurs
            End Get
            Set(ByVal Value As Integer)
                _MaxOccurs = Value
            End Set
        End Property

        Public Property MinOccurs() As Integer Implements IListPropertyInfo.MinOccurs
            Get
                Return _MinOccurs
            End Get
            Set(ByVal Value As Integer)
                _MinOccurs = Value
            End Set
        End Property

        Public Overrides Property Schema() As ISchema
            Get
                Return MyBase.Schema
            End Get
            Set(ByVal Value As ISchema)
                ' The base is set first, then the relationship. Reading Relationship here creates
                ' one if none exists, so every schema assignment leaves a relationship carrying
                ' that SourceSchema. PropertyInfoList.Add assigns Schema, which means adding this
                ' property to a list also sets the relationship's SourceSchema.
                MyBase.Schema = Value
                Me.Relationship.SourceSchema = Value
            End Set
        End Property

        Public Property Relationship() As IRelationship Implements IListPropertyInfo.Relationship
            Get
                ' The relationship is created on first use, with its PropertyInfo pointing at this
                ' instance.
                If _Relationship Is Nothing Then
                    _Relationship = New Relationship
                    _Relationship.PropertyInfo = Me
                End If
                Return _Relationship
            End Get
            Set(ByVal Value As IRelationship)
                ' A relationship set here keeps its own PropertyInfo and does not get the current
                ' schema; only a later Schema assignment passes the schema on.
                _Relationship = Value
            End Set
        End Property

    End Class

End Namespace
