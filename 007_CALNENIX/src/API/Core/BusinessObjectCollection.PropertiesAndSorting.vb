' Supplies the removal bookkeeping, the lazily built state, sorting, query-filter building and
' data-services conversion for a BindingList of business objects. Removing an item records it in
' _DeletedObjectTable and queues its delete command in _PendingCommands, here and in the parent
' object's container. Child collections, which have a parent object, use the FillControl and
' ValidationIssues of their parent's side, so one tree shares them. Sorting goes through the
' ISortPropertyInfo overload of Sort, which the string overloads call in the end. The shared
' helpers turn collections and objects into APIReturnCollection and APIReturnValues rows for a
' data-services search.
Imports CALNENIX.Interfaces
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports System.Reflection
Imports CALNENIX.DataAccess
Imports System.ComponentModel
Imports FM = System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Text
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core.Validation
Imports System.Xml.Serialization
Imports Milerel.DataServices.Common
Imports Milerel.DataServices.Common.Exceptions
Imports Milerel.Logging
Imports CALNENIX.Client.Class
Imports Milerel.DataServices.Common.MilerelAPIIntegration
Imports Milerel.DataServices.Common.Interfaces
Imports Milerel.DataServices.Common.ServiceInfoDefinition

Namespace API.Core
#Region "Class Definition"
  Partial Public MustInherit Class BusinessObjectCollection
    Inherits BindingList(Of IBusinessObject)
    Implements IBusinessObjectCollection, ITypedList, IXmlSerializable, ISerializable

#End Region

#Region "BusinessObjectCollection - Private Members"

#Region "Private Member Variables"

    <NonSerialized()> Private _ValidationIssues As API.Core.Validation.IssuesCollection
    <NonSerialized()> Private _Schemas As SchemaCollection
    <NonSerialized()> Private _Schema As Schema
    Private _FillControl As IFillControlCollection
    <NonSerialized()> Private _Dataset As DataSet
    <NonSerialized()> Private _Table As DataTable
    Private _ParentObject As IBusinessObject
    Private _Relationship As Relationship
    Private WithEvents _Filter As Filter
    <NonSerialized()> Private _SortProperties As ISortPropertyInfoCollection
    ''' <summary>
    ''' Holds removed, already-persisted objects keyed by GetKey of their source row. While it has
    ''' any entry, IsDirty reports True.
    ''' </summary>
    Private _DeletedObjectTable As Hashtable = Hashtable.Synchronized(New Hashtable)
    <NonSerialized()> Protected _ItemType As System.Type
    <NonSerialized()> Private _DatabaseWhereClause As String = ""
    ''' <summary>
    ''' Created on the first queued delete. It collects delete commands from this collection's own
    ''' removals and from child collections whose parent objects it contains.
    ''' </summary>
    <NonSerialized()> Private _PendingCommands As RequestSet
    ''' <summary>
    ''' Defaults to 20 until MaximumRows is set.
    ''' </summary>
    Private _MaximumRows As Integer = 20

    Private _Name As String = String.Empty

#End Region

#Region "BusinessObjectCollection - Private Methods"

    ''' <summary>
    ''' Clears the object's issues, then does the delete bookkeeping only for an object that is not
    ''' new and whose row is neither Detached nor Deleted. The row's Delete is called for every
    ''' non-null object, whether or not that bookkeeping ran.
    ''' </summary>
    Protected Overloads Sub OnRemove(ByVal bo As IBusinessObject)
      'Delete the record, get it out of the dataset, and set up and expectation to 
      'update to the database at a later point in time
      bo.RemoveAll()   'Remove any issues for this object
      ValidationIssues.Remove(bo)

      If bo IsNot Nothing Then

        If bo.IsNewObjectFlag = False AndAlso bo.SourceRow.RowState <> System.Data.DataRowState.Detached AndAlso bo.SourceRow.RowState <> System.Data.DataRowState.Deleted Then
          Dim ObjectKeyString As String = GetKey(bo.SourceRow)
          ' Hashtable.Add throws on a duplicate key, so an object whose row key is already
          ' recorded is not added a second time.
          If Me._DeletedObjectTable.ContainsKey(ObjectKeyString) = False Then
            Me._DeletedObjectTable.Add(ObjectKeyString, bo)
          End If
          If _PendingCommands Is Nothing Then _PendingCommands = New RequestSet
          ' This is the first of two delete commands. OnRemoveBusinessObjectCollection queues a
          ' second one in the parent's container.
          _PendingCommands.Add(CType(bo, BusinessObject).GetDeleteCommand())
          OnRemoveBusinessObjectCollection(bo)
        End If

        bo.SourceRow.Delete()
      End If

    End Sub

    Private Sub OnRemoveBusinessObjectCollection(ByVal value As IBusinessObject)

      ' A child collection hands each delete command to the parent object's container, so a
      ' save started at the top level also sends the child's deletes.
      If Not value.ParentObject Is Nothing Then
        ' The cast expects the parent object's container to be a BusinessObjectCollection; the
        ' command is a fresh GetDeleteCommand call.
        Dim collection As BusinessObjectCollection = CType(value.ParentObject.Container, BusinessObjectCollection)
        If collection._PendingCommands Is Nothing Then collection._PendingCommands = New RequestSet
        collection._PendingCommands.Add(CType(value, BusinessObject).GetDeleteCommand())
      End If
    End Sub


    ''' <summary>
    ''' Scans this level first and returns the first object whose UniqueKey occurs more than once.
    ''' For example, keys A, B, A give the first A, since FindAll returns matches in list order.
    ''' Only when this level has no duplicate does it search each item's child collections, depth
    ''' first. It returns Nothing when no level has a duplicate.
    ''' </summary>
    Public Function GetDuplicateObject() As IBusinessObject Implements IBusinessObjectCollection.GetDuplicateObject
      For Each Obj As IBusinessObject In Me
        If FindAll("UniqueKey", Obj.UniqueKey).Length > 1 Then
          Return FindAll("UniqueKey", Obj.UniqueKey)(0)
        End If
      Next

      For Each Obj As IBusinessObject In Me
        For Each ccollection As IBusinessObjectCollection In Obj.Children.Values
          If ccollection.GetDuplicateObject() IsNot Nothing Then
            Return ccollection.GetDuplicateObject()
          End If
        Next
      Next
      Return Nothing
    End Function


