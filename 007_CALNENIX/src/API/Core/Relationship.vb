' Holds the property pairs that link a source schema to a target schema and turns them into SQL
' join conditions. Add points each pair back at this relationship. Resolve fills each pair's
' SourceProperty and TargetProperty later. EnsureSchema runs Resolve until it succeeds, and Item
' and the TargetSchema getter both trigger it. Resolve needs the source schema set first, plus
' either a target schema or a target collection interface to fetch one from. The two join builders
' read the resolved properties without resolving them, so resolution must already have happened.
Imports System.Text
Imports CALNENIX.Enumerations

Namespace API.Core
<Serializable()> _
Public Class Relationship
    Inherits CollectionBase
    Implements IRelationship

    ''' <summary>
    ''' A MaxOccurs of 1 is one of the two conditions RelationshipType checks before overriding the
    ''' stored type; MinOccurs is only stored and returned here.
    ''' </summary>
    Private _MinOccurs, _MaxOccurs As Integer
    Private _AutoInsert As Boolean
    Private _AutoDelete As Boolean
    Private _AutoUpdate As Boolean
    Private _SourceSchema As CALNENIX.API.Core.Schema
    Private _TargetSchema As CALNENIX.API.Core.Schema
    ''' <summary>
    ''' When no target schema has been set, Resolve uses this type to fetch a collection and takes
    ''' the target schema from it.
    ''' </summary>
    Private _TargetCollectionInterface As Type
    Private _TargetTable As String
    ''' <summary>
    ''' Gate for Resolve: once True, EnsureSchema does no further work until the flag is set back to
    ''' False through SchemaResolved.
    ''' </summary>
    Private _SchemaResolved As Boolean
    ''' <summary>
    ''' The stored type starts as Join; the RelationshipType getter may report OneToOne instead,
    ''' while DeclaredOwned reads this field directly.
    ''' </summary>
    Private _RelationshipType As RelationshipTypeEnum = RelationshipTypeEnum.Join
    Private _PropertyInfo As ListPropertyInfo

#Region "Public Methods"

    ''' <summary>
    ''' The DirectCast requires each item to be a RelationshipPair; any other IRelationshipPair
    ''' implementation raises an InvalidCastException before anything is added.
    ''' </summary>
    Public Function Add(ByVal Item As IRelationshipPair) As Integer Implements IRelationship.Add
        DirectCast(Item, API.Core.RelationshipPair).Relationship = Me
        Return MyBase.List.Add(Item)
    End Function

#End Region

#Region "Public Properties"
    Public Property AutoDelete() As Boolean Implements IRelationship.AutoDelete
        Get
            Return _AutoDelete
        End Get
        Set(ByVal Value As Boolean)
            _AutoDelete = Value
        End Set
    End Property

    Public Property AutoInsert() As Boolean Implements IRelationship.AutoInsert
        Get
            Return _AutoInsert
        End Get
        Set(ByVal Value As Boolean)
            _AutoInsert = Value
        End Set
    End Property

    Public Property AutoUpdate() As Boolean Implements IRelationship.AutoUpdate
        Get
            Return _AutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            _AutoUpdate = Value
        End Set
    End Property

#End Region

