Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports Milerel.Logging
Imports Milerel.DataServices.Common

Imports CALNENIX.API.Core.Metadata
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.Interfaces
Imports CALNENIX.CollectionExtensions
Imports CALNENIX.API.Core.Validation

Imports CALNENIX.Diagnostics

Namespace API.Core

    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, System.ComponentModel.ITypedList, IXmlSerializable, ISerializable


#Region "Constructors"

        ''' <summary>
        ''' Uses "STARTUP" as both the organization id and the unit id.
        ''' </summary>
        Public Sub New()
            Me.New("STARTUP", "STARTUP")
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New()

            Try

                Me.FillMode = CollectionFillModeEnum.ExplicitlySet

                InitializeClass()
                ' Every Collection gets its own dataset
                _Dataset = New DataSet()
                ' With constraints off, merging partial or prefetched rows cannot raise constraint
                ' violations.
                _Dataset.EnforceConstraints = False

                'Obtain Schema collection
                _Schemas = New SchemaCollection
                InitializeSchema()

                'Get top assicated Schema from collection
                _Schema = _Schemas(_ListInterface.FullName)
                ' DataTableCollection.Add throws if the table already belongs to another DataSet.
                ' The schema cache must therefore hand back a table not yet owned by one.
                _Table = [Global].App.SchemaCache.GetSchema(_Schema)

                'Tie in Table to current dataset
                _Dataset.Tables.Add(_Table)

                Me._DeletedObjectTable = New Hashtable()

                _BusinessContext = New BusinessContext(OrgId, OrgUnitId)

                ' Collections built over database views are made read-only.
                If (Me.Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View) Then
                    SetCollectionReadOnly()
                End If

                ' A value of -1 turns paging off; see UsePagination.
                Me.RowsPerPage = -1
                Me.PageNumber = -1

            Catch ex As Exception
                Throw New CalnenixException(If(_Schema IsNot Nothing, _Schema.TableName, Me.GetType().Name) & " not found", ex, CALNENIXExceptionSeverityLevel.High)

            End Try

        End Sub

        Public Sub New(Name As String, ByRef NewParentObject As IBusinessObject)
            MyBase.New()

            Try

                _Name = Name

                Me.FillMode = CollectionFillModeEnum.ExplicitlySet

                InitializeClass()
                _ParentObject = NewParentObject
                Me._DeletedObjectTable = New Hashtable()
                ' A child collection shares its parent container's dataset and schema collection.
                ' Turning constraints off below therefore also affects the shared dataset.
                _Dataset = NewParentObject.Container.Dataset
                _Schemas = NewParentObject.Container.Schemas

                _EnableIncrementalDataLoad = NewParentObject.Container.EnableIncrementalDataLoad
                _IncrementalLoadEntireCollection = NewParentObject.Container.IncrementalLoadEntireCollection
                _Dataset.EnforceConstraints = False

                ' Schemas are initialized only when the shared collection does not yet hold this
                ' list type.
                If _Schemas.Contains(_ListInterface.FullName) = False Then
                    InitializeSchema()
                End If

                _Schema = _Schemas(_ListInterface.FullName)

                If (Me.Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View) Then
                    SetCollectionReadOnly()
                End If

                'Lets ask the parent object for the relationship
                Dim oParentPropertyInfo As IListPropertyInfo
                oParentPropertyInfo = _ParentObject.Schema(_Name)
                _Relationship = oParentPropertyInfo.Relationship


                ' In a one-to-many relationship, the children of a new parent are marked filled, so no
                ' load is attempted; a single related object (MaxOccurs 1) is still looked up. This is
                ' skipped while deserializing.
                If _ParentObject.IsNewObjectFlag AndAlso _Relationship.RelationshipType = RelationshipTypeEnum.OneToMany AndAlso _Relationship.MaxOccurs <> 1 AndAlso Me.Serializing = False Then
                    Me._IsFilled = True ' dont bother loading another collection when parent is a new object... 
                End If

                ' Collections sharing a container reuse one DataTable per table name.
                If (_Dataset.Tables.Contains(_Schema.TableName)) Then
                    _Table = _Dataset.Tables(_Schema.TableName)
                Else

                    _Table = [Global].App.SchemaCache.GetSchema(_Schema)
                    'Tie in Table to current dataset
                    _Dataset.Tables.Add(_Table)
                End If


                ' Builds a new context from the parent's ids rather than sharing the parent's
                ' context object.
                _BusinessContext = New BusinessContext(_ParentObject.Container.BusinessContext.OrgId, _ParentObject.Container.BusinessContext.OrgUnitId)

                Me.RowsPerPage = -1
                Me.PageNumber = -1

            Catch ex As Exception
                Throw

            End Try

        End Sub

        ''' <summary>
        ''' Rebuilds the collection from serialized state. The keys THE_BC, THE_DS, THE_VI, THE_OCR,
        ''' THE_OCU, THE_CN and THE_WUID must match the ones written on serialization. _Serializing
        ''' stays True until rewiring ends, so FetchFromDatabase does not query during the rebuild.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New()

            Try

                Me._Serializing = True

                Me.FillMode = CollectionFillModeEnum.ExplicitlySet

                Me._BusinessContext = DirectCast(info.GetValue("THE_BC", GetType(BusinessContext)), BusinessContext)

                InitializeClass()
                _Dataset = DirectCast(info.GetValue("THE_DS", GetType(DataSet)), DataSet)

                _Dataset.EnforceConstraints = False

                'Obtain Schema collection
                _Schemas = New SchemaCollection
                InitializeSchema()

                'Get top assicated Schema from collection
                _Schema = _Schemas(_ListInterface.FullName)
                _ValidationIssues = DirectCast(info.GetValue("THE_VI", GetType(IIssuesCollection)), IssuesCollection)
                ' The table is taken from the restored dataset, so the serialized dataset must
                ' contain this collection's table.
                _Table = _Dataset.Tables(_Schema.TableName)

                Me._DeletedObjectTable = New Hashtable()

                'First fix the table back up just with the parent objects
                RewireBOC()
                _ObjectChildrenRelationships = DirectCast(info.GetValue("THE_OCR", GetType(List(Of String))), List(Of String))
                _ObjectChildrenUniqueIDs = DirectCast(info.GetValue("THE_OCU", GetType(List(Of String))), List(Of String))
                Me.Name = CStr(info.GetValue("THE_CN", GetType(String)))
                Me.AddModOperatorAlias = CStr(info.GetValue("THE_WUID", GetType(String)))
                'Then start wiring back in the childresn of this collection
                Dim lRelationshipsArray As String() = _ObjectChildrenRelationships.ToArray()
                ' This must run after RewireBOC has recreated the objects, and after Name and both
                ' children lists are restored. Entries are matched against this collection's name
                ' and each object's UniqueKey.
                RewireCollection(lRelationshipsArray, Me, Me.Name)

                _Serializing = False

                Me.RowsPerPage = -1
                Me.PageNumber = -1
            Catch ex As Exception
                Throw New CalnenixException(If(_Schema IsNot Nothing, _Schema.TableName, Me.GetType().Name) & " not found", ex, CALNENIXExceptionSeverityLevel.High)
            End Try
        End Sub

#End Region

#Region "Paging Scoped Criteria"

        Public Property RowsPerPage As Integer Implements IBusinessObjectCollection.RowsPerPage
        Public Property PageNumber As Integer Implements IBusinessObjectCollection.PageNumber

        Public ReadOnly Property UsePagination As Boolean Implements IBusinessObjectCollection.UsePagination
            Get
                ' True only when RowsPerPage is above 0 and PageNumber is 0 or more. For example,
                ' 25 and 0 gives True, while the -1 defaults set by the constructors give False.
                Return Not (RowsPerPage <= 0 OrElse PageNumber < 0)
            End Get
        End Property

#End Region

#Region "Rewiring Code"

        ''' <summary>
        ''' Each relationship entry has the form "Collection.Property", and each unique ID has the
        ''' form "Collection.Property.UniqueKey". An entry with no dot throws and is rethrown as
        ''' CalnenixException, and any part after the second dot is ignored. Collection names are
        ''' compared case-insensitively. The method recurses into child collections, passing the
        ''' property name as the child collection's name.
        ''' </summary>
        Protected Sub RewireCollection(tmpSingleObjectRelationshipsArray As String(), pCollectionObject As IBusinessObjectCollection, pCollectionName As String)
            Dim relationshipParts As String()
            Dim childValue As Object
            Dim relationshipCollectionName As String
            Dim relationshipPropertyName As String
            Dim oBusinessObject As BusinessObject
            Dim oChildObject As BusinessObject

            Try
                For Each relationshipEntry As String In tmpSingleObjectRelationshipsArray
                    relationshipParts = relationshipEntry.Split("."c)
                    relationshipCollectionName = relationshipParts(0)
                    relationshipPropertyName = relationshipParts(1)

                    If pCollectionName.ToUpper = relationshipCollectionName.ToUpper AndAlso pCollectionObject.Count > 0 Then
                        For Each oBusinessObject In pCollectionObject
                            If _ObjectChildrenUniqueIDs.Contains(relationshipCollectionName & "." & relationshipPropertyName & "." & oBusinessObject.UniqueKey) Then
                                childValue = oBusinessObject.Getter(relationshipPropertyName)
                                If TypeOf childValue Is IBusinessObjectCollection Then
                                    RewireCollection(tmpSingleObjectRelationshipsArray, DirectCast(childValue, IBusinessObjectCollection), relationshipPropertyName)
                                    For Each oChildObject In DirectCast(childValue, IBusinessObjectCollection)
                                        ' Deleted children get IsNewObjectFlag set again, the same
                                        ' way RewireBOC treats top-level rows.
                                        If oChildObject.ObjectState = BusinessObjectState.IsDeleted Then
                                            oChildObject.IsNewObjectFlag = True
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                Throw New CalnenixException(_Schema.TableName & " not found", ex, CALNENIXExceptionSeverityLevel.High)
            End Try
        End Sub

        ''' <summary>
        ''' Creates one business object per row of _Table, in row order. A row whose _ObjectState
        ''' equals IsDeleted gets IsNewObjectFlag. Tables without that column skip the check.
        ''' </summary>
        Protected Sub RewireBOC()
            Dim oBusinessObject As IBusinessObject
            Dim oRow As DataRow
            Dim UseObjectState As Boolean = _Table.Columns.Contains("_ObjectState")

            For Each oRow In _Table.Rows
                oBusinessObject = [Global].GetItem(_ItemInterface, Me, oRow)
                Me.Add(oBusinessObject)
                If UseObjectState AndAlso CType(oRow("_ObjectState"), Global.System.Int16) = Global.CALNENIX.Enumerations.BusinessObjectState.IsDeleted Then
                    oBusinessObject.IsNewObjectFlag = True
                End If
            Next

        End Sub