#End Region

#End Region

#Region "BusinessObjectCollection - Public Properties"

#Region "Declaration"
    ''' <summary>
    ''' Set by the ISortPropertyInfo overload of Sort once SortList has run.
    ''' </summary>
    <NonSerialized()> Private _IsSorted As Boolean
#End Region

#Region "IsDirty Property"
  ''' <summary>
  ''' Views are never dirty, and any pending deletion makes the collection dirty before the items
  ''' are checked.
  ''' </summary>
  Public Overridable ReadOnly Property IsDirty() As Boolean Implements IBusinessObjectCollection.IsDirty

    Get
      Dim _isNewObject As Boolean = False
      If Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View Then Return False
      If _DeletedObjectTable.Count > 0 Then Return True

      ' Items are checked in parallel and the loop stops at the first dirty one found. Each
      ' iteration can only set the flag to True, so the result depends only on whether any item is
      ' dirty.
      Parallel.ForEach(Of IBusinessObject)(Items, _
                                                     Sub(BO, Cancel)
                                                       If BO.IsDirty Then
                                                         _isNewObject = True
                                                         Cancel.Stop()
                                                       End If
                                                     End Sub)
      Return _isNewObject
    End Get
  End Property

#End Region

#Region "MaximumRows Property"

    Public Property MaximumRows() As Integer Implements [IBusinessObjectCollection].MaximumRows
        Get
            Return _MaximumRows
        End Get
        Set(ByVal value As Integer)
            _MaximumRows = value
        End Set
    End Property
#End Region

#Region "Name Property"

    Public Property Name() As String Implements IBusinessObjectCollection.Name
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
#End Region

#Region "FillMode Property"
    Private _FillMode As CollectionFillModeEnum
    Public Property FillMode() As CollectionFillModeEnum Implements [IBusinessObjectCollection].FillMode
        Get
            Return _FillMode
        End Get
        Set(value As CollectionFillModeEnum)
            _FillMode = value
        End Set
    End Property
#End Region

#Region "IsFilled Property"
    Private _IsFilled As Boolean
    Public Property IsFilled() As Boolean Implements [IBusinessObjectCollection].IsFilled
        Get
            Return _IsFilled
        End Get
        Set(ByVal value As Boolean)
            _IsFilled = value
        End Set
    End Property
#End Region

#Region "FillControl Property"
    ''' <summary>
    ''' A top-level collection creates its own FillControlCollection from Schema on first use. A
    ''' child collection asks its parent object's container, and this repeats up the chain until it
    ''' reaches a collection with no parent.
    ''' </summary>
    Public ReadOnly Property FillControl() As IFillControlCollection Implements IBusinessObjectCollection.FillControl
        Get
            If _ParentObject Is Nothing Then
                If _FillControl Is Nothing Then
                    _FillControl = New FillControlCollection(Schema)
                End If
                Return _FillControl
            Else
                Return _ParentObject.Container.FillControl()
            End If
        End Get
    End Property