#Region "Friend Properties"

    ''' <summary>
    ''' Reference back to the List Property that refers to this.
    ''' In the source schema.
    ''' </summary>
    Friend Property PropertyInfo() As ListPropertyInfo Implements IRelationship.PropertyInfo
        Get
            Return _PropertyInfo
        End Get
        Set(ByVal Value As ListPropertyInfo)
            _PropertyInfo = Value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Builds one condition per pair flagged IsJoinKey, of the form
    ''' parentAlias.column=childAlias.column, and skips the other pairs. For aliases "p" and "c" and
    ''' one key pair on CustomerId it returns "p.CustomerId=c.CustomerId". With no join-key pairs it
    ''' returns an empty string. It does not call EnsureSchema, so the pairs' properties must
    ''' already be resolved.
    ''' </summary>
    Public Function GetJoinClase(ByVal parentAlias As String, ByVal childAlias As String) As String Implements IRelationship.GetJoinClase
        Dim JoinClause As New StringBuilder
        Dim JoinCount As Integer
        Dim CoPair As IRelationshipPair
        Dim FilterPropertyNames As New ArrayList

        For i As Integer = 0 To List.Count - 1
            CoPair = CType(Me.List(i), IRelationshipPair)
            If CoPair.IsJoinKey Then
                ' JoinCount, not the loop index, decides the separator, because pairs that are not
                ' join keys are skipped and must not add " AND ".
                If JoinCount > 0 Then JoinClause.Append(" AND ")

                ' A side with no column name becomes a literal built from its DefaultValue, quoted
                ' by UnicodeQuotedValue or QuotedValue as the Unicode flag says. A string property
                ' with no default reports DBNull, so the literal is the bare word null.
                If CoPair.SourceProperty.ColumnName Is Nothing Then
                    'This is an anaomaly - treat the filter value as a constant
                    Dim vpi As IValuePropertyInfo = CoPair.SourceProperty
                    If vpi.Unicode Then
                        JoinClause.Append(String.Format("{0}", vpi.UnicodeQuotedValue(vpi.DefaultValue)))
                    Else
                        JoinClause.Append(String.Format("{0}", vpi.QuotedValue(vpi.DefaultValue)))
                    End If
                Else
                    JoinClause.Append(parentAlias)
                    JoinClause.Append(".")
                    JoinClause.Append(CoPair.SourceProperty.ColumnName)
                End If

                JoinClause.Append("=")

                ' Same constant fallback as the source side, applied to the target property.
                If CoPair.TargetProperty.ColumnName Is Nothing Then
                    'This is an anaomaly - treat the filter value as a constant
                    Dim vpi As IValuePropertyInfo = CoPair.TargetProperty
                    If vpi.Unicode Then
                        JoinClause.Append(String.Format("{0}", vpi.UnicodeQuotedValue(vpi.DefaultValue)))
                    Else
                        JoinClause.Append(String.Format("{0}", vpi.QuotedValue(vpi.DefaultValue)))
                    End If
                Else

                    JoinClause.Append(childAlias)
                    JoinClause.Append(".")
                    JoinClause.Append(CoPair.TargetProperty.ColumnName)
                End If

                JoinCount += 1
            End If
        Next
        Return JoinClause.ToString
    End Function

    ''' <summary>
    ''' Same construction as GetJoinClase, but each column is qualified by the source or target
    ''' schema's TableName instead of a caller-supplied alias. Both schemas and the pairs'
    ''' properties must be set before calling.
    ''' </summary>
    Public Function GetJoinClause() As String Implements IRelationship.GetJoinClause
        Dim JoinClause As New StringBuilder
        Dim JoinCount As Integer
        Dim CoPair As IRelationshipPair
        Dim FilterPropertyNames As New ArrayList

        For i As Integer = 0 To List.Count - 1
            CoPair = CType(Me.List(i), IRelationshipPair)
            If CoPair.IsJoinKey Then
                If JoinCount > 0 Then JoinClause.Append(" AND ")

                If CoPair.SourceProperty.ColumnName Is Nothing Then
                    'This is an anaomaly - treat the filter value as a constant
                    Dim vpi As IValuePropertyInfo = CoPair.SourceProperty
                    If vpi.Unicode Then
                        JoinClause.Append(String.Format("{0}", vpi.UnicodeQuotedValue(vpi.DefaultValue)))
                    Else
                        JoinClause.Append(String.Format("{0}", vpi.QuotedValue(vpi.DefaultValue)))
                    End If
                Else
                    JoinClause.Append(CType(Me._SourceSchema, API.Core.Schema).TableName)
                    JoinClause.Append(".")
                    JoinClause.Append(CoPair.SourceProperty.ColumnName)
                End If

                JoinClause.Append("=")

                If CoPair.TargetProperty.ColumnName Is Nothing Then
                    'This is an anaomaly - treat the filter value as a constant
                    Dim vpi As IValuePropertyInfo = CoPair.TargetProperty
                    If vpi.Unicode Then
                        JoinClause.Append(String.Format("{0}", vpi.UnicodeQuotedValue(vpi.DefaultValue)))
                    Else
                        JoinClause.Append(String.Format("{0}", vpi.QuotedValue(vpi.DefaultValue)))
                    End If
                Else

                    JoinClause.Append(CType(Me._TargetSchema, API.Core.Schema).TableName)
                    JoinClause.Append(".")
                    JoinClause.Append(CoPair.TargetProperty.ColumnName)
                End If

                JoinCount += 1
            End If
        Next
        Return JoinClause.ToString

    End Function

    ''' <summary>
    ''' A False result from Resolve leaves the flag clear, so a later call retries, for example
    ''' after SourceSchema or TargetCollectionInterface has been set.
    ''' </summary>
    Public Sub EnsureSchema()
        If Not _SchemaResolved Then _SchemaResolved = Resolve()
    End Sub

    Public ReadOnly Property Item(ByVal Index As Integer) As IRelationshipPair
        Get
            ' Resolving first means a returned pair has its properties filled whenever resolution
            ' can succeed. An index outside the list returns Nothing rather than raising.
            Me.EnsureSchema()
            If Index >= 0 AndAlso Index < MyBase.List.Count Then
                Return CType(MyBase.List(Index), IRelationshipPair)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property MaxOccurs() As Integer Implements IRelationship.MaxOccurs
        Get
            Return _MaxOccurs
        End Get
        Set(ByVal Value As Integer)
            _MaxOccurs = Value
        End Set
    End Property

    Public Property MinOccurs() As Integer Implements IRelationship.MinOccurs
        Get
            Return _MinOccurs
        End Get
        Set(ByVal Value As Integer)
            _MinOccurs = Value
        End Set
    End Property

    Public Sub Remove(ByVal Item As IRelationshipPair) Implements IRelationship.Remove
        ' The Contains check makes removing a pair that is not in the list do nothing.
        If MyBase.List.Contains(Item) Then
            MyBase.List.Remove(Item)
        End If
    End Sub

    Public Property SourceSchema() As ISchema Implements IRelationship.SourceSchema
        Get
            Return _SourceSchema
        End Get
        Set(ByVal Value As ISchema)
            ' An ISchema that is not a Schema raises an InvalidCastException here; unlike
            ' TargetSchema, this getter never triggers resolution.
            _SourceSchema = DirectCast(Value, API.Core.Schema)
        End Set
    End Property

    Public Property TargetSchema() As ISchema Implements IRelationship.TargetSchema
        Get
            ' When no target was set, reading it may load one through TargetCollectionInterface as
            ' a side effect of EnsureSchema.
            Me.EnsureSchema()
            Return _TargetSchema
        End Get
        Set(ByVal Value As ISchema)
            _TargetSchema = DirectCast(Value, API.Core.Schema)
        End Set
    End Property

    Public Property TargetCollectionInterface() As Type Implements IRelationship.TargetCollectionInterface
        Get
            Return _TargetCollectionInterface
        End Get
        Set(ByVal Value As Type)
            _TargetCollectionInterface = Value
        End Set
    End Property


    Public Property SchemaResolved() As Boolean Implements IRelationship.SchemaResolved
        Get
            Return _SchemaResolved
        End Get
        Set(ByVal Value As Boolean)
            ' Setting False makes the next EnsureSchema re-run Resolve and look up every pair's
            ' properties again; setting True skips resolution entirely.
            _SchemaResolved = Value
        End Set
    End Property

    Public Property RelationshipType() As RelationshipTypeEnum Implements IRelationship.RelationshipType
        Get
            ' A single object joined without the whole key of the source is one it points at (its
            ' parent, a lookup), not its own, whatever the alias.
            If _MaxOccurs = 1 AndAlso Not CarriesSourceKey() Then Return RelationshipTypeEnum.OneToOne
            Return _RelationshipType
        End Get
        Set(ByVal Value As RelationshipTypeEnum)
            _RelationshipType = Value
        End Set
    End Property

    ''' <summary>
    ''' Whether the schema declares the related objects its own (a OneToMany name), even a single
    ''' object that RelationshipType reads as one the object points at.
    ''' </summary>
    Friend ReadOnly Property DeclaredOwned() As Boolean
        Get
            ' Example: a stored OneToMany with MaxOccurs 1 and pairs missing part of the source
            ' key gives RelationshipType OneToOne while this returns True.
            Return _RelationshipType = RelationshipTypeEnum.OneToMany
        End Get
    End Property

