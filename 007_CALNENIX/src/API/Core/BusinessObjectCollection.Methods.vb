' Turns database rows into business objects held in this binding list, and builds the SQL text
' used to fetch them. FillList and SynchronizeList create items by reflection from DataRows and
' use GetKey to recognise rows that share a primary key. Both work under _syncObject with
' list-change notifications switched off, then raise one Reset. The query helpers each return one
' fragment (select list, Top, from, where, order by with optional Offset/Fetch paging). Prefetch
' helpers build and merge related-table data for fill control items flagged PreFetch, and
' InsertItem with OnInsertComplete keeps each new object's row in the collection's Table.
Imports System.Reflection
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.Exceptions
Imports TL = Milerel.DataServices.Common


Namespace API.Core

    ''' <summary>
    ''' Implements a persistable, sortable and filterable list of <see cref="IBusinessObject"/>s.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, ITypedList, IXmlSerializable, ISerializable

#Region " Private Methods "

        ''' <summary>
        ''' Appends CALNENIX.DataAccess.LoadRequest objects into the specified RequestSet to retrieve
        ''' pre-fetch data on related objects.
        ''' </summary>
        ''' <param name="oRequestSet"></param>
        ''' <remarks>
        ''' We obtain any properties in the the fill control which have been flagged (PreFetch = True)
        ''' to be pre-fetched, navigate the list property to obtain the relationship and build a request
        ''' object to retrieve the required information in a single database call.
        ''' </remarks>
        Private Sub AppendPrefetchRequests_OLd(ByVal oRequestSet As RequestSet, ByVal oFilter As Filter)
            Dim strSourceTable As String
            Dim iPtr As Integer
            Dim oPropertyInfo As IListPropertyInfo
            Dim oRelationship As IRelationship
            Dim arrProperties As String()
            Dim arrTables As System.Collections.ArrayList
            Dim arrWhereClauses As System.Collections.ArrayList
            Dim strFields As String
            Dim strBuilder As System.Text.StringBuilder
            Dim strBaseTable As String
            Dim strPropertyName As String

            ' Each fill control item flagged PreFetch yields one SimpleRequest, named by its
            ' PropertyPath. Items whose path is not found in _Schema produce no request.
            For Each oFillControlItem As IFillControlItem In Me.FillControl
                If oFillControlItem.PreFetch = True Then
                    oPropertyInfo = _Schema.Find(oFillControlItem.PropertyPath)
                    If Not oPropertyInfo Is Nothing Then
                        oRelationship = oPropertyInfo.Relationship

                        ' The query returns every column of the target table plus a constant
                        ' column named _Filled with the value 1.
                        strFields = String.Format("select {0}.*,'_Filled'=1", oRelationship.TargetSchema.TableName)

                        ' The table list starts with the source and target tables of the full
                        ' path's relationship. The where list starts with the collection's own
                        ' filter and that relationship's join, so related rows are limited to
                        ' those joined to rows the main filter selects.
                        arrTables = New System.Collections.ArrayList()
                        arrTables.Add(oRelationship.SourceSchema.TableName)
                        arrTables.Add(oRelationship.TargetSchema.TableName)
                        arrWhereClauses = New System.Collections.ArrayList
                        arrWhereClauses.Add(oFilter.WhereClause(True))
                        arrWhereClauses.Add(oRelationship.GetJoinClause)

                        ' An item-level filter is added only when it has at least one entry.
                        If Not oFillControlItem.Filter Is Nothing AndAlso oFillControlItem.Filter.Count > 0 Then
                            arrWhereClauses.Add(oFillControlItem.Filter.WhereClause(True))
                        End If

                        ' For a nested path such as A.B.C, the loop walks the shorter prefixes A.B
                        ' and then A. It adds each relationship's tables only once and always adds
                        ' its join, so the from list chains from the collection's table out to the
                        ' final target.
                        arrProperties = oFillControlItem.PropertyPath.Split(CChar("."))
                        If arrProperties.Length > 1 Then
                            iPtr = arrProperties.Length - 2
                            Do While iPtr >= 0
                                strPropertyName = String.Join(".", arrProperties, 0, iPtr + 1)
                                oPropertyInfo = _Schema.Find(strPropertyName)
                                If Not oPropertyInfo Is Nothing Then
                                    oRelationship = oPropertyInfo.Relationship
                                    If Not arrTables.Contains(oRelationship.SourceSchema.TableName) Then
                                        arrTables.Add(oRelationship.SourceSchema.TableName)
                                    End If
                                    If Not arrTables.Contains(oRelationship.TargetSchema.TableName) Then
                                        arrTables.Add(oRelationship.TargetSchema.TableName)
                                    End If
                                    arrWhereClauses.Add(oRelationship.GetJoinClause)
                                End If
                                iPtr -= 1
                            Loop
                        End If

                        ' For example, where clauses W1, J1 and J2 give " where (W1)", then on new
                        ' lines "   and (J1)" and "   and (J2)". The tables are joined by commas
                        ' on the from line.
                        strBuilder = New System.Text.StringBuilder
                        strBuilder.Append(strFields)
                        strBuilder.Append(Global.System.Environment.NewLine)
                        strBuilder.Append("  from ")
                        strBuilder.Append(String.Join(",", DirectCast(arrTables.ToArray(GetType(String)), String())))
                        strBuilder.Append(Global.System.Environment.NewLine)
                        For iPtr = 0 To arrWhereClauses.Count - 1
                            If iPtr > 0 Then
                                strBuilder.Append(Global.System.Environment.NewLine)
                                strBuilder.Append("   and ")
                            Else
                                strBuilder.Append(" where ")
                            End If
                            strBuilder.Append("(")
                            strBuilder.Append(arrWhereClauses(iPtr))
                            strBuilder.Append(")")
                        Next


                        oRequestSet.Add(New SimpleRequest(oFillControlItem.PropertyPath, strBuilder.ToString, Nothing))
                    End If
                End If

            Next

        End Sub


        ''' <summary>
        ''' Used to copy any pre-fetched data into the cache which was not added by the primary query request.
        ''' </summary>
        ''' <param name="oDataset"></param>
        ''' <param name="strTableName"></param>
        ''' <remarks>
        ''' We will call this function for each related table, but we only want to copy
        ''' non-primary data into the cache.
        ''' </remarks>
        Private Sub CopyPrefetchedDataToCache(ByVal oDataset As DataSet, ByVal strTableName As String)
            Dim oPropertyInfo As IListPropertyInfo = Nothing
            Dim oRelationship As IRelationship = Nothing
            Dim oDataTable As DataTable = Nothing

            ' For each PreFetch item, the target table of its relationship is looked up in the
            ' returned dataset. The table named strTableName is skipped, since the primary query
            ' already supplied it.
            For Each oFillControlItem As IFillControlItem In Me.FillControl
                If oFillControlItem.PreFetch = True Then
                    oPropertyInfo = _Schema.Find(oFillControlItem.PropertyPath)
                    If Not oPropertyInfo Is Nothing Then
                        oRelationship = oPropertyInfo.Relationship
                        If strTableName <> oRelationship.TargetSchema.TableName Then
                            oDataTable = oDataset.Tables(oRelationship.TargetSchema.TableName)
                            If Not oDataTable Is Nothing Then
                                ' AddNewColumn returns the table that is merged. If the cache has
                                ' no table of that name, the schema from the shared SchemaCache is
                                ' added first, so the merge lands on the expected structure.
                                oDataTable = AddNewColumn(oDataset, oDataTable.TableName)
                                If Not _Dataset.Tables.Contains(oDataTable.TableName) Then
                                    _Dataset.Tables.Add([Global].App.SchemaCache.GetSchema(oDataTable.TableName))
                                End If
                                ' With preserveChanges False, incoming rows overwrite matching
                                ' cached rows. MissingSchemaAction.Add adds any columns the cached
                                ' table lacks.
                                _Dataset.Merge(oDataTable, False, MissingSchemaAction.Add)
                            End If
                        End If
                    End If
                End If
            Next

            ' The fill control is cleared after all prefetch tables are merged, so its items apply
            ' to this fill only.
            ClearFillControl()

        End Sub

        Private Sub SynchronizeList(ByRef oRows() As DataRow)
            ' arrKeys receives the current items themselves. They are snapshotted before Clear so
            ' they can be re-added once the new rows are loaded.
            Dim arrKeys As ArrayList = New ArrayList()
            Dim oBusinessObjectList As Hashtable
            Dim oPreviousValue As Boolean
            Dim arrArgs(1) As Object
            Dim oAssembly As [Assembly] = Me._ItemType.Assembly
            Dim oBO As BusinessObject
            Dim strKey As String
            Dim bolIsNew As Boolean
            Dim oRow As DataRow

            ' arrArgs is the constructor argument list (collection, row); slot 1 is overwritten
            ' for each row. The item type therefore needs a constructor taking those two values,
            ' which CreateInstance finds with ignoreCase True.
            arrArgs(0) = Me

            ' Notifications are switched off for the rebuild and restored in Finally, even on
            ' error. If they were on before, a single Reset is raised at the end instead of one
            ' event per Add.
            oPreviousValue = Me.RaiseListChangedEvents
            SyncLock _syncObject
                Try
                    Me.RaiseListChangedEvents = False

                    For iPtr As Integer = 0 To Me.Items.Count - 1
                        arrKeys.Add(Me.Items(iPtr))
                    Next
                    ' Clear goes through ClearItems, which marks the collection unfilled and sets
                    ' _IsClearing.
                    Me.Clear()

                    oBusinessObjectList = New System.Collections.Hashtable

                    For Each oRow In oRows
                        strKey = GetKey(oRow)

                        ' Rows sharing the same key text create only one object; the first such
                        ' row wins.
                        If Not oBusinessObjectList.ContainsKey(strKey) Then
                            arrArgs(1) = oRow
                            oBusinessObjectList.Add(strKey, Nothing)

                            oBO = CType(oAssembly.CreateInstance(Me._ItemType.FullName, True, BindingFlags.CreateInstance, Nothing, arrArgs, Nothing, Nothing), BusinessObject)

                            Me.Add(oBO)
                            ' OnFillComplete runs only when IsOnFillCompleteRequired is set, while
                            ' CallFillCompleted runs for every object created here.
                            If Me.IsOnFillCompleteRequired = True Then
                                oBO.CallOnFillComplete()
                            End If

                            oBO.CallFillCompleted()
                        End If
                    Next

                    ' An earlier item is re-added only when its row is neither Deleted nor
                    ' Detached and its key was not among the new rows. Objects whose key matched a
                    ' new row are replaced by the newly created object.
                    For iPtr As Integer = 0 To arrKeys.Count - 1
                        oRow = DirectCast(arrKeys(iPtr), IBusinessObject).SourceRow
                        If oRow.RowState <> DataRowState.Deleted AndAlso oRow.RowState <> DataRowState.Detached Then
                            strKey = GetKey(oRow)

                            If Not oBusinessObjectList.ContainsKey(strKey) Then
                                oBO = DirectCast(arrKeys(iPtr), BusinessObject)
                                bolIsNew = oBO.IsNewObjectFlag
                                ' IsNewObjectFlag is lowered around Add, so InsertItem does not
                                ' run OnInsertComplete and place the row in Table again. The
                                ' object's original flag is restored straight after.
                                oBO.IsNewObjectFlag = False
                                Me.Add(oBO)
                                oBO.IsNewObjectFlag = bolIsNew
                            End If
                        End If
                    Next

                    If oPreviousValue = True Then
                        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
                    End If
                Catch ex As RowNotInTableException
                    Throw New CalnenixException(ex.Message, ex)

                Finally
                    Me.RaiseListChangedEvents = oPreviousValue
                End Try
            End SyncLock

        End Sub

        ''' <summary>
        ''' Now call the UI to populate itself from this collection.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub FillList(ByRef oRows() As DataRow, Optional Append As Boolean = False) Implements IBusinessObjectCollection.FillList
            Dim oBusinessObjectList As Hashtable
            Dim oPreviousValue As Boolean
            Dim arrArgs(1) As Object
            Dim oAssembly As [Assembly] = Me._ItemType.Assembly
            Dim oBO As BusinessObject
            Dim strKey As String

            ' The lock, notification suppression and single Reset follow the same pattern as
            ' SynchronizeList.
            oPreviousValue = Me.RaiseListChangedEvents

            arrArgs(0) = Me

            SyncLock _syncObject
                Try
                    Me.RaiseListChangedEvents = False

                    'reset the search key
                    oBusinessObjectList = New Hashtable

                    For iPtr As Integer = 0 To Me.Items.Count - 1
                        Dim oRow As DataRow = Me.Items(iPtr).SourceRow

                        If oRow.RowState <> DataRowState.Deleted AndAlso oRow.RowState <> DataRowState.Detached Then
                            strKey = GetKey(oRow)
                            If oBusinessObjectList.ContainsKey(strKey) = False Then
                                oBusinessObjectList.Add(strKey, Nothing)
                            End If
                        End If
                    Next

                    'load the search key entries
                    oBusinessObjectList = GetObjectKeys()

                    ' Append mode skips any row whose key already belongs to a live item or to an
                    ' earlier row in oRows, so existing objects and their edits are kept. Example:
                    ' items keyed 1:1 and 1:2, with rows keyed 1:2 and 1:3, add only one object,
                    ' for 1:3.
                    If Append = True Then
                        For Each oRow As DataRow In oRows
                            strKey = GetKey(oRow)
                            If Not oBusinessObjectList.ContainsKey(strKey) Then
                                arrArgs(1) = oRow
                                oBusinessObjectList.Add(strKey, Nothing)

                                oBO = CType(oAssembly.CreateInstance(Me._ItemType.FullName, True, BindingFlags.CreateInstance, Nothing, arrArgs, Nothing, Nothing), BusinessObject)

                                Me.Add(oBO)
                                If Me.IsOnFillCompleteRequired = True Then
                                    oBO.CallOnFillComplete()
                                End If

                                oBO.CallFillCompleted()
                            End If
                        Next

                    Else
                        ' Replace mode turns every row in oRows into a new object with no
                        ' duplicate check. Each row's key is struck from the map of old keys.
                        Me.Clear()

                        For Each oRow As DataRow In oRows
                            strKey = GetKey(oRow)
                            oBusinessObjectList.Remove(strKey)
                            arrArgs(1) = oRow

                            oBO = CType(oAssembly.CreateInstance(Me._ItemType.FullName, True, BindingFlags.CreateInstance, Nothing, arrArgs, Nothing, Nothing), BusinessObject)

                            Me.Add(oBO)
                            If Me.IsOnFillCompleteRequired = True Then
                                oBO.CallOnFillComplete()
                            End If

                            oBO.CallFillCompleted()
                        Next

                        ' The map now holds only rows of old items that had no matching new row.
                        ' These are removed from Table unless their state is Added, so unsaved new
                        ' rows stay. Example: old keys 1:1 and 1:2 with new rows 1:2 and 1:3 leave
                        ' 1:1, whose row is removed unless Added.
                        For Each oRow As DataRow In oBusinessObjectList.Values
                            If oRow.RowState <> DataRowState.Added Then
                                Me.Table.Rows.Remove(oRow)
                            End If
                        Next

                    End If

                    oBusinessObjectList = Nothing

                    If oPreviousValue = True Then
                        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
                    End If
                Catch ex As RowNotInTableException
                    Throw New CalnenixException(ex.Message, ex)

                Finally
                    Me.RaiseListChangedEvents = oPreviousValue
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Maps each live item's key text to its SourceRow, keeping the first row when keys repeat.
        ''' Deleted and Detached rows are skipped, so they never match an incoming row.
        ''' </summary>
        Private Function GetObjectKeys() As Hashtable
            Dim output As Hashtable = New Hashtable
            For iPtr As Integer = 0 To Me.Items.Count - 1
                Dim oRow As DataRow = Me.Items(iPtr).SourceRow
                If oRow.RowState <> DataRowState.Deleted AndAlso oRow.RowState <> DataRowState.Detached Then
                    Dim strKey As String = GetKey(oRow)

                    If Not output.ContainsKey(strKey) Then
                        output.Add(strKey, oRow)
                    End If
                End If
            Next

            Return output
        End Function

        ''' <summary>
        ''' Sort the list in place.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SortList()
            Dim oPropertyComparer As IComparer(Of IBusinessObject)
            Dim oPropertyDescriptor As PropertyDescriptor

            SyncLock _syncObject
                ' Sorting uses the GetSortKey property of BusinessObject rather than the sort
                ' property names, with the direction of the first sort property. SortProperties
                ' must therefore hold at least one entry.
                oPropertyDescriptor = [Global].App.TypeCache.GetProperties(GetType(BusinessObject)).Find("GetSortKey", False)
                oPropertyComparer = New PropertyComparer(Of IBusinessObject)(oPropertyDescriptor, SortProperties(0).SortDirection)
                ' The underlying Items list is sorted in place, bypassing BindingList, so no
                ' ListChanged event is raised here. This relies on Items being a List(Of
                ' IBusinessObject).
                Dim objectAsList As List(Of IBusinessObject) = TryCast(Me.Items, List(Of IBusinessObject))

                objectAsList.Sort(oPropertyComparer)

            End SyncLock

        End Sub

        ''' <summary>
        ''' Used to obtain a unique key for this business object.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetKey(ByVal row As DataRow) As String
            Dim strKey As New System.Text.StringBuilder()
            Dim oObject As Object
            Dim strPart As String


            ' Primary-key values are joined in key order, each written as its length, a colon and
            ' its text, and DBNull parts are written as "~;", so distinct keys give distinct text.
            ' Column names are upper-cased before the row lookup.
            For Each oPropertyInfo As IValuePropertyInfo In Schema.PrimaryKey
                oObject = row(oPropertyInfo.ColumnName.ToUpper)
                If Not TypeOf (oObject) Is DBNull Then
                    If TypeOf (oObject) Is Decimal Then
                        ' Decimals use the invariant culture with full precision and no
                        ' trailing zeros, so the same value always yields the same text.
                        strPart = DirectCast(oObject, Decimal).ToString("G29", System.Globalization.CultureInfo.InvariantCulture)
                    Else
                        strPart = CStr(oObject)
                    End If
                    ' Example: key values 12 and "AB" give "2:122:AB", and 12 followed by DBNull
                    ' gives "2:12~;".
                    strKey.Append(strPart.Length).Append(":").Append(strPart)
                Else
                    strKey.Append("~;")
                End If

            Next
            Return strKey.ToString()
        End Function

        Private Function SelectClause(Optional ByVal oFilter As IFilter = Nothing) As String
            Dim strRet As String

            ' With incremental loading, the select list holds the level 3 priority columns plus
            ' the key, sort, filter and context columns, then a constant 1 column named by
            ' GenerateIncrementalFillColumn. Otherwise every column is selected, with all three
            ' _Filled level columns set to 1. Example: MaximumRows 50 without pagination gives
            ' "Select   Top 50  *, 1 as _FilledLevelOne, ...".
            If Me.EnableIncrementalDataLoad = True Then
                strRet = "Select  " & Me.TopN & String.Join(", ", DirectCast(Me.RequiredSelectColumns(oFilter, Me.Schema.GetPriorityBasedColumnList(Enumerations.DatabasePropertyLoadPriority.load_at_level_3)).ToArray(GetType(String)), String())) & _
                ", 1 as " & GenerateIncrementalFillColumn(Enumerations.DatabasePropertyLoadPriority.load_at_level_3) & Common.Functions.NewLine
            Else
                strRet = "Select  " & TopN() & " *, 1 as _FilledLevelOne, 1 as _FilledLevelTwo, 1 as _FilledLevelThree " & Common.Functions.NewLine()
            End If

            Return strRet
        End Function

        Private Function RequiredSelectColumns(Optional ByVal oFilter As IFilter = Nothing, Optional ByVal arrColumnsToLoad As ArrayList = Nothing) As ArrayList
            Dim arrColumns As ArrayList

            ' Columns are gathered in this order: the given list, the primary key, sort
            ' properties, filter item columns, then OrgId and OrgUnitId. Each name is added once,
            ' compared as an exact string. Example: given Name, with key Id and a sort on Name,
            ' the result is Name, Id.
            arrColumns = New ArrayList()
            If Not arrColumnsToLoad Is Nothing Then
                arrColumns.AddRange(arrColumnsToLoad)
            End If

            For Each oPropertyInfo As IValuePropertyInfo In Me.Schema.PrimaryKey
                If arrColumns.Contains(oPropertyInfo.ColumnName) = False Then
                    arrColumns.Add(oPropertyInfo.ColumnName)
                End If
            Next

            If Me.SortProperties.Count > 0 Then
                For Each oSortProperty As ISortPropertyInfo In Me.SortProperties
                    If _Schema.Contains(oSortProperty.PropertyName) Then
                        ' Sort properties that are not value properties add no column.
                        If CType(_Schema, IPropertyInfoList)(oSortProperty.PropertyName).IsValueType Then
                            Dim oPropertyInfo As IValuePropertyInfo = CType(CType(_Schema, IPropertyInfoList)(oSortProperty.PropertyName), IValuePropertyInfo)
                            If Not oPropertyInfo Is Nothing AndAlso arrColumns.Contains(oPropertyInfo.ColumnName) = False Then
                                arrColumns.Add(oPropertyInfo.ColumnName)
                            End If
                        End If
                    End If
                Next
            End If

            If Not oFilter Is Nothing Then
                'add any filter columns
                For Each oFilterItem As IFilterItem In oFilter
                    ' Filter items with no Property add no column.
                    If Not oFilterItem.Property Is Nothing AndAlso arrColumns.Contains(oFilterItem.Property.ColumnName) = False Then
                        arrColumns.Add(oFilterItem.Property.ColumnName)
                    End If
                Next
            End If

            'our Org and OrgUnitid are in all of our tables
            If [Global].UseContextInQuery Then
                Dim oPropertyInfo As IValuePropertyInfo

                ' OrgId and OrgUnitId are looked up by property name, and are skipped when the
                ' schema yields Nothing for them.
                oPropertyInfo = CType(CType(Me.Schema, IPropertyInfoList)("OrgId"), IValuePropertyInfo)
                If Not oPropertyInfo Is Nothing AndAlso arrColumns.Contains(oPropertyInfo.ColumnName) = False Then
                    arrColumns.Add(oPropertyInfo.ColumnName)
                End If
                oPropertyInfo = CType(CType(Me.Schema, IPropertyInfoList)("OrgUnitId"), IValuePropertyInfo)
                If Not oPropertyInfo Is Nothing AndAlso arrColumns.Contains(oPropertyInfo.ColumnName) = False Then
                    arrColumns.Add(oPropertyInfo.ColumnName)
                End If
            End If

            Return arrColumns
        End Function


        ''' <summary>
        ''' A MaximumRows of 0 or less means no limit. For example, 50 gives " Top 50 ". A paged
        ''' fill takes no Top, as its Offset and Fetch Next limit the rows.
        ''' </summary>
        Private Function TopN() As String
            If Me.MaximumRows > 0 AndAlso Not Me.UsePagination Then
                Return " Top " & Me.MaximumRows.ToString & " "
            Else
                Return ""
            End If
        End Function

        Private Function FromClause() As String
            Return "  from " & _Schema.TableName & Common.Functions.NewLine()
        End Function

        Private Function WhereClause(ByVal oFilter As IFilter) As String
            ' oFilter must not be Nothing. An empty filter gives an empty string rather than a
            ' bare where.
            If oFilter.Count > 0 Then
                Return " where " & oFilter.WhereClause(False) & Common.Functions.NewLine()
            Else
                Return String.Empty
            End If
        End Function

        Private Function OrderByClause() As String
            Dim strResultClause As String

            strResultClause = OrderByList()
            If strResultClause.Length > 0 Then
                ' Paged fills add Offset/Fetch with an offset of (PageNumber - 1) * RowsPerPage.
                ' Example: page 3 with 20 rows per page gives "Offset 40 Rows Fetch Next 20 Rows
                ' Only"; page 1 gives Offset 0.
                If Me.UsePagination = True Then
                    If PageNumber = 1 Then
                        Return " Order By " & strResultClause & " Offset " & (PageNumber - 1).ToString & " Rows Fetch Next " & RowsPerPage.ToString & " Rows Only"
                    Else
                        Return " Order By " & strResultClause & " Offset " & ((PageNumber - 1) * RowsPerPage).ToString & " Rows Fetch Next " & RowsPerPage.ToString & " Rows Only"
                    End If
                Else
                    Return " order by " & strResultClause
                End If
            ElseIf Me.UsePagination = True Then
                ' Offset/Fetch needs an Order By, so with no usable sort column the primary-key
                ' columns are used in ascending order. AppendLine puts each column on its own
                ' line.
                Dim oBuilder As System.Text.StringBuilder

                oBuilder = New System.Text.StringBuilder()

                ' Key entries are cast to the concrete ValuePropertyInfo class here, not the
                ' interface, so every key property must be of that class.
                For Each oPropertyInfo As ValuePropertyInfo In Me.Schema.PrimaryKey
                    If oBuilder.Length > 0 Then
                        oBuilder.Append(",")
                    End If
                    oBuilder.AppendLine(String.Format("{0} {1}", oPropertyInfo.ColumnName, "Asc"))
                Next

                If PageNumber = 1 Then
                    oBuilder.AppendLine(String.Format("Offset {0} Rows Fetch Next {1} Rows Only", (PageNumber - 1).ToString, RowsPerPage.ToString))
                Else
                    oBuilder.AppendLine(String.Format("Offset {0} Rows Fetch Next {1} Rows Only", ((PageNumber - 1) * RowsPerPage).ToString, RowsPerPage.ToString))
                End If

                Return String.Format("Order By {0}", oBuilder.ToString)
            Else
                ' With neither sort columns nor pagination, no order clause is produced.
                Return String.Empty
            End If

        End Function

        Protected Overridable Function OrderByList() As String
            ' Each sort property found in _Schema as a value property adds its column, with "
            ' DESC" when descending and no suffix when ascending; other sort properties are
            ' skipped. Example: columns NAME ascending and DT descending give "NAME,DT DESC". The
            ' method is overridable so subclasses can supply their own list.
            If Me.SortProperties.Count > 0 Then
                Dim oBuilder As New System.Text.StringBuilder()

                'translate the SortProperties list to a string collection
                For iPtr As Integer = 0 To Me.SortProperties.Count - 1
                    If Me._Schema.Contains(Me.SortProperties(iPtr).PropertyName) Then
                        If CType(Me._Schema, IPropertyInfoList)(Me.SortProperties(iPtr).PropertyName).IsValueType Then
                            Dim oPropertyInfo As IValuePropertyInfo

                            If oBuilder.Length > 0 Then
                                oBuilder.Append(",")
                            End If
                            oPropertyInfo = CType(CType(Me._Schema, IPropertyInfoList)(Me.SortProperties(iPtr).PropertyName), IValuePropertyInfo)
                            oBuilder.Append(oPropertyInfo.ColumnName)
                            If Me.SortProperties(iPtr).SortDirection = Enumerations.SortDirection.Descending Then
                                oBuilder.Append(" DESC")
                            End If
                        End If
                    End If
                Next

                Return oBuilder.ToString
            Else
                Return String.Empty
            End If
        End Function

        Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements ComponentModel.ITypedList.GetItemProperties
            'First check the ItemType to see if it is an interface.  If yes, then we will attempt to load the properties
            'from the child business object defined for the interface
            Dim listType As Type = Nothing

            ' With no accessors, the collection's item type supplies the properties. Otherwise the
            ' type of the last accessor's property decides which type's properties are returned.
            If listAccessors Is Nothing OrElse listAccessors.Length = 0 Then
                listType = _ItemType
            Else
                Dim propertyType As Type = listAccessors(listAccessors.Length - 1).PropertyType
                Dim attribs As TypeDescriptorAttribute() = CType(propertyType.GetCustomAttributes(GetType(TypeDescriptorAttribute), True), TypeDescriptorAttribute())
                ' A single TypeDescriptorAttribute on that type names the list type, optionally
                ' namespace-qualified, and is resolved through GetAPIType. If that gives Nothing,
                ' the interface rules below apply.
                If attribs.Length = 1 Then
                    Dim strType As String = attribs(0).ContainedType
                    If attribs(0).TypeNamespace IsNot Nothing Then
                        strType = String.Format("{0}.{1}", attribs(0).TypeNamespace, attribs(0).ContainedType)
                    End If
                    listType = [Global].App.GetAPIType(strType)
                End If
                If listType Is Nothing Then
                    ' Interfaces whose full name ends in icodelist (case-insensitive) map to
                    ' CodeList. Interfaces in CALNENIX.API.Core are used as they are, and other
                    ' interfaces are resolved through GetAPITypeForInterface. A class type is used
                    ' directly.
                    If propertyType.IsInterface Then
                        If propertyType.FullName.ToLower.EndsWith("icodelist") Then
                            'CodeList is a Unique object.  So use the CodeList to Get Properties from.
                            listType = GetType(CodeList)
                        ElseIf propertyType.FullName.StartsWith("CALNENIX.API.Core") Then
                            listType = propertyType
                        Else
                            'Try to Get Type From Interface
                            listType = [Global].App.GetAPITypeForInterface(propertyType)
                        End If
                    Else
                        listType = propertyType
                    End If
                End If

            End If

            'Otherwise use the ItemType to obtain the PropertyDescriptor 
            'collection to return through the ITypedList interface
            Return [Global].App.TypeCache.GetProperties(listType)
        End Function

        Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
            ' The same _Name is returned whatever accessors are passed.
            Return _Name
        End Function


#Region "IDisposable Support"
        Protected Overridable Sub Dispose()
            ' Cleanup clears the items first, then disposes the parent object, the cached dataset
            ' after emptying it, and the validation issues. Only then are the field references
            ' dropped; boolean fields set to Nothing become False.
            Me.Clear()
            If Not _ParentObject Is Nothing Then
                _ParentObject.Dispose()
            End If
            If Not _Dataset Is Nothing Then
                _Dataset.Clear()
                _Dataset.Dispose()
            End If
            If Not _ValidationIssues Is Nothing Then
                _ValidationIssues.Dispose()
            End If

            _Name = Nothing
            _ParentObject = Nothing
            _ListInterface = Nothing
            _ListType = Nothing
            _ItemInterface = Nothing
            _ItemType = Nothing
            _Schemas = Nothing
            _Schema = Nothing
            _Dataset = Nothing
            _Table = Nothing
            _Relationship = Nothing
            _Namespace = Nothing
            _FillMode = Nothing
            _Filter = Nothing
            _IsFilled = Nothing
            _IsClearing = Nothing
            _DisableNew = Nothing
            _DisableAdd = Nothing
            _DisableEdit = Nothing
            _DisableRemove = Nothing
            _Initialized = Nothing
            _IsSorted = Nothing
            _SortProperties = Nothing
            _ValidationIssues = Nothing
            _PendingCommands = Nothing
        End Sub

        Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
            ' IDisposable.Dispose routes to the overridable Dispose, so derived classes can extend
            ' cleanup.
            Dispose()
        End Sub
#End Region

#End Region

#Region " Events "

        ''' <summary>
        ''' Each event here implements the matching IBusinessObjectCollection event, so handlers
        ''' attached through the interface reach these declarations.
        ''' </summary>
        Public Event ChildCollectionChangedEvent As IBusinessObjectCollection.ChildCollectionChangedEventEventHandler Implements IBusinessObjectCollection.ChildCollectionChangedEvent

        Public Event ValidationIssueAdded As IBusinessObjectCollection.ValidationIssueAddedEventHandler Implements IBusinessObjectCollection.ValidationIssueAdded

        Public Event AddressValidationIssueAdded As IBusinessObjectCollection.AddressValidationIssueAddedEventHandler Implements IBusinessObjectCollection.AddressValidationIssueAdded

        Public Event DuplicateCustomerExistsValidationIssueAdded As IBusinessObjectCollection.DuplicateCustomerExistsValidationIssueAddedEventHandler Implements IBusinessObjectCollection.DuplicateCustomerExistsValidationIssueAdded

        Public Event MultipleSolicitorExistsValidationIssueAdded As IBusinessObjectCollection.MultipleSolicitorExistsValidationIssueAddedEventHandler Implements IBusinessObjectCollection.MultipleSolicitorExistsValidationIssueAdded

        Public Event CertificationExpirationIssueAdded As IBusinessObjectCollection.CertificationExpirationIssueAddedEventHandler Implements IBusinessObjectCollection.CertificationExpirationIssueAdded

        Public Event DuplicateCustomerToProspectExistsValidationIssueAdded As IBusinessObjectCollection.DuplicateCustomerToProspectExistsValidationIssueAddedEventHandler Implements IBusinessObjectCollection.DuplicateCustomerToProspectExistsValidationIssueAdded

        Public Event AfterCollectionReset As IBusinessObjectCollection.AfterCollectionResetEventHandler Implements IBusinessObjectCollection.AfterCollectionReset

#End Region

#Region " Protected Methods "

        Protected Sub AddingNewHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles MyBase.AddingNew
            Dim bolPreviousValue As Boolean

            ' Handles BindingList.AddingNew: incremental loading is turned off while BaseCreateNew
            ' builds the object, then restored. The object is flagged new so that InsertItem calls
            ' OnInsertComplete for it.
            bolPreviousValue = EnableIncrementalDataLoad
            EnableIncrementalDataLoad = False
            e.NewObject = BaseCreateNew()
            CType(e.NewObject, BusinessObject).IsNewObjectFlag = True
            EnableIncrementalDataLoad = bolPreviousValue
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As IBusinessObject)
            MyBase.InsertItem(index, item)
            ' Only objects flagged new get OnInsertComplete. Objects without the flag, such as
            ' those SynchronizeList re-adds with the flag lowered, do not have their rows placed
            ' in Table again.
            If item.IsNewObjectFlag Then
                OnInsertComplete(item)
            End If
        End Sub

#End Region

#Region " Overridable Properties and Methods "


        ''' <summary>
        ''' Used to Find an item in the BindingList.  This Method will not be called in 
        ''' the UI unelss the ListSortDescriptor Collection contains values.
        ''' </summary>
        ''' <param name="p"></param>
        ''' <param name="key"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function FindCore(ByVal p As System.ComponentModel.PropertyDescriptor, _
                                              ByVal key As Object) As Integer

            ' Delegates to the IndexOf overload that takes a descriptor and a key;
            ' BindingList.Find reaches this method.
            Return Me.IndexOf(p, key)
        End Function

        ''' <summary>
        ''' Adds a SortDescriptor to a SortDescriptor Collection.
        ''' </summary>
        ''' <param name="p"></param>
        ''' <param name="direction"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ApplySortCore(ByVal p As _
                       System.ComponentModel.PropertyDescriptor, _
                       ByVal direction As _
                       System.ComponentModel.ListSortDirection)

            ' Only the property name is passed on, so the sort is applied through Sort by name.
            Me.Sort(p.Name, direction)
        End Sub

        ''' <summary>
        ''' Returns if the List is Sorted.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property IsSortedCore() As Boolean
            Get
                Return _IsSorted
            End Get
        End Property

        ''' <summary>
        ''' Returns ListSortDirection Ascending if SortProperties contains no values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
            Get
                If SortProperties.Count = 0 Then
                    Return ComponentModel.ListSortDirection.Ascending
                Else
                    Return SortProperties(0).SortDirection
                End If

            End Get
        End Property

        ''' <summary>
        ''' Returns a PropertyDescriptor for the first SortProperty, or Nothing
        ''' if there are no SortProperties.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
            Get
                If SortProperties.Count = 0 Then
                    Return Nothing
                Else
                    ' The descriptor lookup ignores case against the item type's properties, and
                    ' gives Nothing when no property matches the first sort name.
                    Return [Global].App.TypeCache.GetProperties(Me._ItemType).Find(Me.SortProperties.Item(0).PropertyName, True)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns True if the List may be sorted True.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
            Get
                Return True
            End Get
        End Property


        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            ' After the base clear, the collection is marked unfilled and _IsClearing is set to
            ' True.
            Me._IsFilled = False
            Me._IsClearing = True
        End Sub


        Protected Friend Overridable Overloads Sub OnInsertComplete(ByVal value As IBusinessObject)
            Dim oDataRow As DataRow
            Dim oDataTable As DataTable
            Dim idx As Integer
            Try
                ' The object is pointed at this collection before its row is placed in Table.
                value.Container = Me

                'now we need to make sure the current datarow is added to our table
                oDataRow = value.SourceRow
                oDataTable = Me.Table
                'Our child rows can already be linked to the parent table
                'in the UI.  If that is the case then we cannot use the table.import
                'because the import process will clobber the row information and reparent it
                'to a new table.  By just accepting the row values we can maintain the parent change
                If oDataTable Is oDataRow.Table Then
                    'but we only want to add the row once
                    idx = oDataTable.Rows.IndexOf(oDataRow)
                    If idx > -1 Then
                        ' A row already in this table is not added a second time; its pending
                        ' changes are rolled back with RejectChanges instead.
                        oDataTable.Rows(idx).RejectChanges()
                    Else
                        oDataTable.Rows.Add(oDataRow)
                    End If
                Else
                    ' ImportRow copies the row into Table with its values and state. The object's
                    ' SourceRow still refers to the original row.
                    oDataTable.ImportRow(oDataRow)
                End If

                ' CallBuildRow runs only after the row has been placed.
                value.CallBuildRow()
            Catch ex As Exception
                Throw
            End Try
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Removes all of the business objects from the list.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RemoveAll() Implements IBusinessObjectCollection.RemoveAll
            Dim iDelta As Integer

            iDelta = Me.Count()
            If iDelta > 0 Then
                If Me.Relationship Is Nothing OrElse Me.Relationship.RelationshipType <> Enumerations.RelationshipTypeEnum.Many_to_Many Then
                    ' Items are removed from the last index down, so the indexes still to be
                    ' visited stay valid. Many_to_Many collections are left untouched.
                    For iPtr As Integer = iDelta - 1 To 0 Step -1
                        Me.RemoveAt(iPtr)
                    Next
                End If
            End If

        End Sub

#End Region

    End Class

End Namespace