#End Region

#Region "ParentObject Property"
    Public ReadOnly Property ParentObject() As IBusinessObject Implements [IBusinessObjectCollection].ParentObject
        Get
            Return _ParentObject
        End Get
    End Property
#End Region

#Region "Relationship Property"

    ''' <summary>
    ''' Returns Nothing for a top-level collection. A child collection gets a Relationship that is
    ''' created empty on first access and kept.
    ''' </summary>
    Public ReadOnly Property Relationship() As IRelationship Implements [IBusinessObjectCollection].Relationship
        Get
            If _ParentObject Is Nothing Then
                Return Nothing
            Else
                If _Relationship Is Nothing Then
                    _Relationship = New Relationship()
                End If
                Return _Relationship
            End If
        End Get
    End Property

#End Region

#Region "Schema Property"
    ''' <summary>
    ''' Looks up the schema by the full name of _ListInterface and calls InitializeSchema first when
    ''' the collection lacks it. The result is cached in _Schema, so later lookups skip the
    ''' collection.
    ''' </summary>
    Public ReadOnly Property Schema() As ISchema Implements [IBusinessObjectCollection].Schema
        Get
            If Not _Schemas.Contains(_ListInterface.FullName) Then InitializeSchema()
            If _Schema Is Nothing Then _Schema = _Schemas(_ListInterface.FullName)
            Return _Schema
        End Get
    End Property
#End Region

#Region "Dataset Property"
    Protected Friend ReadOnly Property Dataset() As DataSet Implements IBusinessObjectCollection.Dataset
        Get
            Return _Dataset
        End Get
    End Property
#End Region

#Region "Table Property"

    ''' <summary>
    ''' Reads _Schema and _Dataset directly, so Schema must have been resolved and the dataset
    ''' assigned first. The table is reused from the dataset when its name is present; otherwise it
    ''' comes from App.SchemaCache and is added to the dataset. In both cases it is cached
    ''' afterwards.
    ''' </summary>
    Protected Friend ReadOnly Property Table() As DataTable Implements IBusinessObjectCollection.Table
        Get
            If _Table Is Nothing Then
                If Me._Dataset.Tables.Contains(Me._Schema.TableName) Then
                    _Table = _Dataset.Tables(_Schema.TableName)
                Else
                    _Table = App.SchemaCache.GetSchema(_Schema)
                    _Dataset.Tables.Add(_Table)
                End If
            End If
            Return _Table
        End Get

    End Property

#End Region

#Region "ValidationIssues Property"

    ''' <summary>
    ''' A child collection reuses its parent object's issues collection instead of creating one.
    ''' Issues added or removed here, as in OnRemove, therefore change the parent's collection.
    ''' </summary>
    Public Overridable ReadOnly Property ValidationIssues() As API.Core.Validation.IIssuesCollection Implements [IBusinessObjectCollection].ValidationIssues
        Get
            If _ValidationIssues Is Nothing Then
                If _ParentObject Is Nothing Then
                    _ValidationIssues = New API.Core.Validation.IssuesCollection(Me)
                Else
                    _ValidationIssues = CType(_ParentObject.ValidationIssues, API.Core.Validation.IssuesCollection)
                End If
            End If
            Return _ValidationIssues
        End Get
    End Property
#End Region

#Region "Schemas Property"

    Public ReadOnly Property Schemas() As ISchemaCollection Implements [IBusinessObjectCollection].Schemas
        Get
            Return _Schemas
        End Get
    End Property

#End Region

#Region "Filter Property"
    ''' <summary>
    ''' The filter is created on first use. An existing filter that has no items and no schema is
    ''' replaced by a new one bound to the current _Schema. A filter that has items is kept even
    ''' when its schema is Nothing.
    ''' </summary>
    Public ReadOnly Property Filter() As IFilter Implements [IBusinessObjectCollection].Filter
        Get
            If _Filter Is Nothing Then
                _Filter = New Filter(_Schema)
            ElseIf _Filter IsNot Nothing AndAlso _Filter.Count = 0 AndAlso _Filter.Schema Is Nothing Then
                _Filter = New Filter(_Schema)
            End If

                Return _Filter
        End Get
    End Property

#End Region

#Region "CalledFromClear property"

    Private _IsClearing As Boolean

    Public Property IsClearing() As Boolean Implements [IBusinessObjectCollection].IsClearing
        Get
            Return _IsClearing
        End Get
        Set(ByVal value As Boolean)
            _IsClearing = value
        End Set
    End Property