#End Region

#Region "Private(Friend) Methods"

    ''' <summary>
    ''' Whether the pairs carry every key property of the source schema, as its own rows do.
    ''' </summary>
    Private Function CarriesSourceKey() As Boolean
        ' With no source schema the answer is True, so RelationshipType keeps its stored value.
        ' Each key property must match some pair's SourcePropertyName. For a key of OrderId and
        ' LineNo with pairs naming only OrderId, the result is False. Matching is by name, so it
        ' works before resolution.
        If _SourceSchema Is Nothing Then Return True
        For Each Key As IPropertyInfo In _SourceSchema.PrimaryKey
            If Not List.Cast(Of IRelationshipPair)().Any(Function(Pair) Pair.SourcePropertyName = Key.Name) Then Return False
        Next
        Return True
    End Function


    ''' <summary>
    ''' Resolves the target Schema.
    ''' </summary>
    Private Function Resolve() As Boolean
        If _SchemaResolved Then Return True
        ' The source schema is checked first; only with it present is the target taken as set or
        ' fetched, and only with both are the pairs mapped.
        If _SourceSchema Is Nothing Then Return False

        Dim Pair As IRelationshipPair
        Dim TargetCollection As IBusinessObjectCollection

        If _TargetSchema Is Nothing Then

            If _TargetCollectionInterface Is Nothing Then Return False

            ' The collection is requested only to read its Schema; a missing interface or
            ' collection makes Resolve fail before any pair is touched.
            TargetCollection = [Global].GetCollection("STARTUP", "STARTUP", _TargetCollectionInterface)
            If TargetCollection Is Nothing Then Return False

            _TargetSchema = DirectCast(TargetCollection.Schema, API.Core.Schema)

        End If

        If _TargetSchema Is Nothing Then Return False

        ' Names are looked up on every resolution, overwriting any SourceProperty or
        ' TargetProperty already assigned to a pair.
        For Each Pair In Me.List
            Pair.SourceProperty = _SourceSchema.PropertyInfo(Pair.SourcePropertyName)
            Pair.TargetProperty = _TargetSchema.PropertyInfo(Pair.TargetPropertyName)
        Next

        _SchemaResolved = True
        Return True

    End Function

#End Region

End Class
End Namespace