#End Region

#Region "Serialization"

        ''' <summary>
        ''' A child collection reports its parent container's state, so a whole object graph is
        ''' treated as serializing together.
        ''' </summary>
        Public ReadOnly Property Serializing As Boolean Implements IBusinessObjectCollection.Serializing
            Get
                If ParentObject IsNot Nothing Then
                    Serializing = ParentObject.Container.Serializing
                Else
                    Serializing = _Serializing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Child collections share the top-level container's list. Only a top-level collection
        ''' creates its own, and it does so lazily.
        ''' </summary>
        Public ReadOnly Property ObjectChildrenRelationships As List(Of String) Implements IBusinessObjectCollection.ObjectChildrenRelationships
            Get
                If ParentObject IsNot Nothing Then
                    ObjectChildrenRelationships = ParentObject.Container.ObjectChildrenRelationships
                Else
                    If _ObjectChildrenRelationships Is Nothing Then
                        _ObjectChildrenRelationships = New List(Of String)
                    End If
                    ObjectChildrenRelationships = _ObjectChildrenRelationships
                End If
            End Get
        End Property

        Public ReadOnly Property ObjectChildrenUniqueIDs As List(Of String) Implements IBusinessObjectCollection.ObjectChildrenUniqueIDs
            Get
                If ParentObject IsNot Nothing Then
                    ObjectChildrenUniqueIDs = ParentObject.Container.ObjectChildrenUniqueIDs
                Else
                    If _ObjectChildrenUniqueIDs Is Nothing Then
                        _ObjectChildrenUniqueIDs = New List(Of String)
                    End If
                    ObjectChildrenUniqueIDs = _ObjectChildrenUniqueIDs
                End If
            End Get
        End Property

