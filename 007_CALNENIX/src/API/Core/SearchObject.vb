Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports CALNENIX.Enumerations

Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.EventArgs
Namespace API.Core
''' <summary>
''' An instance keeps its parameters, recorded joins and last result table across calls, so a second
''' Search on the same object reuses and extends that state rather than starting over.
''' </summary>
Public Class SearchObject
    Implements ISearchObject

    Private _Target As IBusinessObjectCollection
    Private _Parameters As ISearchPropertyCollection
    Private _Results As DataTable
    ''' <summary>
    ''' Maps each join alias (the concatenated relationship names of a path, such as ShipToCarrier
    ''' for ShipTo.Carrier.Name) to its join criteria text. ResolveProperty fills it and nothing in
    ''' this class clears it, so it grows with every path resolved on this instance.
    ''' </summary>
    Private _Joins As Hashtable
    ''' <summary>
    ''' Maps the same aliases to the real table name, which BuildQueryFromClause writes as "TABLE AS
    ''' alias".
    ''' </summary>
    Private _JoinAliases As Hashtable
    ''' <summary>
    ''' When False, BuildQuery prepends an ORG_ID / ORG_UNIT_ID condition on the target table and
    ''' fills empty auto-added OrganizationId and OrganizationUnitId parameters; when True it
    ''' applies the authorized-organization filter instead.
    ''' </summary>
    Private _IgnoreContext As Boolean
    ''' <summary>
    ''' Defaults to True. In legacy mode AddParameterToWhereClause ORs together later parameters on
    ''' the same property, and the flag is also handed to the parameter collection when it is first
    ''' created.
    ''' </summary>
    Private _IsLegacyMode As Boolean = True

    ''' <summary>
    ''' When True, Search skips the count query entirely, so neither limit event can fire even with
    ''' EnforceLimits set.
    ''' </summary>
    Private _IgnoreCount As Boolean
    ''' <summary>
    ''' When True, BuildQuery does not call BuildQueryEnforceSegmentation, so no SegmentMembers
    ''' parameters are added.
    ''' </summary>
    Private _IgnoreSegmentation As Boolean

    ''' <summary>
    ''' Raised by Search when the count exceeds ErrorLimit; Search then returns 0 without running
    ''' the main query or touching the previous results.
    ''' </summary>
    Public Event QueryLimitError(ByVal sender As Object, ByVal e As QueryLimitErrorEventArgs) Implements ISearchObject.QueryLimitError
    ''' <summary>
    ''' Raised when the count exceeds WarningLimit but not ErrorLimit; a handler that sets Cancel on
    ''' the event args stops the main query.
    ''' </summary>
    Public Event QueryLimitWarning(ByVal sender As Object, ByVal e As QueryLimitWarningEventArgs) Implements ISearchObject.QueryLimitWarning

    ''' <summary>
    ''' Limits are checked only when this is True and IgnoreCount is False.
    ''' </summary>
    Dim _EnforceLimits As Boolean
    Dim _WarningLimit As Integer
    ''' <summary>
    ''' ConstructSQLString overwrites an ErrorLimit of 0 with the application's DefaultMaxQuerySize
    ''' the first time a non-paginated query is built, and the same value also sets the TOP clause.
    ''' </summary>
    Dim _ErrorLimit As Integer
    ''' <summary>
    ''' Built from the constructor's OrgId and OrgUnitId. The segmentation check, persona lookups
    ''' and call topic list use this context, while the context WHERE clause and the segmentation
    ''' values read Target.BusinessContext.
    ''' </summary>
    Private _BusinessContext As BusinessContext

    ''' <summary>
    ''' When True, the main query selects * instead of a column list built from ShowInResults, sort
    ''' and key parameters; count queries still build the column list.
    ''' </summary>
    Private _SelectAllColumns As Boolean = False
    ''' <summary>
    ''' SQL text ANDed onto the WHERE clause at the end of BuildQuery, after join selection, so
    ''' aliases mentioned only here do not cause a join to be added.
    ''' </summary>
    Private _AdditionalSQLFilter As String = String.Empty

    ''' <summary>
    ''' RowsPerPage and PageNumber start at -1, which makes UsePagination False, so a fresh instance
    ''' builds a TOP-limited query.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        _Joins = New Hashtable
        _JoinAliases = New Hashtable
        _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        Me.RowsPerPage = -1
        Me.PageNumber = -1
    End Sub

    ''' <summary>
    ''' Chains to the two-argument constructor, then overrides the legacy flag before the parameter
    ''' collection, which copies the flag when it is created, exists.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String, IsLegacyMode As Boolean)
        Me.New(OrgId, OrgUnitId)
        _IsLegacyMode = IsLegacyMode
    End Sub

    Private _RowsPerPage As Integer
    Private _PageNumber As Integer


    ''' <summary>
    ''' Page size; a value of 0 or less turns pagination off.
    ''' </summary>
    Public Property RowsPerPage As Integer _
    Implements ISearchObject.RowsPerPage

        Get
            Return _RowsPerPage
        End Get
        Set(value As Integer)
            _RowsPerPage = value
        End Set
    End Property

    ''' <summary>
    ''' Page number as used by BuildQuery: 0 and 1 both give the first page, and a negative value
    ''' turns pagination off.
    ''' </summary>
    Public Property PageNumber As Integer _
    Implements ISearchObject.PageNumber

        Get
            Return _PageNumber
        End Get
        Set(value As Integer)
            _PageNumber = value
        End Set
    End Property

    Public ReadOnly Property UsePagination As Boolean _
    Implements ISearchObject.UsePagination
        Get
            ' Example: RowsPerPage 25 with PageNumber 0 paginates at offset 0, while RowsPerPage
            ' 25 with PageNumber -1 falls back to a TOP query.
            If Me.RowsPerPage <= 0 Then
                Return False
            End If
            If Me.PageNumber < 0 Then
                Return False
            End If
            Return True

        End Get
    End Property

    Public Property Target As IBusinessObjectCollection _
    Implements ISearchObject.Target
        Get
            Return _Target
        End Get
        Set(value As IBusinessObjectCollection)
            _Target = value
            ' Resolves column info for parameters already present and adds the primary-key
            ' parameters; parameters added after this are resolved again by Search.
            ResolveProperties()
        End Set
    End Property

    Public ReadOnly Property Parameters As ISearchPropertyCollection _
    Implements ISearchObject.Parameters
        Get
            ' Created lazily with the current IsLegacyMode. Later changes to IsLegacyMode do not
            ' reach an existing collection, although AddParameterToWhereClause reads the flag
            ' live.
            If _Parameters Is Nothing Then
                _Parameters = New SearchPropertyCollection(Me.IsLegacyMode)
            End If
            Return _Parameters
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Bindable(True)> _
    Public ReadOnly Property Results As System.Data.DataView _
        Implements ISearchObject.Results
        Get
            ' Never returns Nothing, because an empty DataTable is created before any search.
            ' Search replaces _Results with a new table, so a DataView obtained earlier keeps
            ' pointing at the old table.
            If _Results Is Nothing Then
                _Results = New DataTable
            End If
            Return _Results.DefaultView
        End Get
    End Property

    ''' <summary>
    ''' Maximum row count accepted before Search raises QueryLimitError; 0 means the application
    ''' default, which is substituted during query build.
    ''' </summary>
    Property ErrorLimit As Integer Implements ISearchObject.ErrorLimit
        Get
            Return _ErrorLimit
        End Get
        Set(value As Integer)
            _ErrorLimit = value
        End Set
    End Property

    ''' <summary>
    ''' SelectAllColumns is used to enforce SQL queries to retrieve all columns of the related table of the given Business Object.
    ''' </summary>
    ''' <remarks>The purpose of this property is to enforce the query to retrieve all columns of the related table as it gets created. 
    ''' It is going to be used only in case that ShowInResults field within AppQueryParameter set to 0 or none in QueryDefinition in AppInterfaceParameter module.</remarks>

    Property SelectAllColumns As Boolean Implements ISearchObject.SelectAllColumns
        Get
            Return _SelectAllColumns
        End Get
        Set(value As Boolean)
            _SelectAllColumns = value
        End Set
    End Property

    ''' <summary>
    ''' Counts above this value, but not above ErrorLimit, raise QueryLimitWarning; with the default
    ''' of 0, any count of 1 or more warns when limits are enforced.
    ''' </summary>
    Property WarningLimit As Integer _
        Implements ISearchObject.WarningLimit
        Get
            Return _WarningLimit
        End Get
        Set(value As Integer)
            _WarningLimit = value
        End Set
    End Property

    Property EnforceLimits As Boolean _
        Implements ISearchObject.EnforceLimits
        Get
            Return _EnforceLimits
        End Get
        Set(value As Boolean)
            _EnforceLimits = value
        End Set
    End Property

    Public Property IgnoreCount As Boolean _
    Implements ISearchObject.IgnoreCount
        Get
            Return _IgnoreCount
        End Get
        Set(value As Boolean)
            _IgnoreCount = value
        End Set
    End Property

    Public Property IgnoreContext As Boolean _
    Implements ISearchObject.IgnoreContext
        Get
            Return _IgnoreContext
        End Get
        Set(value As Boolean)
            _IgnoreContext = value
        End Set
    End Property

    Public Property IgnoreSegmentation As Boolean _
        Implements ISearchObject.IgnoreSegmentation
        Get
            Return _IgnoreSegmentation
        End Get
        Set(value As Boolean)
            _IgnoreSegmentation = value
        End Set
    End Property

    Property IsLegacyMode As Boolean Implements ISearchObject.IsLegacyMode
        Get
            Return _IsLegacyMode
        End Get
        Set(value As Boolean)
            _IsLegacyMode = value
        End Set
    End Property

    Public Sub Reset() Implements ISearchObject.Reset

        If Not _Parameters Is Nothing Then
            For Each searchParameter As ISearchProperty In _Parameters
                ' Only user-visible parameters are restored. The filters that BuildQuery injects
                ' set ShowInQuery to False and so keep their current values.
                If searchParameter.ShowInQuery Then
                    searchParameter.Value = searchParameter.DefaultValue
                End If
            Next
        End If

        If Not _Results Is Nothing Then


            ' Clear removes the rows but keeps the columns, so Results still reports the last
            ' search's schema.
            _Results.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Returns the number of rows loaded, or 0 when a limit event stopped the search, in which case
    ''' _Results is left as it was.
    ''' </summary>
    Public Function Search() As Integer Implements ISearchObject.Search


        ' Resolves again so that parameters added since Target was set get their PropertyInfo and
        ' join aliases before the query is built.
        ResolveProperties()

        If _EnforceLimits AndAlso Not _IgnoreCount Then
            ' BuildQuery(True) wraps the query as Select Count(*) From (...) CountTable. Without
            ' pagination the inner query keeps its TOP. With ErrorLimit 500 and the plus-one flag
            ' set, 10,000 matching rows count as 501, which still exceeds 500 and triggers the
            ' error event.
            Dim CountStatement = BuildQuery(True)

            Dim countRequestSet As New RequestSet
            countRequestSet.Add(New SimpleRequest("Search", CountStatement, Nothing))
            Dim resultSet As IResultSet = [Global].App.GetData(countRequestSet)
            ' Reads the single count cell of the first table. This comparison runs after
            ' BuildQuery(True), so when pagination is off an ErrorLimit of 0 has already been
            ' replaced by the default.
            Dim Result As Integer = CInt(resultSet.Unpack.Tables(0).Rows(0)(0))
            If Result > _ErrorLimit Then
                RaiseEvent QueryLimitError(Me, New QueryLimitErrorEventArgs(Result, _ErrorLimit))
                ' Exit Function leaves the Integer return at its default of 0.
                Exit Function
            ElseIf Result > _WarningLimit Then
                Dim e As New QueryLimitWarningEventArgs(Result, _WarningLimit, True)
                RaiseEvent QueryLimitWarning(Me, e)
                If e.Cancel Then
                    Exit Function
                End If
            End If
        End If

        ' Building again re-runs the injected filters. The segmentation and user-organization
        ' steps check Parameters.Contains and update existing entries rather than adding
        ' duplicates.
        Dim statement = BuildQuery()

        Dim requestSet1 As New RequestSet
        requestSet1.Add(New SimpleRequest("Search", statement, Nothing))
        Dim resultSet1 As IResultSet = [Global].App.GetData(requestSet1)

        ' Only the first table of the result set is kept.
        _Results = resultSet1.Unpack.Tables(0)

        ' Must run before GetObjectKey is used, because key lookup reads columns by PropertyName
        ' rather than by SQL alias.
        ResetColumnNameToAPIProperties()

        Return _Results.Rows.Count

    End Function

    ''' <summary>
    ''' Maps SQL result columns back to parameter PropertyNames. Columns are named by the aliases
    ''' from AddParameterToSelectClause (Caption, or Caption plus a numeric suffix when that name is
    ''' taken). Each parameter claims the first unclaimed column whose name equals its Heading, its
    ''' Caption, or Caption 1 to Caption 10, renames it to PropertyName and keeps a display caption.
    ''' </summary>
    Private Sub ResetColumnNameToAPIProperties()
        ' Holds hash codes of columns already renamed, so a later parameter with the same caption
        ' cannot claim the same column.
        Dim resultColumns As New ArrayList
        For Each parameter As SearchProperty In Me.Parameters
            Dim isSet As Boolean
            Dim resultColumn As DataColumn
            Dim propertyName As String = parameter.PropertyName
            For Each resultColumn In _Results.Columns
                isSet = False
                If resultColumns.IndexOf(resultColumn.GetHashCode) < 0 Then 'Loop should stop if Column has been reset.
                    If resultColumn.ColumnName = parameter.Heading Then
                        resultColumn.ColumnName = propertyName
                        resultColumn.Caption = parameter.Heading
                        isSet = True
                    ElseIf resultColumn.ColumnName = parameter.Caption Then
                        resultColumn.ColumnName = propertyName
                        resultColumn.Caption = parameter.Caption
                        isSet = True
                    Else
                        ' Example: two parameters captioned Name on different properties are
                        ' selected as 'Name' and 'Name 1', and the second matches here with cnt =
                        ' 1. Suffixes above 10 are not recognized.
                        For cnt As Integer = 1 To 10
                            If resultColumn.ColumnName = parameter.Caption & " " & cnt.ToString Then
                                ' Saves the caption first, because a DataColumn whose Caption was
                                ' never set reports its ColumnName, which is about to change.
                                Dim originalCaption As String = resultColumn.Caption
                                resultColumn.ColumnName = propertyName
                                resultColumn.Caption = originalCaption
                                isSet = True
                                Exit For
                            End If
                        Next
                    End If
                    If isSet Then
                        resultColumns.Add(resultColumn.GetHashCode)
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing before any search, or for an index outside 0 to Rows.Count - 1.
    ''' </summary>
    Public Function GetObjectKey(RowIndex As Integer) As IObjectKey _
    Implements ISearchObject.GetObjectKey
        If _Results Is Nothing Then
            Return Nothing
        Else
            If RowIndex < 0 OrElse RowIndex >= _Results.Rows.Count Then
                Return Nothing
            Else
                Return GetObjectKey(_Results.Rows(RowIndex))
            End If
        End If
    End Function

    Public Function GetObjectKey(row As DataRow) As IObjectKey _
    Implements ISearchObject.GetObjectKey
        Dim key As ObjectKey
        If _Results Is Nothing Then
            Return Nothing
        Else
            ' Builds one key part per primary-key property, in schema order. Each part is read
            ' from the row column named after the PropertyName of the parameter stored under that
            ' key property's name. ResolveProperties adds that parameter, and BuildQuery puts key
            ' columns in the select list.
            Dim propertyInfos = _Target.Schema.PrimaryKey
            key = New ObjectKey(propertyInfos.Count)
            For i As Integer = 0 To _Target.Schema.PrimaryKey.Count - 1
                key.KeyParts(i) = CStr(row(_Parameters(propertyInfos(i).Name).PropertyName))
            Next
            Return key
        End If
    End Function

    ''' <summary>
    ''' Must run after Target is set; with no Target, reading _Target.Schema raises a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub ResolveProperties()
        For Each propertyInfo As IValuePropertyInfo In _Target.Schema.PrimaryKey
            If Not Parameters.Contains(propertyInfo.Name) Then
                ' Every primary-key property gets a parameter, keyed by its property name, so
                ' GetObjectKey can find the key columns.
                Me.Parameters.Add(New SearchProperty(propertyInfo, True))
            End If
        Next

        'need to resolve columns
        'because I need to alias the tables in the join
        'if I alias the join, I cannot resolve the columns
        Dim schema = _Target.Schema
        For Each parameter As ISearchProperty In Parameters
            If parameter.PropertyInfo Is Nothing Then
                ' Group operands only mark grouping in WHERE and carry no property path, so they
                ' are left without PropertyInfo.
                If Not CType(parameter, SearchProperty).IsGroupOperand Then
                    parameter.PropertyInfo = ResolveProperty(schema, parameter.PropertyName)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' This method analyzes the provided property path and generates Join statements
    ''' </summary>
    ''' <param name="Schema">First Schema to starting to resolve the property path</param>
    ''' <param name="Path">Period delimted property path</param>
    Private Function ResolveProperty(Schema As ISchema, Path As String) As IValuePropertyInfo

        ' The full path, split on dots, is passed down unchanged so that each recursion level can
        ' rebuild its join alias from the start of the path.
        Return ResolveProperty(Schema, Path, Path.Split("."c))

    End Function

    ''' <summary>
    ''' Example with Path ShipTo.Carrier.Name on the target schema: the first call records join
    ''' alias ShipTo with the target table as its source and recurses with Carrier.Name on ShipTo's
    ''' schema. That call records alias ShipToCarrier with source alias ShipTo and recurses with
    ''' Name, which returns the column's property info.
    ''' </summary>
    Private Function ResolveProperty(Schema As ISchema, Path As String, OriginalPath As String()) As IValuePropertyInfo

        'Path can be something like Orders.Shipments.CarrierCode.CarrierName
        '1. Reading this path from left to right the table originally being searched upon is the orders table
        '   so that serves as the starting schema object
        'Figure out the related property, such as "Shipments"
        'Determine the join criteria between orders and this related property.  Use the relationship information
        'to determine the join type (master/detail)
        'Repeat the process until a property that represents a column in the database is found
        'This is the reason this is a recursive function

        Dim [Alias] As String = String.Empty
        ' Splits into at most two parts: the first relationship or column name, and the rest of
        ' the path untouched.
        Dim pathElements = Path.Split(".".ToCharArray, 2)
        If pathElements.Length = 1 Then
            'we have reached the end of our path and now know that the search property points at a column
            'if this column is not found in the schema it is possible that it is refering to an entity key
            'which does not directly map to a single database column.  
            Dim propertyInfo As IValuePropertyInfo = CType(CType(Schema, IPropertyInfoList)(pathElements(0)), IValuePropertyInfo)
            ' A final segment that is not a value property of this schema stops resolution with an
            ' exception naming it.
            If propertyInfo Is Nothing Then
                Throw New Exception(String.Format("Invalid property name: {0}", pathElements(0)))
            End If
            Return propertyInfo
        Else
            'This is a pointer to another entity
            'Retrieve the correct relationship and generate a join statement
            Dim listPropertyInfo = CType(Schema.Relationships(pathElements(0)), IListPropertyInfo)
            ' Relationships are looked up by the same segment name, and an unknown name throws
            ' rather than skipping the parameter.
            If listPropertyInfo Is Nothing Then
                Throw New Exception(String.Format("Invalid property name: {0} of path {1}", pathElements(0), pathElements(1)))
            Else
                Dim relationship As IRelationship = listPropertyInfo.Relationship
                ' Only unresolved relationships get their schemas set; the target schema comes
                ' from the application, looked up by the relationship's target collection
                ' interface.
                If relationship.SchemaResolved = False Then
                    'This hasn't been resolved at both ends of the gate, we need to provide the target schema
                    'this is meant to prevent circular references from blowing out the stack
                    relationship.SourceSchema = Schema
                    relationship.TargetSchema = [Global].App.GetCollectionSchema(listPropertyInfo.Relationship.TargetCollectionInterface)

                End If
                ' The real source table is the default join source, used when the current segment
                ' is the first one in the path.
                Dim sourceTableName As String = relationship.SourceSchema.TableName

                ' Builds the alias by concatenating the original path segments up to and including
                ' the current one. Each earlier prefix becomes the source alias, so the join for
                ' Carrier in ShipTo.Carrier.Name refers to ShipTo rather than to a table name.
                For Each pathElement In OriginalPath
                    [Alias] &= pathElement
                    If pathElement = pathElements(0) Then
                        Exit For
                    End If
                    sourceTableName = [Alias]
                Next

                ' A parameter path that produces an alias already recorded reuses that join, so
                ' parameters on ShipTo.X and ShipTo.Y share one join.
                If Not _Joins.Contains([Alias]) Then
                    _Joins.Add([Alias], relationship.GetJoinClase(sourceTableName, [Alias]))
                    _JoinAliases.Add([Alias], relationship.TargetSchema.TableName)
                End If
                'For a relationship TM.ORDER.Shipments, ElementArray(1) would be ShipTo.Carrier.Location.CarrierName
                Return ResolveProperty(relationship.TargetSchema, pathElements(1), OriginalPath)
            End If

        End If


    End Function


    ''' <summary>
    ''' Returns the organization filter for the target table, with the OrgId and OrgUnitId of
    ''' Target.BusinessContext written as quoted literals against TABLE.ORG_ID and
    ''' TABLE.ORG_UNIT_ID. It returns an empty string when the table is excluded or has neither
    ''' column.
    ''' </summary>
    Private Function BuildQueryApplyContext() As String
        Dim builder As New StringBuilder

        'the customer table has ORG_ID and ORG_UNIT_ID in the PK but they are not used from here
        If (Not _Target.Schema.TableName.ToString.ToUpper = "CUSTOMER" AndAlso
            Not _Target.Schema.TableName.ToString.ToUpper = "APP_INTERFACE_PARAMETER") Then
            If _Target.Schema.ContainsColumn("ORG_ID") Then
                builder.Append(String.Concat(_Target.Schema.TableName, ".", _Target.Schema.Column("ORG_ID").ColumnName))
                builder.Append(" = ")
                builder.Append(" '")
                ' Single quotes in the value are doubled so the value stays inside the SQL
                ' literal.
                builder.Append(Replace(_Target.BusinessContext.OrgId, "'", "''"))
                builder.Append("' ")
            End If
            If _Target.Schema.ContainsColumn("ORG_UNIT_ID") Then
                ' AND is added only when ORG_ID was written, so a table that has only ORG_UNIT_ID
                ' gets a single condition.
                If builder.Length > 0 Then
                    builder.Append("  AND ")
                End If
                builder.Append(String.Concat(_Target.Schema.TableName, ".", _Target.Schema.Column("ORG_UNIT_ID").ColumnName))
                builder.Append(" = ")
                builder.Append(" '")
                builder.Append(Replace(_Target.BusinessContext.OrgUnitId, "'", "''"))
                builder.Append("' ")
            End If
        End If
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Modifies the search object to enforce role based customer segmentation.
    ''' </summary>
    Private Sub BuildQueryEnforceSegmentation()
        ' Does nothing unless segmentation is enforced for this object's own BusinessContext.
        If Not [Global].IsSegmentationEnforced(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
            Exit Sub
        End If

        ' Each listed table names the relationship path or paths that lead to an entity with
        ' SegmentMembers; tables not listed get no segmentation filter.
        Dim tableName As String = _Target.Schema.TableName.ToString.ToUpper()
        If tableName = "CUSTOMER" Then
            ' An empty name means the target itself owns SegmentMembers.
            BuildCustomerSegmentationFilter("")
        ElseIf tableName = "ORDER_MASTER" Then
            ' Orders are filtered on both the ship-to and the bill-to customer.
            BuildCustomerSegmentationFilter("ShipToCustomer")
            BuildCustomerSegmentationFilter("BillToCustomer")
        ElseIf tableName = "CUS_FACILITY" Then
            BuildCustomerSegmentationFilter("FacilityInfo")
        ElseIf tableName = "CUS_HOUSEHOLD_VW" Then
            BuildCustomerSegmentationFilter("CustomerInfo")
        ElseIf tableName = "CUS_EMPLOYEE_SEARCH_BY_COMPANY_VW" Then
            BuildCustomerSegmentationFilter("EmployeeInfo")
            BuildCustomerSegmentationFilter("EmployerInfo")
        ElseIf tableName = "CUS_ADDRESS_VW" Then
            BuildCustomerSegmentationFilter("Customer")
        ElseIf tableName = "FACILITY_VW" Then
            BuildCustomerSegmentationFilter("FacilityInfo")
        End If

    End Sub

    Private Sub BuildCustomerSegmentationFilter(ListName As String)
        ' Example: ListName ShipToCustomer yields ShipToCustomer.SegmentMembers.SegmentQualifier1,
        ' the matching Qualifier2 path and the SegmentRuleCode path. Resolving these records the
        ' joins ShipToCustomer and ShipToCustomerSegmentMembers.
        Dim sq1Name As String = "SegmentMembers.SegmentQualifier1"
        Dim sq2Name As String = "SegmentMembers.SegmentQualifier2"
        Dim srcName As String = "SegmentMembers.SegmentRuleCode"

        If Not String.IsNullOrEmpty(ListName) Then
            sq1Name = ListName & "." & sq1Name
            sq2Name = ListName & "." & sq2Name
            srcName = ListName & "." & srcName
        End If

        BuildCustomerSegmentationFilterDetails(sq1Name)
        BuildCustomerSegmentationFilterDetails(sq2Name)
        BuildCustomerSegmentationFilterDetails(srcName)
    End Sub

    Private Sub BuildCustomerSegmentationFilterDetails(PropertyPath As String)
        Dim SrcValue As String = "ORG_UNIT"
        ' Qualifier1 must equal the organization id, Qualifier2 the organization unit id, and the
        ' rule code the literal ORG_UNIT; both ids come from Target.BusinessContext.
        If PropertyPath.EndsWith("SegmentQualifier1", StringComparison.CurrentCultureIgnoreCase) Then
            SrcValue = _Target.BusinessContext.OrgId
        ElseIf PropertyPath.EndsWith("SegmentQualifier2", StringComparison.CurrentCultureIgnoreCase) Then
            SrcValue = _Target.BusinessContext.OrgUnitId
        Else
            SrcValue = "ORG_UNIT"
        End If

        ' An existing parameter keeps its operator and only has its value replaced; a new one uses
        ' EqualTo.
        If Parameters.Contains(PropertyPath) Then
            Parameters(PropertyPath).Value = SrcValue
        Else
            Parameters.Add(PropertyPath, QueryOperatorEnum.EqualTo, SrcValue, False, False)
        End If
        ' Resolving here registers the joins for this path, and it must happen before BuildQuery's
        ' parameter loop, which needs PropertyInfo to render the condition.
        Parameters(PropertyPath).PropertyInfo = ResolveProperty(_Target.Schema, PropertyPath)
        Parameters(PropertyPath).Caption = PropertyPath
        Parameters(PropertyPath).UseInQuery = True
        ' Hidden from the query form and from the result columns, but UseInQuery keeps the
        ' condition in WHERE, and Reset leaves it alone because ShowInQuery is False.
        Parameters(PropertyPath).ShowInQuery = False
        Parameters(PropertyPath).ShowInResults = False
    End Sub


    ''' <summary>
    ''' Called only when IgnoreContext is True. Superusers are not restricted; other users searching
    ''' organizations or org units are limited, through UserOrganization, to rows matching their own
    ''' upper-cased user id.
    ''' </summary>
    Private Sub BuildQueryAuthorizedOrganizations()

        If [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
            Exit Sub
        End If

        Dim tableName As String = _Target.Schema.TableName.ToString.ToUpper()
        If tableName = "APP_ORGANIZATION" OrElse tableName = "APP_ORG_UNIT" Then
            If Parameters.Contains("UserOrganization.UserId") Then
                Parameters("UserOrganization.UserId").Value = [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToUpper
            Else
                Parameters.Add("UserOrganization.UserId", QueryOperatorEnum.EqualTo, [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToUpper, False, False)
            End If
            Parameters("UserOrganization.UserId").PropertyInfo = ResolveProperty(_Target.Schema, "UserOrganization.UserId")
            Parameters("UserOrganization.UserId").UseInQuery = True
            Parameters("UserOrganization.UserId").ShowInQuery = False
            Parameters("UserOrganization.UserId").ShowInResults = False
        End If
    End Sub

    ''' <summary>
    ''' For non-superusers, limits CUS_ACTIVITY searches to call topic codes from the CallTopicCode
    ''' list. A search on a specific ActivityCode other than CONTACTTRACKING is left unfiltered.
    ''' </summary>
    Private Sub BuildCustomerActivityFilter()

        If [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
            Exit Sub
        End If
        If Me.Target.Schema.TableName.ToString().ToUpper() = "CUS_ACTIVITY" Then
            If Me.Parameters.Contains("ActivityCode") Then
                ' An empty ActivityCode, or CONTACTTRACKING in any letter case, falls through to
                ' the filter.
                If Me.Parameters("ActivityCode").Value.Length > 0 AndAlso Me.Parameters("ActivityCode").Value.ToUpper() <> "CONTACTTRACKING" Then
                    Exit Sub
                End If
            End If
            ' A hidden CallTopicCode parameter is created once and resolved immediately, so it has
            ' a column and join before the query loop.
            If Not Me.Parameters.Contains("CallTopicCode") Then
                Me.Parameters.Add("CallTopicCode")
                Me.Parameters("CallTopicCode").PropertyInfo = ResolveProperty(_Target.Schema, "CallTopicCode")
                Me.Parameters("CallTopicCode").ShowInQuery = False
                Me.Parameters("CallTopicCode").ShowInResults = False
            End If

            Me.Parameters("CallTopicCode").UseInQuery = True
            ' Forced to an IN list whatever operator the user chose.
            Me.Parameters("CallTopicCode").Operator = QueryOperatorEnum.ListEquals

            ' Walks backwards so that removing an item does not shift the indexes still to be
            ' visited.
            For i = Me.Parameters.Count - 1 To 0 Step -1
                If Me.Parameters(i).PropertyName = "CallTopicCode" AndAlso (CType(Me.Parameters(i), SearchProperty).Key <> "CallTopicCode") Then
                    'Source Table reflects only those rows that belong to the current user. If there are more than 1 CallTopicCode Filters, then ignore others.
                    'Keeping the last property and remove all other properties with "CallTopicCode" as their Property Names.
                    Me.Parameters.Remove(Me.Parameters.Item(i))
                End If
            Next
            Dim Token As SearchProperty
            ' A single code (no comma, or only a leading one) is narrowed to that code if it is in
            ' the list; otherwise the full list is used. Example: value X, with list codes A and
            ' X, becomes X, while value A,B becomes the full list.
            If Me.Parameters("CallTopicCode").Value.Length > 0 AndAlso (Me.Parameters("CallTopicCode").Value.IndexOf(",") <= 0) Then
                ' If the chosen code is not in the list, GetActivityFilter returns a single space,
                ' so the value stays non-empty and the IN condition is still emitted.
                Me.Parameters("CallTopicCode").Value = GetActivityFilter(Me.Parameters("CallTopicCode").Value).ToString
            Else
                Me.Parameters("CallTopicCode").Value = GetActivityFilter("").ToString
                ' This IsNull token has an empty Value, so BuildQuery's loop does not emit it on
                ' its own. It reaches the SQL only when legacy-mode OR merging in
                ' AddParameterToWhereClause picks it up as a later parameter with the same
                ' PropertyName, which ORs an is null test onto the IN condition.
                Token = New SearchProperty(ResolveProperty(_Target.Schema, "CallTopicCode"), False)
                With Token
                    .ShowInQuery = False
                    .ShowInResults = False
                    .UseInQuery = True
                    .Operator = QueryOperatorEnum.IsNull
                    .Value = ""
                End With
                Me.Parameters.Add(Token)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Gets all the Activity Type Codes that are marked as Sensitive from lookup table CallTopicCode
    ''' </summary>
    ''' <param name="CallTypeCode">Specific Sensitive Activity Code</param>
    Private Function GetActivityFilter(Optional ByVal CallTypeCode As String = "") As StringBuilder
        ' Returns the codes of the CallTopicCode list for this BusinessContext as a comma list:
        ' all of them when CallTypeCode is empty, otherwise only an exact match.
        Dim CallTopics As CallTopicCode
        Dim ActivityFilter As StringBuilder = New StringBuilder
        CallTopics = New CallTopicCode(CType(Me.BusinessContext, BusinessContext))
        For i As Integer = 0 To CallTopics.List.Count - 1
            If String.IsNullOrEmpty(CallTypeCode) OrElse (CallTopics.List.Item(i).Code.ToString() = CallTypeCode) Then
                If ActivityFilter.Length > 0 Then
                    ActivityFilter.Append(",")
                End If
                ActivityFilter.Append(CallTopics.List.Item(i).Code)
            End If
        Next
        ' An empty result becomes one space, keeping the parameter value non-empty so BuildQuery
        ' still adds the IN condition instead of dropping the filter.
        If ActivityFilter.Length <= 0 Then
            ActivityFilter.Append(" ")
        End If
        Return ActivityFilter
    End Function
    ''' <summary>
    ''' Assembles the text as SELECT [DISTINCT] [TOP n] list FROM ... WHERE ... ORDER BY .... With
    ''' DoCount, the whole statement becomes a derived table named CountTable under Select Count(*),
    ''' and ORDER BY is left out.
    ''' </summary>
    Private Function ConstructSQLString(OrderByClause As StringBuilder, WhereClause As StringBuilder, FromClause As StringBuilder, SelectClause As StringBuilder, DoCount As Boolean) As String

        Dim mainBuilder As New StringBuilder
        Dim writer As New IO.StringWriter(mainBuilder)
        If DoCount Then
            writer.WriteLine(" Select Count(*)")
            writer.WriteLine(" From (")
        End If

        ' DISTINCT is used only with an explicit column list; the * form used with
        ' SelectAllColumns is not distinct.
        If SelectClause.Length > 0 Then
            writer.Write("Select Distinct ")
        Else
            writer.Write("Select ")
        End If

        ' TOP applies only without pagination; paginated queries use the OFFSET/FETCH text that
        ' BuildQuery appends to ORDER BY instead.
        If Not Me.UsePagination Then
            writer.Write(" Top ")
            ' Side effect: a zero ErrorLimit is stored back as the application default, so later
            ' Search comparisons use that value too.
            If Me._ErrorLimit = 0 Then
                Me._ErrorLimit = [Global].App.ApplicationRuntimeParameters.DefaultMaxQuerySize
            End If
            ' Example: ErrorLimit 500 fetches TOP 501, which lets the count query see that the
            ' limit was exceeded; with the flag off it fetches TOP 500.
            If _ApplyDefaultMaxQuerySizePlusOneToErrorLimit Then
                writer.Write(Me._ErrorLimit + 1)
            Else
                writer.Write(Me._ErrorLimit)
            End If
            writer.Write(" ")
        End If

        If SelectClause.Length > 0 Then
            writer.WriteLine(SelectClause.ToString)
        Else
            writer.WriteLine("*")

        End If

        writer.Write(" From ")
        writer.WriteLine(FromClause.ToString)


        If WhereClause.Length > 0 Then
            writer.Write(" Where ")
            writer.WriteLine(WhereClause.ToString)
        End If
        ' ORDER BY is dropped in count mode, and with it any OFFSET/FETCH text it carries.
        If Not DoCount AndAlso OrderByClause.Length > 0 Then
            writer.Write(" Order By ")
            writer.WriteLine(OrderByClause)
        End If
        If DoCount Then
            writer.WriteLine(") CountTable")
        End If
        writer.Close()
        Return mainBuilder.ToString

    End Function

    ''' <summary>
    ''' Appends one parameter's condition to WhereClause, preceded by its expression operator.
    ''' CompoundBuilder is a scratch buffer shared across calls and cleared first. In legacy mode,
    ''' each later parameter on the same PropertyName that has a value, or uses IsNull, and whose
    ''' operator is not a range operator, is ORed in, and its Key is recorded so BuildQuery does not
    ''' add it again.
    ''' </summary>
    Private Sub AddParameterToWhereClause(oParameter As SearchProperty,
            CompoundBuilder As StringBuilder,
            WhereClause As StringBuilder,
            UsedPropertyNames As Hashtable,
            CurrentParameterIndex As Integer)

        Dim hasOr As Boolean
        CompoundBuilder.Length = 0

        CompoundBuilder.Append(GetWhereExpression(oParameter, True))

        If IsLegacyMode Then
            Dim oCurrentParameter As ISearchProperty
            hasOr = False
            For i As Integer = CurrentParameterIndex + 1 To _Parameters.Count - 1
                oCurrentParameter = _Parameters(i)
                If oCurrentParameter.PropertyName = oParameter.PropertyName AndAlso (oCurrentParameter.Value <> "" OrElse oCurrentParameter.Operator = QueryOperatorEnum.IsNull) Then
                    If Not IsCompoundOperator(oCurrentParameter.Operator) Then
                        hasOr = True
                        CompoundBuilder.Append(" OR ")
                        CompoundBuilder.Append(GetWhereExpression(_Parameters(i), True))
                        UsedPropertyNames.Add(CType(_Parameters(i), SearchProperty).Key, Nothing)
                    End If
                End If
            Next
            ' Example: two Status parameters with different values become one parenthesized pair
            ' of conditions joined by OR.
            If hasOr Then
                CompoundBuilder.Insert(0, "(")
                CompoundBuilder.Append(")")

            End If

        End If

        ' The operator goes in before the compound text so that it joins this condition to
        ' whatever WhereClause already holds.
        AppendExpressionOperator(oParameter, WhereClause)
        WhereClause.Append(CompoundBuilder.ToString)

    End Sub

    ''' <summary>
    ''' Inserts the parameter's expression operator before any trailing open parentheses, so a group
    ''' opened just before this condition reads "AND (cond" rather than "( AND cond". If WhereClause
    ''' is empty or holds only open parentheses, the loop leaves i at -1 and no operator is written,
    ''' so the first condition has no leading connector.
    ''' </summary>
    Private Sub AppendExpressionOperator(oParameter As SearchProperty, WhereClause As StringBuilder)
        Dim i As Integer = WhereClause.Length - 1
        For i = WhereClause.Length - 1 To 0 Step -1
            Dim c = WhereClause(i)
            If CStr(c) <> "(" Then
                Exit For
            End If
        Next
        If i > -1 Then
            WhereClause.Insert(i + 1, " " & oParameter.GetExpressionOperatorString & " ")
        End If

    End Sub

    ''' <summary>
    ''' Adds a SELECT expression under a unique alias. Aliases holds every alias used, and
    ''' PropertyAliases holds PropertyName|alias pairs. The same property under the same caption is
    ''' skipped as already selected, while a different property whose caption is taken tries Caption
    ''' 1, Caption 2 and so on.
    ''' </summary>
    Private Sub AddParameterToSelectClause(oParameter As SearchProperty,
                                            SelectClause As StringBuilder,
                                            PropertyAliases As Hashtable,
                                            Aliases As Hashtable)
        Dim caption As String
        Dim PropertyKey As String
        Dim SelectExpression As String
        Dim cnt As Integer = 0
        caption = oParameter.Caption
        While True
            PropertyKey = oParameter.PropertyName & "|" & caption
            If Aliases.ContainsKey(caption) Then
                If PropertyAliases.ContainsKey(PropertyKey) Then
                    Exit While
                End If
                cnt += 1
                caption = oParameter.Caption & " " & cnt.ToString
            Else
                SelectExpression = GetSelectExpression(oParameter, caption)
                ' A parameter without a resolvable column adds nothing and reserves no alias.
                If SelectExpression.Length > 0 Then

                    If SelectClause.Length > 0 Then
                        SelectClause.Append(", ")
                    End If
                    SelectClause.Append(SelectExpression)
                    Aliases.Add(caption, Nothing)
                    PropertyAliases.Add(PropertyKey, Nothing)
                End If
                Exit While
            End If
        End While

    End Sub

    ''' <summary>
    ''' True when the alias appears in either clause, ignoring case, followed by a dot and preceded
    ''' by a space, comma, equals sign, open parenthesis or the start of the text. Example: alias
    ''' ShipTo matches " ShipTo.NAME" but not "ShipToCarrier.NAME", because the dot must follow the
    ''' alias immediately.
    ''' </summary>
    Private Function JoinRequired(tableName As String, WhereClause As String, Optional ByVal SelectClause As String = "") As Boolean
        Dim tableNameRegEx As New Regex(String.Format("([ ,=,(]|^){0}\.", tableName), RegexOptions.IgnoreCase)
        If Not tableNameRegEx.Match(WhereClause).Success AndAlso Not tableNameRegEx.Match(SelectClause).Success Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the target table and the needed aliased tables into FromClause as a comma-separated
    ''' list, and returns the matching join criteria ANDed together, which BuildQuery adds to WHERE.
    ''' </summary>
    Private Function BuildQueryFromClause(FromClause As StringBuilder, WhereClause As String, SelectClause As String) As String

        '
        'Two step algorithm
        '1)  List all of the joins that are used in the WhereClause
        '2)  Go back through all of the joins that were originally added to the search object

        Dim requiredJoins As New ArrayList
        Dim additionalJoins As New ArrayList


        ' The target table is always first and unaliased, which is why single-segment paths use
        ' the table name as their alias.
        FromClause.Append(_Target.Schema.TableName)

        For Each aliasTableNames As String In _Joins.Keys
            If JoinRequired(aliasTableNames, WhereClause, SelectClause) Then
                requiredJoins.Add(aliasTableNames)
            End If
        Next

        'in the innner loop we need to ensure we are not adding a table to the additional joins which
        'is being reference by a required join.  When a join is added to the additional join collection
        'the join criteria needs to be amended

        For Each aliasTableNames As String In _Joins.Keys
            For Each requiredJoin As String In requiredJoins
                ' This check depends only on the outer alias, so a required join leaves the inner
                ' loop at once.
                If requiredJoins.IndexOf(aliasTableNames) > -1 Then Exit For 'this is a required join
                If additionalJoins.IndexOf(aliasTableNames) > -1 Then GoTo nextName
                ' An alias used inside a required join's criteria is pulled in as an additional
                ' join; only the criteria of joins found in step one are searched.
                If JoinRequired(aliasTableNames, CStr(_Joins(requiredJoin)), "") Then
                    additionalJoins.Add(aliasTableNames)
                End If
            Next
nextName:
        Next

        requiredJoins.AddRange(additionalJoins)


        Dim joinCriteria As New StringBuilder
        For Each namedJoin As String In requiredJoins
            FromClause.Append(", ")
            ' Example: alias ShipTo whose recorded table is T is written as "T AS ShipTo".
            Dim tableAndName As String = CStr(_JoinAliases(namedJoin) & " AS " & namedJoin)
            FromClause.Append(tableAndName)
            If joinCriteria.Length > 0 Then
                joinCriteria.Append("  AND ")
            End If
            joinCriteria.Append(_Joins(namedJoin))
        Next
        Return joinCriteria.ToString

    End Function

    ''' <summary>
    ''' Builds the full SQL text in a fixed order. The injected filters run first so their
    ''' parameters join the loop, followed by the per-parameter SELECT, WHERE and sort work and then
    ''' the context criteria. Join selection comes next because it must see the finished WHERE and
    ''' SELECT text, then ORDER BY or paging, and finally AdditionalSQLFilter.
    ''' </summary>
    Private Function BuildQuery(Optional ByVal DoCount As Boolean = False) As String
        Dim joins As Hashtable
        Dim joinParam As String
        Dim propertyAliases As Hashtable
        Dim usedPropertyNames As Hashtable
        Dim optionalJoinCriteria As String

        Dim selectClause As New StringBuilder
        Dim fromClause As New StringBuilder
        Dim orderBy As New StringBuilder
        Dim whereCriteria As New StringBuilder
        Dim aliases As Hashtable
        Dim sortArray As New ArrayList
        Dim arrayPosition As Integer
        Dim CompoundBuilder As New StringBuilder

        joins = New Hashtable
        aliases = New Hashtable
        propertyAliases = New Hashtable
        usedPropertyNames = New Hashtable
        optionalJoinCriteria = ""

        ' Context filtering and authorized-organization filtering exclude each other; exactly one
        ' of them runs.
        If Not Me.IgnoreContext Then
            optionalJoinCriteria = BuildQueryApplyContext()
        Else
            BuildQueryAuthorizedOrganizations()
        End If

        If Not Me.IgnoreSegmentation Then
            BuildQueryEnforceSegmentation()
        End If

        ' Runs on every build, including the count build, but acts only for CUS_ACTIVITY.
        BuildCustomerActivityFilter()

        For i As Integer = 0 To _Parameters.Count - 1
            With CType(_Parameters(i), SearchProperty)
                ' Group operands write their own operator text directly, so grouping is kept in
                ' WHERE.
                If .IsGroupOperand Then
                    'this is a group start or group end
                    whereCriteria.Append(.GetExpressionOperatorString)
                Else
                    'Column in the SELECT clause are added if
                    'either a column is marked ShowInResults 
                    'or SortOrder > 0
                    '
                    'We now also check the column KeyPosition and return the data
                    ' for key columns, even if they are not indicated as ShowInResults
                    If (Not _SelectAllColumns) OrElse DoCount Then
                        ' Key columns are selected even when hidden so GetObjectKey can read them.
                        ' Sort columns are selected because SELECT DISTINCT requires ORDER BY
                        ' items to appear in the select list.
                        If .ShowInResults OrElse .SortOrder > 0 OrElse .PropertyInfo.KeyPosition > 0 Then
                            AddParameterToSelectClause(CType(_Parameters(i), SearchProperty), selectClause, propertyAliases, aliases)
                        End If
                    End If
                    ' Auto-added organization parameters that are left empty inherit the ids from
                    ' Target.BusinessContext; non-empty values are kept as set.
                    If Not IgnoreContext Then
                        If .AutoAdded AndAlso .PropertyName = "OrganizationId" AndAlso
                            .Value = "" AndAlso _Target.BusinessContext.OrgId <> "" Then
                            .Value = _Target.BusinessContext.OrgId
                        ElseIf .AutoAdded AndAlso .PropertyName = "OrganizationUnitId" AndAlso
                            .Value = "" AndAlso _Target.BusinessContext.OrgUnitId <> "" Then
                            .Value = _Target.BusinessContext.OrgUnitId
                        End If
                    End If
                    If .UseInQuery Then
                        If (.Value <> "") Then
                            ' A Key already consumed by an OR merge is skipped, except for range
                            ' operators, so >= 5 and <= 10 on the same property both appear as
                            ' separate conditions.
                            If Not usedPropertyNames.ContainsKey(.Key) OrElse IsCompoundOperator(.Operator) Then
                                AddParameterToWhereClause(CType(_Parameters(i), SearchProperty), CompoundBuilder, whereCriteria, usedPropertyNames, i)
                            End If
                        End If
                    End If

                    '- Begin ORDER BY
                    If Not DoCount AndAlso .SortOrder > 0 Then
                        ' The sort order is left-padded to 10 digits so that a string sort matches
                        ' numeric order: SortOrder 2 becomes 0000000002 and sorts before
                        ' 0000000010. Substring(10) strips the prefix later.
                        sortArray.Add(.SortOrder.ToString.PadLeft(10, "0"c) & GetOrderByExpression(_Parameters(i)))
                    End If

                    '- End ORDER BY

                End If
            End With

        Next


        If Not String.IsNullOrEmpty(optionalJoinCriteria) Then
            If whereCriteria.Length > 0 Then
                ' Example: context C and parameter criteria P become (C) AND (P).
                whereCriteria.Insert(0, "(" & optionalJoinCriteria & ") AND (")
                whereCriteria.Append(")")
            Else
                whereCriteria.Append(optionalJoinCriteria)
            End If
        End If

        '- Begin FROM

        joinParam = BuildQueryFromClause(fromClause, whereCriteria.ToString, selectClause.ToString)
        ' Join criteria are wrapped the same way, so W and J become (W) AND (J).
        If Not String.IsNullOrEmpty(joinParam) Then
            If whereCriteria.Length > 0 Then
                whereCriteria.Insert(0, "(")
                whereCriteria.Append(") AND (" & joinParam & ")")
            Else
                whereCriteria.Append(joinParam)
            End If
        End If

        '- End FROM

        '- Begin ORDER BY
        If sortArray.Count > 0 Then
            sortArray.Sort()
            For arrayPosition = 0 To sortArray.Count - 1
                If orderBy.Length > 0 Then
                    orderBy.Append(", ")

                End If
                orderBy.Append(sortArray(arrayPosition).ToString.Substring(10))
            Next
        ElseIf UsePagination Then
            ' With no explicit sort columns, pagination orders by the primary-key columns
            ' ascending so that OFFSET/FETCH has a defined order. Paging text is added only in
            ' this branch, so a search with a positive SortOrder gets no OFFSET/FETCH.
            For Each columnInfo As IPropertyInfo In _Target.Schema.PrimaryKey
                If orderBy.Length > 0 Then
                    orderBy.Append(", ")

                End If
                If TypeOf columnInfo Is ValuePropertyInfo Then
                    orderBy.AppendLine(String.Format("{0} {1}", CType(columnInfo, ValuePropertyInfo).ColumnName, "Asc"))
                End If
            Next
            If PageNumber <= 1 Then
                orderBy.AppendLine(String.Format("Offset {0} Rows Fetch Next {1} Rows Only", 0, RowsPerPage))
            Else
                ' Example: PageNumber 3 with RowsPerPage 25 skips 50 rows and fetches 25.
                orderBy.AppendLine(String.Format("Offset {0} Rows Fetch Next {1} Rows Only", (PageNumber - 1) * RowsPerPage, RowsPerPage))
            End If
        End If
        '- End ORDER BY
        If Not String.IsNullOrWhiteSpace(Me.AdditionalSQLFilter) Then
            ' The filter text is used as given: with existing criteria it is ANDed in parentheses,
            ' otherwise it becomes the whole WHERE.
            If whereCriteria.Length > 0 Then
                whereCriteria.AppendFormat(" AND ({0}) ", Me.AdditionalSQLFilter)
            Else
                whereCriteria.Append(Me.AdditionalSQLFilter)
            End If
        End If


        Return ConstructSQLString(orderBy, whereCriteria, fromClause, selectClause, DoCount)
    End Function


    'Compound statements include a start and end qualifier
    Private Function IsCompoundOperator([Operator] As QueryOperatorEnum) As Boolean
        ' These are the range operators. Legacy OR merging never folds them together, and
        ' BuildQuery adds them even when their Key was already consumed.
        Return (([Operator] = QueryOperatorEnum.GreaterThan) OrElse
                ([Operator] = QueryOperatorEnum.GreaterThanEqual) OrElse
                ([Operator] = QueryOperatorEnum.LessThan) OrElse
                ([Operator] = QueryOperatorEnum.LessThanEqualTo))
    End Function


    ''' <summary>
    ''' Must produce the same alias that ResolveProperty recorded: ShipTo.Carrier.Name gives
    ''' ShipToCarrier, while a single-segment name uses the column's own table name.
    ''' </summary>
    Private Function GetTableAlias(searchParameter As ISearchProperty) As String
        Dim path As String() = searchParameter.PropertyName.Split("."c)
        Dim [Alias] As String = String.Empty
        If path.Length = 1 Then
            [Alias] = searchParameter.PropertyInfo.Schema.TableName
        Else
            For i As Integer = 0 To path.Length - 2
                [Alias] &= path(i)
            Next
        End If
        Return [Alias]
    End Function

    ''' <summary>
    ''' Produces "Alias.COLUMN As 'alias'". It returns empty when the property has no column or
    ''' table, which tells AddParameterToSelectClause to skip it.
    ''' </summary>
    Private Function GetSelectExpression(SearchProperty As ISearchProperty, ColumnAlias As String) As String
        Dim builder As New StringBuilder
        Dim propertyInfo As IValuePropertyInfo
        propertyInfo = SearchProperty.PropertyInfo
        If propertyInfo Is Nothing OrElse propertyInfo.Schema.TableName Is Nothing OrElse propertyInfo.ColumnName Is Nothing Then
            Return String.Empty
        End If

        builder.Append(GetTableAlias(SearchProperty))
        builder.Append(".")
        builder.Append(propertyInfo.ColumnName)
        builder.Append(" As ")
        builder.Append("'")
        builder.Append(ColumnAlias)
        builder.Append("'")

        Return builder.ToString
    End Function

    ''' <summary>
    ''' Ascending is left implicit, since it is the SQL default.
    ''' </summary>
    Private Function GetOrderByExpression(SearchProperty As ISearchProperty) As String
        Dim builder As New StringBuilder
        Dim propertyInfo As IValuePropertyInfo

        propertyInfo = SearchProperty.PropertyInfo
        If propertyInfo Is Nothing Then
            Return ""
        End If

        builder.Append(GetTableAlias(SearchProperty))
        builder.Append(".")
        builder.Append(propertyInfo.ColumnName)
        If SearchProperty.SortDirection = SortDirection.Descending Then
            builder.Append(" DESC")
        End If

        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Renders one condition as the column followed by the operator and value, and renders an
    ''' unresolved parameter as empty. Unicode columns get N-prefixed literals, and IncludeTableName
    ''' False drops the alias prefix.
    ''' </summary>
    Public Function GetWhereExpression(SearchProperty As ISearchProperty, Optional ByVal IncludeTableName As Boolean = True) As String
        Dim builder As New StringBuilder
        Dim propertyInfo As IValuePropertyInfo
        Dim nextValue As String = SearchProperty.Value
        propertyInfo = SearchProperty.PropertyInfo
        If propertyInfo Is Nothing Then
            Return ""
        End If

        Dim column As String
        If IncludeTableName Then
            column = GetTableAlias(SearchProperty) & "." & propertyInfo.ColumnName
        Else
            column = propertyInfo.ColumnName
        End If
        builder.Append(column)

        Select Case SearchProperty.Operator
            Case QueryOperatorEnum.EqualTo
                ' A date equality covers the whole day, column >= day AND column < next day, so
                ' times within that day still match.
                If SearchProperty.RenderAs = SearchParameterRenderAsEnum.DateValue Then
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format(">=N'{0}' AND {1} <N'{2}'", propertyInfo.SQLValue(CDate(nextValue)), column, propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    Else
                        builder.Append(String.Format(">='{0}' AND {1} <'{2}'", propertyInfo.SQLValue(CDate(nextValue)), column, propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    End If
                Else
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format("= {0}", propertyInfo.UnicodeQuotedValue(nextValue)))
                    Else
                        builder.Append(String.Format("= {0}", propertyInfo.QuotedValue(nextValue)))
                    End If
                End If
            Case QueryOperatorEnum.NotEqualTo
                ' Negated as the outside of that day, and parenthesized so the OR stays out of
                ' neighboring conditions.
                If SearchProperty.RenderAs = SearchParameterRenderAsEnum.DateValue Then
                    If propertyInfo.Unicode Then
                        builder.Insert(0, "(").Append(String.Format("<N'{0}' OR {1} >=N'{2}')", propertyInfo.SQLValue(CDate(nextValue)), column, propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    Else
                        builder.Insert(0, "(").Append(String.Format("<'{0}' OR {1} >='{2}')", propertyInfo.SQLValue(CDate(nextValue)), column, propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    End If
                Else
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format("<> {0}", propertyInfo.UnicodeQuotedValue(nextValue)))
                    Else
                        builder.Append(String.Format("<> {0}", propertyInfo.QuotedValue(nextValue)))
                    End If
                End If

            ' Less-than, like greater-or-equal below, compares the raw value with no day
            ' adjustment.
            Case QueryOperatorEnum.LessThan
                If propertyInfo.Unicode Then
                    builder.Append(String.Format("< {0}", propertyInfo.UnicodeQuotedValue(nextValue)))
                Else
                    builder.Append(String.Format("< {0}", propertyInfo.QuotedValue(nextValue)))
                End If

            Case QueryOperatorEnum.LessThanEqualTo
                ' "On or before a day" is rendered as "before the next day", so the whole day is
                ' included.
                If SearchProperty.RenderAs = SearchParameterRenderAsEnum.DateValue Then
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format("< N'{0}'", propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    Else
                        builder.Append(String.Format("< '{0}'", propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    End If
                Else
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format("<= {0}", propertyInfo.UnicodeQuotedValue(nextValue)))
                    Else
                        builder.Append(String.Format("<= {0}", propertyInfo.QuotedValue(nextValue)))
                    End If
                End If
            Case QueryOperatorEnum.GreaterThan
                ' "After a day" is rendered as "on or after the next day", so the whole day is
                ' excluded.
                If SearchProperty.RenderAs = SearchParameterRenderAsEnum.DateValue Then
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format(">= N'{0}'", propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    Else
                        builder.Append(String.Format(">= '{0}'", propertyInfo.SQLValue(CDate(nextValue).AddDays(1))))
                    End If
                Else
                    If propertyInfo.Unicode Then
                        builder.Append(String.Format("> {0}", propertyInfo.UnicodeQuotedValue(nextValue)))
                    Else
                        builder.Append(String.Format("> {0}", propertyInfo.QuotedValue(nextValue)))
                    End If
                End If
            Case QueryOperatorEnum.GreaterThanEqual
                If propertyInfo.Unicode Then
                    builder.Append(String.Format(">= {0}", propertyInfo.UnicodeQuotedValue(nextValue)))
                Else
                    builder.Append(String.Format(">= {0}", propertyInfo.QuotedValue(nextValue)))
                End If

            ' The LIKE patterns double single quotes but leave % and _ in the value, where they
            ' act as wildcards.
            Case QueryOperatorEnum.Contains
                If propertyInfo.Unicode Then
                    builder.Append(String.Format(" LIKE N'%{0}%'", Replace(nextValue, "'", "''")))
                Else
                    builder.Append(String.Format(" LIKE '%{0}%'", Replace(nextValue, "'", "''")))
                End If
            Case QueryOperatorEnum.EndsWith
                If propertyInfo.Unicode Then
                    builder.Append(String.Format(" LIKE N'%{0}'", Replace(nextValue, "'", "''")))
                Else
                    builder.Append(String.Format(" LIKE '%{0}'", Replace(nextValue, "'", "''")))
                End If
            Case QueryOperatorEnum.StartsWith
                If propertyInfo.Unicode Then
                    builder.Append(String.Format(" LIKE N'{0}%'", Replace(nextValue, "'", "''")))
                Else
                    builder.Append(String.Format(" LIKE '{0}%'", Replace(nextValue, "'", "''")))
                End If
            ' IsNull and IsNotNull ignore the value.
            Case QueryOperatorEnum.IsNull
                builder.Append(" is null")
            Case QueryOperatorEnum.IsNotNull
                builder.Append(" is not null")
            Case QueryOperatorEnum.Between
                builder.Append(" between ")
                builder.Append(FormatBetweenClause(propertyInfo, nextValue))
            Case QueryOperatorEnum.ListEquals
                builder.Append(" in ")
                builder.Append(FormatInClause(propertyInfo, nextValue))
            Case QueryOperatorEnum.ListNotEquals
                builder.Append(" not in ")
                builder.Append(FormatInClause(propertyInfo, nextValue))

        End Select
        Return builder.ToString

    End Function

    ''' <summary>
    ''' Splits a "low AND high" value on the first AND surrounded by whitespace, in any case. Each
    ''' bound given as a quoted or N-quoted literal is unquoted with its doubled quotes restored,
    ''' then requoted with the column's quoting. Example: 'A''s' AND 'Z' yields bounds A's and Z,
    ''' and 1 AND 5 yields 1 and 5. A value with no AND throws.
    ''' </summary>
    Private Function FormatBetweenClause(propertyInfo As IValuePropertyInfo, value As String) As String
        Dim rangeMatch As Match = Regex.Match(value, "^\s*(N?'(?:[^']|'')*'|.+?)\s+AND\s+(N?'(?:[^']|'')*'|.+?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not rangeMatch.Success Then
            Throw New Exception(String.Format("Invalid range value: {0}", value))
        End If
        Dim bounds(1) As String
        For i As Integer = 0 To 1
            Dim bound As String = rangeMatch.Groups(i + 1).Value.Trim()
            If bound.StartsWith("N'", StringComparison.OrdinalIgnoreCase) AndAlso bound.Length >= 3 AndAlso bound.EndsWith("'") Then
                bound = bound.Substring(2, bound.Length - 3).Replace("''", "'")
            ElseIf bound.Length >= 2 AndAlso bound.StartsWith("'") AndAlso bound.EndsWith("'") Then
                bound = bound.Substring(1, bound.Length - 2).Replace("''", "'")
            End If
            If propertyInfo.Unicode Then
                bounds(i) = propertyInfo.UnicodeQuotedValue(bound)
            Else
                bounds(i) = propertyInfo.QuotedValue(bound)
            End If
        Next
        Return bounds(0) & " AND " & bounds(1)
    End Function

    ''' <summary>
    ''' Removes every parenthesis, splits on commas, trims each element and quotes it with the
    ''' column's quoting. Example: "(A, B ,C)" becomes a parenthesized list of the quoted values A,
    ''' B and C. An empty value gives one empty element, and a comma inside a value splits it.
    ''' </summary>
    Private Function FormatInClause(propertyInfo As IValuePropertyInfo, value As String) As String
        Dim builder As New StringBuilder
        Dim elements As String()
        Dim trimmedValue As String = System.Text.RegularExpressions.Regex.Replace(value, "[\(\)]", "").Trim()
        elements = trimmedValue.Split(","c)
        builder.Append("(")
        For i As Integer = 0 To elements.Length - 2
            If propertyInfo.Unicode Then
                builder.Append(propertyInfo.UnicodeQuotedValue(elements(i).TrimStart().TrimEnd()))
            Else
                builder.Append(propertyInfo.QuotedValue(elements(i).TrimStart().TrimEnd()))
            End If

            builder.Append(",")
        Next
        If propertyInfo.Unicode Then
            builder.Append(propertyInfo.UnicodeQuotedValue(elements(elements.Length - 1).TrimStart().TrimEnd()))
        Else
            builder.Append(propertyInfo.QuotedValue(elements(elements.Length - 1).TrimStart().TrimEnd()))
        End If
        builder.Append(")")
        Return builder.ToString()
    End Function

    Private Function NL() As String
        Return Environment.NewLine
    End Function

    ''' <summary>
    ''' Results never returns Nothing, so only a missing Target ends this early; otherwise this
    ''' object is passed to Target.Fill.
    ''' </summary>
    Public Sub FillTarget() Implements ISearchObject.FillTarget

        If Not Me.Results Is Nothing Then
            If Me.Target Is Nothing Then
                Exit Sub
            End If

            Me.Target.Fill(Me)
        End If

    End Sub

    ''' <summary>
    ''' Defaults to True, which makes the non-paginated TOP one larger than ErrorLimit.
    ''' </summary>
    Private _ApplyDefaultMaxQuerySizePlusOneToErrorLimit As Boolean = True

    Public ReadOnly Property BusinessContext As BusinessContext Implements ISearchObject.BusinessContext
        Get
            Return _BusinessContext
        End Get
    End Property

    Public Property AdditionalSQLFilter As String Implements ISearchObject.AdditionalSQLFilter
        Get
            Return _AdditionalSQLFilter
        End Get
        Set(value As String)
            _AdditionalSQLFilter = value
        End Set
    End Property

    Public Property ApplyDefaultMaxQuerySizePlusOneToErrorLimit As Boolean Implements ISearchObject.ApplyDefaultMaxQuerySizePlusOneToErrorLimit
        Get
            Return _ApplyDefaultMaxQuerySizePlusOneToErrorLimit
        End Get
        Set(value As Boolean)
            _ApplyDefaultMaxQuerySizePlusOneToErrorLimit = value
        End Set
    End Property

End Class
End Namespace