#End Region

#Region "SortProperties Property"

    Public ReadOnly Property SortProperties() As ISortPropertyInfoCollection Implements [IBusinessObjectCollection].SortProperties
        Get
            If _SortProperties Is Nothing Then
                _SortProperties = New SortPropertyInfoCollection
            End If
            Return _SortProperties
        End Get
    End Property
#End Region

#Region "ItemType Property"

    Public ReadOnly Property ItemType() As System.Type Implements IBusinessObjectCollection.ItemType
        Get
            Return _ItemType
        End Get
    End Property
#End Region

#Region "DatabaseWhereClause Property"

    Public ReadOnly Property DatabaseWhereClause() As String Implements IBusinessObjectCollection.DatabaseWhereClause
        Get
            Return _DatabaseWhereClause
        End Get
    End Property
#End Region

#End Region

#Region "BusinessObjectCollection - Public Methods"


    ''' <summary>
    ''' Sets the flag on each current item only; items added later are not touched.
    ''' </summary>
    Public Sub DisableNotifyPropertyChange(ByVal value As Boolean) Implements [IBusinessObjectCollection].DisableNotifyPropertyChange
      For Each bo As IBusinessObject In Items
        bo.DisableNotifyPropertyChange = value
      Next
    End Sub

#Region "IIBusinessObjectCollection Listing"

    ''' <summary>
    ''' Each entry is a property name, optionally followed by a whitespace-separated direction.
    ''' "Amount DESC" or "Amount desc" sorts descending; "Amount ASC", "Amount xyz" and a bare
    ''' "Amount" sort ascending. An empty call returns at once and leaves the existing sort
    ''' unchanged.
    ''' </summary>
    Public Sub Sort(ByVal ParamArray PropertyNameList() As String) Implements [IBusinessObjectCollection].Sort
      Dim colSort As New ArrayList
      Dim strParts() As String

      If PropertyNameList.Length = 0 Then
        Exit Sub
      End If

      For i As Integer = 0 To PropertyNameList.Length - 1
        strParts = PropertyNameList(i).Split()
        Dim prop As ISortPropertyInfo
        If strParts.Length = 1 Then
          prop = New SortPropertyInfo(strParts(0))
          ' These Adds are replaced, because the final Sort call clears SortProperties and refills
          ' it from colSort.
          SortProperties.Add(prop)
        ElseIf strParts(1).ToUpper = "DESC" Then
          prop = New SortPropertyInfo(strParts(0), CALNENIX.Enumerations.SortDirection.Descending)
          SortProperties.Add(prop)
        Else
          prop = New SortPropertyInfo(strParts(0), CALNENIX.Enumerations.SortDirection.Ascending)
          SortProperties.Add(prop)

        End If
        colSort.Add(prop)

      Next
      Sort(CType(colSort.ToArray(GetType(ISortPropertyInfo)), ISortPropertyInfo()))
    End Sub



#End Region

#Region "IIBusinessObjectCollection Native Objects"
    ''' <summary>
    ''' Turns the direction into " DESC" or " ASC" text and hands it to the string overload. That
    ''' overload parses the text back into a SortPropertyInfo, so the Clear and Add here are
    ''' replaced again at the end.
    ''' </summary>
    Public Sub Sort(ByVal PropertyName As String, ByVal SortDirection As ListSortDirection) Implements [IBusinessObjectCollection].Sort
      Dim strSortText As String

      strSortText = PropertyName
      If SortDirection = ListSortDirection.Descending Then
        strSortText = strSortText & " DESC"
      ElseIf SortDirection = ListSortDirection.Ascending Then
        strSortText = strSortText & " ASC"
      End If

      If Not SortProperties Is Nothing Then SortProperties.Clear()

      SortProperties.Add(New SortPropertyInfo(PropertyName, SortDirection))

      Sort(strSortText)
    End Sub

    ''' <summary>
    ''' Replaces the sort properties, reorders through SortList, and raises a Reset ListChanged with
    ''' index -1. A Reset tells bound controls to reload the whole list rather than a single item.
    ''' </summary>
    Public Sub Sort(ByVal ParamArray SortPropertyInfo() As ISortPropertyInfo) Implements [IBusinessObjectCollection].Sort
      SortProperties.Clear()
      SortProperties.AddRange(SortPropertyInfo)
      SortList()
      _IsSorted = True

      OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub


    ''' <summary>
    ''' Sets SortProperties as Sort does, but sorts a copy of the items and leaves the collection's
    ''' own order alone. Items are compared through BusinessObject's GetSortKey property descriptor.
    ''' Only the direction of element 0 reaches the comparer, so the array needs at least one entry.
    ''' </summary>
    Public Function GetSortedList(ByVal SortPropertyInfo() As ISortPropertyInfo) As List(Of IBusinessObject) Implements [IBusinessObjectCollection].GetSortedList
      SortProperties.Clear()
      SortProperties.AddRange(SortPropertyInfo)

      Dim property_ As PropertyDescriptor = App.TypeCache.GetProperties(GetType(BusinessObject)).Find("GetSortKey", False)
      Dim comparer As PropertyComparer(Of IBusinessObject) = New PropertyComparer(Of IBusinessObject)(property_, Me.SortProperties(0).SortDirection)
      Dim lst As List(Of IBusinessObject) = New List(Of IBusinessObject)(Me.Items)

      lst.Sort(comparer)
      Return lst

    End Function


    Public Function GetSortedList(ByVal PropertyName As String, ByVal SortDirection As System.ComponentModel.ListSortDirection) As System.Collections.Generic.List(Of IBusinessObject) Implements [IBusinessObjectCollection].GetSortedList
      Dim strSortText As String

      strSortText = PropertyName
      If SortDirection = System.ComponentModel.ListSortDirection.Descending Then
        strSortText = strSortText & " DESC"
      ElseIf SortDirection = System.ComponentModel.ListSortDirection.Ascending Then
        strSortText = strSortText & " ASC"
      End If

      ' Passes a single SortPropertyInfo built from the name and direction.
      Return GetSortedList(New SortPropertyInfo() {New SortPropertyInfo(PropertyName, SortDirection)})
    End Function

#End Region

#Region "Dataset Load"


    ''' <summary>
    ''' Combines the collection's own filter, join-key conditions taken from the parent's row, and
    ''' unless IgnoreContext is set, the org conditions. It returns only the condition text after
    ''' "where ", for example "A = 1" from "... where A = 1", and returns "" when the SQL has no
    ''' "where".
    ''' </summary>
    Private Function GetFilter(ByVal IgnoreContext As Boolean) As String
      Dim strFilter As String
      Dim ctlpair As RelationshipPair
      Dim Filter As New Filter(_Schema)
      If _Filter IsNot Nothing Then Filter.Add(_Filter)

      If _ParentObject IsNot Nothing Then
        For Each ctlpair In _Relationship
          If ctlpair.IsJoinKey Then
            ' For each join-key pair, the target column must equal the parent row's value in the
            ' source column, converted by SQLValue.
            Filter.Add(New FilterItem(ctlpair.TargetProperty, ctlpair.TargetProperty.SQLValue(_ParentObject.SourceRow(ctlpair.SourceProperty.ColumnName))))
          End If
        Next
      End If

      ' The org filters are added only when the schema has the matching column, so tables without
      ' ORG_ID or ORG_UNIT_ID are unaffected.
      If IgnoreContext = False AndAlso UseContextInQuery Then
        ' Here we seamlessly add the org_id and orgunitid filters to ALL queries
        If _Schema.ContainsColumn("ORG_ID") Then
          Filter.Add(New FilterItem(_Schema.Column("ORG_ID"), BusinessContext.OrgId))
        End If
        If _Schema.ContainsColumn("ORG_UNIT_ID") Then
          Filter.Add(New FilterItem(_Schema.Column("ORG_UNIT_ID"), BusinessContext.OrgUnitId))
        End If
      End If

      If Filter.SQL.IndexOf("where") > -1 Then
        strFilter = Filter.SQL.Substring(Filter.SQL.IndexOf("where ") + 6)
      Else
        strFilter = ""
      End If

      ' Any getdate() in the text is replaced by the server's current date, quoted in short date
      ' format.
      If strFilter.IndexOf("getdate()") > -1 Then
        Dim strdate As String = App.ServerDateTime.Date.ToShortDateString
        strFilter = strFilter.Replace("getdate()", "'" & strdate & "'")
      End If

      Return strFilter

    End Function

    ''' <summary>
    ''' Loads the columns of one load priority and merges them into the dataset. It returns early
    ''' when the caller's row already has the marker column set to 1.
    ''' </summary>
    Protected Friend Overridable Sub FillIncrementalPriority(ByVal priority As DatabasePropertyLoadPriority, ByVal caller As BusinessObject)
      Dim x As Integer
      Dim rsRequestSet As IRequestSet
      Dim rsResultSet As IResultSet

      Dim Filter As IFilter = caller.ObjectSqlKey()
      Dim dsResult As DataSet
      Dim tblResult As DataTable
      ' The select list is the priority's columns plus any missing primary-key and filter columns.
      ' The key columns are needed so the merge can match rows.
      Dim colcols As ArrayList = Schema.GetPriorityBasedColumnList(priority)
      If Filter IsNot Nothing Then
        Dim selecttext As String = String.Format("{0} AND {1} = 1", Filter.WhereClause(False), GenerateIncrementalFillColumn(priority))
        If Me._Dataset.Tables(Me.Schema.TableName).Select(selecttext).Length > 0 Then
          Return
        End If
      End If
      For Each pi As IValuePropertyInfo In Me.Schema.PrimaryKey
        If colcols.Contains(pi.ColumnName) = False Then
          colcols.Add(pi.ColumnName)
        End If
      Next

      If Filter IsNot Nothing Then
        For Each fi As IFilterItem In Filter
          If fi.Property IsNot Nothing AndAlso colcols.Contains(fi.Property.ColumnName) = False Then
            colcols.Add(fi.Property.ColumnName)
          End If
        Next
      End If

      Dim strSql As New StringBuilder

      ' The constant "1 as <marker>" gives every merged row the marker that the early-return check
      ' looks for on later calls.
      strSql.Append("Select  " & String.Join(", ", DirectCast(colcols.ToArray(GetType(String)), String())) & ", 1 as " & GenerateIncrementalFillColumn(priority) & Functions.NewLine)
      strSql.Append(FromClause())
      If IncrementalLoadEntireCollection Then
        strSql.AppendLine("where ")
        strSql.Append("(")
        strSql.Append(caller.ObjectSqlKey.WhereClause(False))
        strSql.Append(")")
        For Each bo As BusinessObject In Items
          ' Besides the caller, up to 100 other items not yet filled at this priority are ORed
          ' into the query. This gives at most 101 key conditions per request.
          If bo IsNot caller AndAlso x < 100 AndAlso Not bo.IsIncrementalLevelFilled(priority) Then
            strSql.AppendLine(" OR ")
            strSql.Append("(")
            strSql.Append(bo.ObjectSqlKey.WhereClause(False))
            strSql.Append(")")
            x += 1
          End If
        Next
      Else
        strSql.Append(WhereClause(Filter))
      End If

      rsRequestSet = New RequestSet
      rsRequestSet.Add(New CALNENIX.DataAccess.SimpleRequest(Schema.TableName, strSql.ToString, "__OldReq_" & Schema.TableName))

      rsResultSet = App.GetData(rsRequestSet)
      dsResult = rsResultSet.Unpack

      tblResult = dsResult.Tables(Schema.TableName)

      Utilities.ResetColumnAttributes(Dataset.Tables(Schema.TableName), tblResult)

      ' The result table's primary key is built from the schema's key columns so that Merge
      ' matches incoming rows to existing ones.
      Dim NewPrimaryKey(Schema.PrimaryKey.Count - 1) As DataColumn


      Dim i As Integer = 0
      For Each ty As IPropertyInfo In Me.Schema.PrimaryKey
        NewPrimaryKey(i) = tblResult.Columns(CType(ty, IValuePropertyInfo).ColumnName.ToUpper)
        i += 1
      Next

      tblResult.PrimaryKey = NewPrimaryKey
      ' With preserveChanges False, incoming values overwrite current values of matching rows.
      ' MissingSchemaAction.Add adds the priority and marker columns to the dataset table when
      ' they are absent.
      Me.Dataset.Merge(tblResult, False, System.Data.MissingSchemaAction.Add)
    End Sub
#End Region

#Region "Common Web API Methods"
    ''' <summary>
    ''' Finds the entity by a case-insensitive name match in the service information for the given
    ''' namespace. It throws InvalidEntityException when no entity matches.
    ''' </summary>
    Protected Shared Function GetDataServicesEntity(ByVal EntityName As String, ByVal DataModelNameSpace As String) As ServiceInfoDefinition.Entity
      Dim TheEntity As Entity


      TheEntity = (From c In [Global].ServiceInformation(DataModelNameSpace).Entities
                              Where c.Name.ToLower = EntityName.ToLower).FirstOrDefault

      If TheEntity Is Nothing Then Throw New InvalidEntityException(EntityName)

      Return TheEntity
    End Function

    ''' <summary>
    ''' Finds a property by case-insensitive name and throws InvalidFilterParameterException when
    ''' none matches.
    ''' </summary>
    Protected Shared Function GetDataServicesProperty(ByVal TheEntity As ServiceInfoDefinition.Entity, ByVal PropertyName As String) As ServiceInfoDefinition.Property
      Dim TheProperty As [Property]
      TheProperty = (From c In TheEntity.Properties
                                     Where c.PropertyName.ToLower = PropertyName.ToLower).FirstOrDefault

      If TheProperty Is Nothing Then Throw New InvalidFilterParameterException(PropertyName)
      Return TheProperty
    End Function

    ''' <summary>
    ''' "is null" and "is not null" are mapped by hand because their enum names differ. Other text
    ''' is parsed case-insensitively, and Enum.Parse also accepts numeric text. Text that fails to
    ''' parse, or a Nothing input, ends in the Catch and gives Equals.
    ''' </summary>
    Protected Shared Function GetDataServicesOperator(ByVal Input As String) As CALNENIX.Enumerations.QueryOperatorEnum
      Try
        Select Case Input.ToLower
          Case "is null"
            Return QueryOperatorEnum.Is_Null
          Case "is not null"
            Return QueryOperatorEnum.IsNotNull
          Case Else
            Return [Enum].Parse(GetType(QueryOperatorEnum), Input, True)
        End Select

      Catch ex As Exception
        Return QueryOperatorEnum.Equals
      End Try

    End Function

    ''' <summary>
    ''' Text that does not parse as an ExpressionOperatorEnum name falls back to And.
    ''' </summary>
    Protected Shared Function GetDataServicesExpressionOperator(ByVal Input As String) As ExpressionOperatorEnum
      Try
        Return [Enum].Parse(GetType(ExpressionOperatorEnum), Input, True)

      Catch ex As Exception
        Return ExpressionOperatorEnum.And
      End Try

    End Function

    ''' <summary>
    ''' Walks a dotted path from BOItem, skipping the first segment. For "X.Customer.Address" it
    ''' reads Customer, then Address from that, and returns the container of the last object. A
    ''' single segment returns BOItem's own container. Each value read must convert to
    ''' IBusinessObject. A Nothing at any step gives Nothing.
    ''' </summary>
    Protected Shared Function GetAPIListProperty(ByVal BOItem As IBusinessObject, ByVal PropertyName As String) As IBusinessObjectCollection
      Dim strParts() As String
      Dim ResultList As IBusinessObjectCollection = Nothing
      Dim CurrentObject As IBusinessObject = BOItem

      strParts = PropertyName.Split(".")

      If strParts.Length > 0 Then
        For i As Integer = 1 To strParts.Length - 1
          CurrentObject = CurrentObject.GetPropertyValue(strParts(i))
          If CurrentObject Is Nothing Then Exit For
        Next

      End If

      If Not CurrentObject Is Nothing Then
        ResultList = CurrentObject.Container
      Else
        ResultList = Nothing
      End If


      Return ResultList
    End Function

    ''' <summary>
    ''' Builds one row of values, one per requested result column. The first entity lookup checks
    ''' ResultTableName and throws if it is unknown, although each column then resolves its own
    ''' entity.
    ''' </summary>
    Protected Shared Function BuildDataServicesReturnArray(ByVal BOItem As IBusinessObject, ByVal SearchParams As MilerelApiParams, ByVal EntityGUID As String) As APIReturnValues
      Dim ResultValue As New APIReturnValues
      Dim TheBOPropertyName As String
      Dim TheEntity As Entity = GetDataServicesEntity(SearchParams.ResultTableName, SearchParams.AssemblyName)
      Dim TheProperty As [Property]
      Dim tempList As IBusinessObjectCollection

      For Each Column As ResultColumnType In SearchParams.ResultColumnNames
        If String.IsNullOrEmpty(Column.TableName) Then
          ' A column without a table name is a constant, but it is reported as 1 when the search
          ' is expanding.
          If SearchParams.IsExpanding Then
            ResultValue.Add(New APIReturnValue(Column.ColumnName, 1))
          Else
            ResultValue.Add(New APIReturnValue(Column.ColumnName, Column.ConstantValue))
          End If

        Else
          Select Case Column.ColumnName.ToLower
            Case "entityguid"
              ResultValue.Add(New APIReturnValue(Column.ColumnName, EntityGUID))

            Case Else

              TheEntity = GetDataServicesEntity(Column.TableName, SearchParams.AssemblyName)
              TheProperty = GetDataServicesProperty(TheEntity, Column.ColumnName)
              TheBOPropertyName = TranslateEntityObjectNametoAPIName(TheEntity, TheProperty.APIPropertyName, SearchParams.AssemblyName)

              'The result is ALSO a list
              If TheProperty.APIObjectName.Contains(".") Then
                tempList = GetAPIListProperty(BOItem, TheProperty.APIObjectName)
                If Not tempList Is Nothing AndAlso tempList.Count > 0 Then
                  ResultValue.Add(New APIReturnValue(Column.ColumnName, tempList.Item(0).GetPropertyValue(TheProperty.APIPropertyName)))
                Else
                  ResultValue.Add(New APIReturnValue(Column.ColumnName, Nothing))
                End If
              Else
                ResultValue.Add(New APIReturnValue(Column.ColumnName, BOItem.GetPropertyValue(TheBOPropertyName)))

              End If
          End Select

        End If

      Next

      Return ResultValue
    End Function

    ''' <summary>
    ''' Public entry point that converts a whole collection for a data-services search.
    ''' </summary>
    Public Shared Function DataServicesEntityFromBusinessObjectCollection(ByVal TheBusinessObjectCollection As IBusinessObjectCollection, _
                                                                   ByVal SearchParams As MilerelApiParams, ByVal EntityGUID As String) As APIReturnCollection
      Return BuildDataServicesReturnArray(TheBusinessObjectCollection, SearchParams, EntityGUID)
    End Function

    ''' <summary>
    ''' Walks the collection tree. For each object, rows from its nested collection named after the
    ''' translated entity name are added first. The object itself is added only when this
    ''' collection's name matches the entity name or the second segment of MapPath; for
    ''' "Root.Orders" that segment is "orders".
    ''' </summary>
    Protected Shared Function BuildDataServicesReturnArray(ByVal TheBusinessObjectCollection As IBusinessObjectCollection, _
                                                                   ByVal SearchParams As MilerelApiParams, ByVal EntityGUID As String) As APIReturnCollection
      Dim TheEntity As Entity = GetDataServicesEntity(SearchParams.ResultTableName, SearchParams.AssemblyName)
      Dim BOName As String
      Dim ListValues As New APIReturnCollection(TheBusinessObjectCollection, EntityGUID)

      BOName = TranslateEntityObjectNametoAPIName(TheEntity, TheEntity.Name, SearchParams.AssemblyName)



      For Each Obj As BusinessObject In TheBusinessObjectCollection

        If Obj.Schema(BOName) IsNot Nothing Then
          ListValues.AddRange(BuildDataServicesReturnArray(CType(Obj.Getter(BOName), IBusinessObjectCollection), SearchParams, EntityGUID))
        End If
        ' AndAlso reads MapPath only when the name differs from BOName. In that case MapPath must
        ' contain a dot, or the index 1 lookup fails.
        If TheBusinessObjectCollection.Name.ToLower <> BOName.ToLower AndAlso
          TheBusinessObjectCollection.Name.ToLower <> TheEntity.MapPath.Split(".")(1).ToLower Then
          Continue For
        End If
        ListValues.Add(BuildDataServicesReturnArray(Obj, SearchParams, EntityGUID))
      Next


      Return ListValues
    End Function

    Protected Shared Function GetDataServicesSearchObject(ByVal OrgId As String, ByVal OrgUnitID As String, ByVal TargetCollection As IBusinessObjectCollection) As SearchObject
      Dim SO As SearchObject
      Dim SearchWarnings As Integer, SearchError As Integer

      ' The SearchObject is created for the given org ids and targets the given collection.
      SO = New SearchObject(OrgId, OrgUnitID, False)
      SO.Target = TargetCollection

      Try
        ' The setting is converted to Integer on assignment; a missing one gives 1000 (10000 for
        ' errors), and a non-numeric one throws, is caught, and the search object's own limit is
        ' left as it was.
        SearchWarnings = If(ConfigurationManager.AppSettings("QueryWarningLimitLevel"), "1000")
        SO.WarningLimit = SearchWarnings
      Catch ex As Exception
        SearchWarnings = 1000
      End Try

      Try
        SearchError = If(ConfigurationManager.AppSettings("QueryErrorLimitLevel"), "10000")
        SO.ErrorLimit = SearchError
      Catch ex As Exception
        SearchError = 10000
      End Try

      ' Limits are enforced, and breaches are reported through the two query-limit events.
      SO.EnforceLimits = True

      ' The handlers are shared methods, so they are not tied to any collection instance.
      AddHandler SO.QueryLimitWarning, AddressOf OnQueryLimitWarning
      AddHandler SO.QueryLimitError, AddressOf OnQueryLimitError

      Return SO

    End Function

#End Region

#End Region

  End Class

End Namespace