#End Region

#Region "CALNENIX Namespace"

        Public Property CALNENIXNamespace As NamespaceEnum
            Get
                Return _Namespace
            End Get
            Set(value As NamespaceEnum)
                _Namespace = value
            End Set
        End Property

#End Region

        Public ReadOnly Property SearchObject As ISearchObject Implements IBusinessObjectCollection.SearchObject
            Get
                If _SearchObject Is Nothing Then
                    _SearchObject = New SearchObject(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                    _SearchObject.Target = Me
                End If
                Return _SearchObject
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(index As Int32) As IBusinessObject Implements IBusinessObjectCollection.Item
            Get
                Return MyBase.Item(index)
            End Get
        End Property

        ''' <summary>
        ''' Returns -1 when the table has no Adddate column. Ties keep the earlier index, and an
        ''' empty collection also gives 0.
        ''' </summary>
        Public ReadOnly Property GetMostRecentItemIndex As Integer Implements IBusinessObjectCollection.GetMostRecentItemIndex
            Get
                If Table.Columns.Contains("Adddate") = False Then
                    Return -1
                End If
                Dim LastItemIndex As Int32 = 0
                For LastItemCounter As Int32 = 1 To Items.Count - 1
                    If CType(Items(LastItemCounter).SourceRow("Adddate"), Date) > CType(Items(LastItemIndex).SourceRow("Adddate"), Date) Then
                        LastItemIndex = LastItemCounter
                    End If
                Next
                Return LastItemIndex
            End Get
        End Property

        'Populated during de-serialization to re-wire the object back together
        Protected _ObjectChildrenRelationships As List(Of String)
        Protected _ObjectChildrenUniqueIDs As List(Of String)

#Region "fill requirement flags - may be overridden to comply with business requirements"

        'This may be overriden in individually designed collections.
        Public Overridable ReadOnly Property RequiresFillAfterSave As Boolean
            Get
                Return False ' by default nothing needs to be filled after save for the generated collections
            End Get
        End Property


#End Region

#Region "Public Properties"

        Public Property SchemaSyncronizedWithDatabase As Boolean Implements IBusinessObjectCollection.SchemaSyncronizedWithDatabase
            Get
                ' Reports True whenever the collection holds items, whatever the stored flag says.
                ' False needs both an unset flag and no items.
                If _SchemaSyncronizedWithDatabase = False AndAlso Me.Count <= 0 Then
                    Return False
                Else
                    Return True
                End If

            End Get
            Set
                _SchemaSyncronizedWithDatabase = Value
            End Set
        End Property

        Public Property EnableIncrementalDataLoad As Boolean Implements IBusinessObjectCollection.EnableIncrementalDataLoad
            Get
                Return _EnableIncrementalDataLoad
            End Get
            Set(value As Boolean)
                _EnableIncrementalDataLoad = value
            End Set
        End Property

        Public Property IncrementalLoadEntireCollection As Boolean Implements IBusinessObjectCollection.IncrementalLoadEntireCollection
            Get
                Return _IncrementalLoadEntireCollection
            End Get
            Set(value As Boolean)
                _IncrementalLoadEntireCollection = value
            End Set
        End Property

        Public ReadOnly Property BusinessContext As BusinessContext Implements IBusinessObjectCollection.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

#End Region

#Region "Fetch from database logic"

        'Appends matching items to the collection
        Private Sub Append(oFilter As IFilter)

            ' Two elements (upper bound 1): the collection and the current row, in that order.
            Dim oParameters(1) As Object

            ' Only a collection with no parent fetches here. For a child collection, Append adds
            ' nothing.
            If ParentObject Is Nothing Then

                Dim oNewBusinessObject As IBusinessObject
                Dim oRows As DataRow()
                Dim oRow As DataRow
                Dim oThisAssembly As System.Reflection.Assembly

                'Fetch the new data
                oRows = FetchFromDatabase(oFilter)

                'Now create the objects
                oThisAssembly = _ItemType.Assembly

                oParameters(0) = Me
                ' Incremental fill marks the collection and every row as unfilled (_Filled 0).
                ' Every other mode marks them filled (_Filled 1).
                If _FillMode = CollectionFillModeEnum.IncrementalFill Then
                    IsFilled = False
                Else
                    IsFilled = True
                End If

                For Each oRow In oRows
                    oParameters(1) = oRow

                    ' Unchanged rows are accepted again after the _Filled write, so the flag alone
                    ' does not mark them Modified. Added or modified rows keep their pending
                    ' state.
                    If oRow.RowState = DataRowState.Unchanged Then
                        If IsFilled = True Then
                            oRow("_Filled") = 1
                        Else
                            oRow("_Filled") = 0
                        End If
                        oRow.AcceptChanges()
                    Else
                        If IsFilled = True Then
                            oRow("_Filled") = 1
                        Else
                            oRow("_Filled") = 0
                        End If
                    End If

                    ' The item type needs a constructor taking (this collection, DataRow),
                    ' matching the two entries in oParameters.
                    oNewBusinessObject = oThisAssembly.CreateInstance(_ItemType.FullName, _
                                     False, System.Reflection.BindingFlags.CreateInstance, _
                                     Nothing, oParameters, Nothing, Nothing)
                    Me.Add(oNewBusinessObject)
                Next

            End If

        End Sub

        ''' <summary>
        ''' Retrieves rows from cache based on provided filter.
        ''' Not intended to be used directly but rather through the FetchDataRows method.
        ''' </summary>
        ''' <param name="oFilter"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function FetchFromCache(oFilter As IFilter) As DataRow()

            If _Dataset.Tables.Contains(_Schema.TableName) Then
                Return _Dataset.Tables(_Schema.TableName).Select(oFilter.WhereClause(False), Me.OrderByList())
            End If

            Return CType(Array.CreateInstance(GetType(DataRow), 0), DataRow())

        End Function

        ''' <summary>
        ''' Executes cached fetch query or datatabase fetch query. Returns the rows.
        ''' </summary>
        ''' <param name="oFilter"></param>
        ''' <param name="ForceFromDatabase"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function FetchFromDatabase(oFilter As IFilter, Optional ByVal ForceFromDatabase As Boolean = False) As DataRow()

            ' While deserializing, this returns Nothing rather than an empty array.
            If _Serializing Then
                ' don't fill after de-serialization, there should should already be a dataset initialized
                Return Nothing
            Else
                Dim dsNew As DataSet
                Dim requestSet As IRequestSet
                Dim responseSet As IResultSet
                Dim oRows As DataRow() ' Return value
                Dim tableOriginal As DataTable
                Dim tableName As String = _Schema.TableName
                Dim sb As StringBuilder
                _DatabaseWhereClause = oFilter.WhereClause(False)

                sb = New StringBuilder()
                sb.Append(SelectClause(oFilter))
                sb.Append(FromClause())
                sb.Append(WhereClause(oFilter))
                sb.Append(OrderByClause())

                requestSet = New RequestSet()
                requestSet.Add(New SimpleRequest(tableName, sb.ToString(), "__OldReq_" & tableName))

                If FillControl.Count > 0 Then
                    AppendPrefetchRequests(DirectCast(requestSet, RequestSet), DirectCast(oFilter, Filter))
                End If
                ' Make the data access call
                responseSet = [Global].App.GetData(requestSet)
                ' unpack results into a dataset
                dsNew = responseSet.Unpack()

                'Add the _Filled column to every table
                tableOriginal = AddNewColumn(dsNew, tableName)

                ' With preserveChanges True, the merge keeps local edits over fetched values. The
                ' select then runs over the whole cached table, so rows cached earlier that match
                ' the filter are returned as well.
                If oFilter.IsCacheable() AndAlso ForceFromDatabase = False Then
                    ' It is a cacheable query, merge in just this one table
                    _Dataset.Merge(tableOriginal, True, MissingSchemaAction.Add)

                    ' CopyPrefetchedDataToCache() called after merge of primary collection schema data
                    If FillControl.Count > 0 Then
                        CopyPrefetchedDataToCache(dsNew, tableName)
                    End If

                    ' Make sure that we search the *whole* table in case values were
                    ' already cached. We don't want to include any pre-cached matches
                    ' not in our just received result set.
                    oRows = _Dataset.Tables(tableName).Select(oFilter.WhereClause(False), Me.OrderByList())

                Else
                    ' Reached for non-cacheable filters or when ForceFromDatabase is True. The
                    ' merge into _Dataset uses preserveChanges False, so fetched values replace
                    ' local ones. The rows returned belong to origDs, not to _Dataset.
                    Dim origDs As DataSet
                    ' If results not cacheable (top x etc), only merge the sqlstring results on' the original dataset
                    'but do this one at a time by defining a temp dataset for performance gains
                    origDs = New DataSet()
                    origDs.EnforceConstraints = False
                    ' Clone copies the columns and constraints without any rows.
                    origDs.Tables.Add(Me.Table.Clone())

                    ' copy main results into temporary dataset
                    origDs.Merge(tableOriginal)

                    ' merge the new data into the main dataset
                    _Dataset.Merge(origDs, False, MissingSchemaAction.Add)

                    ' get the rows from the temporary dataset as these represent what was fetched from the server
                    ' adding any preexisting cache rows could lead to duplicates 
                    oRows = origDs.Tables(0).Select("1=1", Me.OrderByList())

                End If

                Return oRows

            End If

        End Function

        ''' <summary>
        ''' The condition holds only when the number of rows fetched equals DefaultMaxQuerySize
        ''' exactly, for example 500 rows with a limit of 500. A zero count never meets it.
        ''' </summary>
        Private Sub CheckMaxRows(RowsFetched As Integer)
            ValidationIssues.Assert(
                        RowsFetched > 0 AndAlso RowsFetched = [Global].App.ApplicationRuntimeParameters.DefaultMaxQuerySize() _
                        , New MaximumRowsFetchedInfo(Me))
        End Sub

#Region "Dataset Column Names"

        ''' <summary>
        ''' Any other priority maps to an empty string.
        ''' </summary>
        Private Function GenerateIncrementalFillColumn(priority As DatabasePropertyLoadPriority) As String
            Select Case priority
                Case DatabasePropertyLoadPriority.Highest
                    Return "_FilledLevelOne"
                Case DatabasePropertyLoadPriority.Medium
                    Return "_FilledLevelTwo"
                Case DatabasePropertyLoadPriority.Lowest
                    Return "_FilledLevelThree"
                Case Else
                    Return String.Empty
            End Select
        End Function

        Private Function AddNewColumn(oDataset As DataSet, strTableName As String) As DataTable
            Dim oTable As DataTable
            Dim column As DataColumn
            oTable = oDataset.Tables(strTableName)


            ' Tables whose name contains "_VW" get their column names uppercased. Internal columns
            ' starting with "_" keep their names.
            If oTable.TableName.ToUpper.Contains("_VW") Then
                For Each oColumn As DataColumn In oTable.Columns
                    If oColumn.ColumnName.StartsWith("_") = False Then
                        oColumn.ColumnName = oColumn.ColumnName.ToUpper
                    End If
                Next
            End If

            ' Make sure _filled legacy column exists and that
            ' it is set to the correct fill status
            If oTable.Columns.Contains("_Filled") = False Then
                column = New DataColumn("_Filled", GetType(Global.System.Int32))
                column.AllowDBNull = True
                column.DefaultValue = 0
                oTable.Columns.Add(column)
            End If

            ' track fill status of each property in collection
            If oTable.Columns.Contains("_FilledLevelOne") = False Then
                column = New DataColumn("_FilledLevelOne", GetType(Global.System.Int32))
                column.AllowDBNull = True
                ' Level one defaults to 1 (filled) in every mode. Levels two and three default to
                ' DBNull only when incremental load is on, and to 1 otherwise.
                column.DefaultValue = 1
                oTable.Columns.Add(column)
            End If
            ' track fill status of each property in collection
            ' default to not filled
            If oTable.Columns.Contains("_FilledLevelTwo") = False Then
                column = New DataColumn("_FilledLevelTwo", GetType(Global.System.Int32))
                column.AllowDBNull = True
                If Me.EnableIncrementalDataLoad Then
                    column.DefaultValue = DBNull.Value
                Else
                    column.DefaultValue = 1
                End If
                oTable.Columns.Add(column)
            End If

            ' track fill status of each property in collection
            ' default to not filled
            If oTable.Columns.Contains("_FilledLevelThree") = False Then
                column = New DataColumn("_FilledLevelThree", GetType(Global.System.Int32))
                column.AllowDBNull = True
                If Me.EnableIncrementalDataLoad Then
                    column.DefaultValue = DBNull.Value
                Else
                    column.DefaultValue = 1
                End If
                oTable.Columns.Add(column)
            End If

            If oTable.Columns.Contains("_ObjectState") = False Then
                column = New DataColumn("_ObjectState", GetType(Global.System.Int32))
                column.AllowDBNull = True
                column.DefaultValue = 2
                oTable.Columns.Add(column)
            End If

            'If the collection's table does not already have the column '_GUID' - which helps map a row back to the related 
            'business object instance - it is added to the fetched table with an empty default.
            If Table.Columns.Contains("_GUID") = False Then


                column = New DataColumn("_GUID", GetType(String))
                column.AllowDBNull = True
                column.DefaultValue = String.Empty
                oTable.Columns.Add(column)
            End If

            If Table.Columns.Contains("_HasTemporaryKey") = False Then
                column = New DataColumn("_HasTemporaryKey", GetType(Boolean))
                column.AllowDBNull = True
                column.DefaultValue = False
                Table.Columns.Add(column)
            End If

            ' After this, the fetched rows are Unchanged, so the later merge does not present them
            ' or their defaulted columns as pending inserts or edits.
            oTable.AcceptChanges()

            Return oTable

        End Function

#End Region

#End Region

#Region "Prefetch Functionality"

        ''' <summary>
        ''' Setting this reads the prefetch file at once. The value names the collection element to
        ''' read.
        ''' </summary>
        Public WriteOnly Property PrefetchRequestsElementName As String Implements IBusinessObjectCollection.PrefetchRequestsElementName
            Set(value As String)

                LoadPrefetchRequests(value)

            End Set
        End Property

        ''' <summary>
        ''' A missing file adds no prefetch entries, and any error is logged rather than thrown.
        ''' </summary>
        Protected Sub LoadPrefetchRequests(ElementName As String)

            Dim fileStream As FileStream = Nothing
            Dim doc As XmlDocument

            Try
                doc = New XmlDocument()
                ' Clearing the resolver stops DTDs and external entities in the file from being
                ' resolved.
                doc.XmlResolver = Nothing

                ' open the prefetch file and read its XML
                If File.Exists(PrefetchFileName) Then

                    fileStream = New FileStream(PrefetchFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                    doc.Load(fileStream)
                    ReadPrefetchRequests(ElementName, DirectCast(doc.SelectSingleNode("//Prefetch/Elements"), XmlElement))
                End If

            Catch ex As Exception
                Diagnostics.DiagnosticsServices.DiagnosticsLogging.Error(Diagnostics.DiagnosticsEventCategory.Validation, ex, "An error occurred reading the prefetch file {0}", C_PREFETCH_FILENAME)

            Finally
                If fileStream IsNot Nothing Then
                    fileStream.Dispose()
                End If
                fileStream = Nothing
                doc = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Reads the property names defined in the prefetch file and loads these properties into
        ''' FillControl for this collection.
        ''' </summary>
        ''' <param name="ElementName">The name of the element in the prefetch file. This is the collection name.</param>
        ''' <param name="TopLevelElement">This is the xpath from the root element down to the collection element, which 
        ''' is typically /Prefetch/Elements. The root element always leads the to the prefetch/Elements element for all business
        ''' objects and collection objects.</param>
        ''' <remarks></remarks>
        Protected Sub ReadPrefetchRequests(ElementName As String, TopLevelElement As XmlElement)

            Dim propertyName As String
            Dim prefetchElement As XmlNode
            Dim propertyNameElement As XmlAttribute
            Dim elementValue As XmlElement

            If TopLevelElement IsNot Nothing Then

                ' The Name attribute in the file must be uppercase, because the element name is
                ' uppercased before matching.
                prefetchElement = TopLevelElement.SelectSingleNode(String.Format("Element [@Name='{0}']", ElementName.ToUpper))
                If prefetchElement IsNot Nothing Then
                    ' Only element children of the matched element are read. Children without a
                    ' Name attribute, or with an empty one, are skipped.
                    For Each elementValue In prefetchElement.SelectNodes("*")
                        propertyNameElement = elementValue.Attributes("Name")
                        If propertyNameElement IsNot Nothing Then
                            propertyName = propertyNameElement.Value
                            If String.IsNullOrEmpty(propertyName) = False Then
                                AddPrefetchProperties(New String() {propertyName})
                            End If
                        End If
                    Next
                End If


            End If
        End Sub

        ''' <summary>
        ''' A Nothing array is ignored. Each name gets a FillControlItem marked for prefetch.
        ''' </summary>
        Public Sub AddPrefetchProperties(PropertyNames As String()) Implements IBusinessObjectCollection.AddPrefetchProperties

            If PropertyNames Is Nothing = False Then
                Dim s As String
                For Each s In PropertyNames
                    FillControl.Add(New FillControlItem(Me.Schema, s))
                    FillControl(s).PreFetch = True
                Next
            End If

        End Sub

        ''' <summary>
        ''' The path is resolved against the application base directory, not the current working
        ''' directory.
        ''' </summary>
        Protected Function PrefetchFileName() As String
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, C_PREFETCH_FILENAME)
        End Function

        ''' <summary>
        ''' Only the first table of the dataset is copied. If _Dataset lacks that table, a schema
        ''' copy from the cache is added first. If no schema is found, the fetched rows are dropped.
        ''' </summary>
        Private Sub CopyPrefetchedBatchDataToCache(oDataset As DataSet)
            Dim dtOriginal As DataTable = Nothing
            Dim dtNewTable As DataTable = Nothing
            Dim mergeTable As Boolean = True
            If oDataset IsNot Nothing AndAlso oDataset.Tables.Count > 0 Then
                dtOriginal = oDataset.Tables(0)
                If dtOriginal IsNot Nothing Then
                    ' add required columns to fetched data including filled levels and guid
                    dtOriginal = AddNewColumn(oDataset, dtOriginal.TableName)

                    If _Dataset.Tables.Contains(dtOriginal.TableName) = False Then
                        ' set flag as we need a result
                        mergeTable = False

                        ' get a clone of schema into a new table
                        dtNewTable = [Global].App.SchemaCache.GetSchema(dtOriginal.TableName)
                        ' if found schema, merge its results
                        If dtNewTable IsNot Nothing Then
                            _Dataset.Tables.Add((dtNewTable))
                            mergeTable = True
                        End If
                    End If
                    ' if a new table was created, merge it
                    If mergeTable Then
                        _Dataset.Merge(dtOriginal, False, MissingSchemaAction.Add)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Gets a T-SQL select request for a table based on a relationship
        ''' </summary>
        ''' <param name="oRelationship">Relationship to base query on</param>
        ''' <param name="oFilter">Filter with values that matter. All values in filter must exist as part of the relationship's key</param>
        ''' <returns>Valid T-SQL select query request</returns>
        Private Function GetSelectRequest(oRelationship As Relationship, oFilter As Filter) As CALNENIX.SqlObjects.IQueryRequest

            Dim oQueryRequest As CALNENIX.SqlObjects.IQueryRequest = Nothing
            Dim oSelectRequest As CALNENIX.SqlObjects.ISelectRequest = Nothing
            Dim oSelectTable As CALNENIX.SqlObjects.ISelectTable = Nothing
            Dim strTableName As String
            Dim nFilterCounter As Int32

            strTableName = oRelationship.TargetSchema.TableName

            oSelectRequest = New CALNENIX.SqlObjects.SelectRequest(strTableName)
            oSelectTable = New CALNENIX.SqlObjects.SelectTable(strTableName)

            oSelectTable.ResultColumns.SelectAllColumns = True


            oSelectRequest.Tables.Add(oSelectTable)

            ' Only join-key pairs whose source property appears in the filter (case-insensitive)
            ' become parameters. Each one takes the first matching filter value.
            For Each oRelationshipPair As RelationshipPair In oRelationship
                If oRelationshipPair.IsJoinKey Then
                    For nFilterCounter = 0 To oFilter.Count - 1
                        If oRelationshipPair.SourcePropertyName.ToLower = oFilter(nFilterCounter).Property.Name.ToLower Then
                            oSelectRequest.Parameters.Add(strTableName, oRelationshipPair.TargetProperty.ColumnName,
                                oRelationshipPair.TargetProperty.ColumnName, Functions.HandleNull(oFilter(nFilterCounter).Property.Type,
                                                                                                  oFilter(nFilterCounter).Value))
                            Exit For
                        End If
                    Next
                End If
            Next

            oQueryRequest = New CALNENIX.SqlObjects.QueryRequest(oSelectRequest, Nothing)

            Return oQueryRequest

        End Function

        ''' <summary>
        ''' True only when every join-key pair's source property appears in the filter. A
        ''' relationship with no join keys also gives True. For example, join keys A and B with only
        ''' A in the filter gives False.
        ''' </summary>
        Private Function IsValueProvidedInFilter(oRelationship As Relationship, oFilter As Filter) As Boolean

            Dim blnInFilter As Boolean
            Dim nFilterCounter As Int32

            blnInFilter = True
            For Each oRelationshipPair As RelationshipPair In oRelationship
                If oRelationshipPair.IsJoinKey Then

                    If blnInFilter = False Then
                        Return False
                    Else
                        blnInFilter = False
                        For nFilterCounter = 0 To oFilter.Count - 1
                            If oRelationshipPair.SourcePropertyName.ToLower = oFilter(nFilterCounter).Property.Name.ToLower Then
                                blnInFilter = True
                                Exit For

                            End If
                        Next
                    End If
                End If
            Next 'oRelationshipPair
            Return blnInFilter
        End Function

        ''' <summary>
        ''' Removes from the end so that removals do not shift the indexes still to be visited.
        ''' </summary>
        Private Sub ClearFillControl()
            ' clear fill control actions as nothing to pass
            For nPropertyCounter As Integer = FillControl.Count - 1 To 0 Step -1
                FillControl.Remove(FillControl(nPropertyCounter).PropertyPath)
            Next
        End Sub

        Private Sub AppendPrefetchBatchRequests(oQueryRequestCollection As CALNENIX.SqlObjects.QueryRequestCollection, oFilter As Filter)

            Dim blnAddFetch As Boolean
            Dim olistPropInfo As ListPropertyInfo
            Dim olistRelation As Relationship
            If oFilter IsNot Nothing Then

                For Each oFillControl As FillControlItem In FillControl
                    If oFillControl.PreFetch Then
                        olistPropInfo = _Schema.Find(oFillControl.PropertyPath)
                        If olistPropInfo IsNot Nothing Then
                            olistRelation = olistPropInfo.Relationship
                            ' see if relationship's source properties exist with in the property values in filter
                            If IsValueProvidedInFilter(olistRelation, oFilter) Then
                                blnAddFetch = True
                                oQueryRequestCollection.Add(GetSelectRequest(olistRelation, oFilter))
                            End If
                        End If
                    End If
                Next

                If blnAddFetch = False Then
                    ' clear fill control actions as nothing to pass
                    For nPropertyCounter As Integer = FillControl.Count - 1 To 0 Step -1
                        FillControl.Remove(FillControl(nPropertyCounter).PropertyPath)
                    Next
                End If
            End If

        End Sub

        ''' <summary>
        ''' A target table is requested at most once per request set, and only when the cache holds
        ''' no rows matching the filter. The parent filter's where clause is reused against the
        ''' target table, which is why its columns are checked first.
        ''' </summary>
        Private Sub AppendPrefetchRequests(oRequestSet As RequestSet, oFilter As Filter)
            Dim blnAddFetch As Boolean
            Dim olistPropInfo As IListPropertyInfo
            Dim olistRelation As IRelationship
            Dim strQuery As String

            For Each oFillControl As IFillControlItem In FillControl
                If oFillControl.PreFetch Then
                    olistPropInfo = _Schema.Find(oFillControl.PropertyPath)
                    If olistPropInfo IsNot Nothing Then
                        olistRelation = olistPropInfo.Relationship

                        If IsColumnExistsInTableForFilter(olistRelation, oFilter) Then
                            blnAddFetch = True

                            If oRequestSet.Contains(olistRelation.TargetSchema.TableName) = False Then
                                ' DataTableCollection returns Nothing for an unknown name, so a
                                ' table not yet cached is always requested.
                                If _Dataset.Tables(olistRelation.TargetSchema.TableName) Is Nothing OrElse _Dataset.Tables(olistRelation.TargetSchema.TableName).Select(oFilter.WhereClause(False)).Length = 0 Then
                                    ' add a simplerequest to the request set as table is not in request and has no rows in cache
                                    strQuery = String.Format("select * from {1} where {2} ", olistRelation.TargetSchema.TableName, olistRelation.TargetSchema.TableName, oFilter.WhereClause(False))
                                    oRequestSet.Add(New SimpleRequest(olistRelation.TargetSchema.TableName, strQuery, "__OldReq_" & olistRelation.TargetSchema.TableName))
                                End If

                            End If
                        End If
                    End If
                End If
            Next

            If blnAddFetch = False Then
                ' clear fill control actions as nothing to pass
                Me.ClearFillControl()
            End If

        End Sub

        ''' <summary>
        ''' Returns False only when the target table is already in _Dataset and lacks one of the
        ''' filter columns. A table not yet cached, or an empty filter, gives True.
        ''' </summary>
        Private Function IsColumnExistsInTableForFilter(oRelationship As IRelationship, oFilter As Filter) As Boolean
            Dim blnInFilter As Boolean
            Dim nFilterCounter As Int32

            blnInFilter = True
            For nFilterCounter = 0 To oFilter.Count - 1
                If _Dataset.Tables.Contains(oRelationship.TargetSchema.TableName) AndAlso
                    _Dataset.Tables(oRelationship.TargetSchema.TableName).Columns.Contains(oFilter(nFilterCounter).Property.ColumnName) = False Then
                    Return False
                End If
            Next

            Return blnInFilter
        End Function

#End Region


    End Class

End Namespace
