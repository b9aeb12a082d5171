' Defines a bindable, serializable collection of SUB671 processed-record items and maps each item
' to the SUB671_PROCESSED_RECORDS table through a schema of column names, key positions, ranges,
' lengths, casing, padding and code-table rules. InitializeClass names the list and resolves the
' concrete list and item types from their interfaces. InitializeSchema then takes the list
' interface's full name as the schema name, describes every column and registers the result in
' Schemas. Callers load rows with the two-key Fill, which turns the keys into filter criteria
' before the base Fill runs. Item, Add, AddNew, CreateNew and Remove wrap the base collection with
' casts to the item interface, and the shared PropertyDescriptors exposes the item type's bindable
' properties.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace SubscriptionInfo

''' <summary>
''' A collection of SUB671 Processed Records objects
''' </summary>
''' <remarks>
''' The interface for this collection object defines the methods and properties which
''' should be accessible from the component user interfaces.
''' </remarks>
<Serializable(), _
ComponentModel.ListBindable(True), _
ComponentModel.Bindable(True), _
ComponentModel.Description("A collection of SUB671 Processed Records objects")> _
Public Class SUB671ProcessedRecordsList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList


#Region "Constructors"

    ''' <summary>
    ''' Parameterless constructor that adds nothing to the base constructor; any naming or type
    ''' setup comes from the overridden initializers below.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit straight to the base; this class keeps no copy
    ''' of either value.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Takes a list name and a parent object. If the base has already stored a non-empty Name by
    ''' the time InitializeClass runs, that name is kept rather than replaced by the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new empty instance of a SUB671ProcessedRecordsList.
    ''' </summary>
    ''' <param name="info">Serialization info</param>
    ''' <param name="context">Streaming context</param>
    ''' <remarks>Required to support serialization</remarks>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' The base restores all state, because this class declares no fields of its own to
        ' serialize.
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Sets the identity this list needs before it is used: a default name, its namespace tag, and
    ''' the interface and concrete types for both the list and its items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced. A list already named "History" keeps that name, while
        ' one with an empty Name becomes "SUB71ProcessedRecordsList" as written below.
        If Me.Name.Length = 0 Then
            Me.Name = "SUB671ProcessedRecordsList"
        End If

        ' Tags the list as belonging to the SubscriptionInfo namespace of the application's
        ' enumeration.
        Me.CALNENIXNamespace = NamespaceEnum.SubscriptionInfo

        ' InitializeSchema reads _ListInterface.FullName, so this field must be set before the
        ' schema is built; if it were still Nothing, that call would fail.
        Me._ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList)
        ' The concrete list type is looked up through the application's interface-to-type mapping
        ' rather than named here, so the interface is the only fixed reference in this class.
        _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords)
        ' The item type is resolved the same way, from ISUB671ProcessedRecords, and is kept
        ' alongside the item interface.
        Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#Region "List Specific Interface"

    ''' <summary>
    ''' Typed indexer for the interface. It returns Nothing for an index outside the list instead of
    ''' raising an error, so callers must check the result for Nothing.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList.Item
        Get
            ' With 3 items, indexes 0 to 2 return records, while -1 or 3 fail this test and fall
            ' through to Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast raises InvalidCastException if the stored object does not implement
                ' the item interface.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads records matching one reporting job and record number. These are the properties at key
    ''' positions 1 and 2 in the schema, so together they select by the full key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ReportingJobId As Long, RecordNumber As Long) _
        Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList.Fill

        ' Clears criteria left from any earlier filtering, so only the two keys below apply to
        ' this load.
        Filter.Reset()
        ' Filter keys are the schema property names, not the column names TRS_JOB_ID and
        ' RECORD_NO. Values are passed as text, so job 42 becomes "42".
        Filter.Add("ReportingJobId", CStr(ReportingJobId))
        Filter.Add("RecordNumber", CStr(RecordNumber))
        ' Runs the base parameterless Fill only after both criteria are in place, so the load sees
        ' the complete key filter.
        Fill()

    End Sub

    ''' <summary>
    ''' Adds an instance of a SUB671ProcessedRecords object to the collection.
    ''' </summary>
    ''' <param name="Item">The SUB671ProcessedRecords object to be added to the list</param>
    ''' <returns>Index of the item added</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords) As Integer _
    Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList.Add

        ' The index is computed as Count - 1 after the add. Adding to a list of 3 items returns 3,
        ' which is the item's position when the base appends it at the end.
        MyBase.Add(Item)
        Return Count - 1

    End Function

    ''' <summary>
    ''' The base creates and inserts the new object, and this method only casts it. An object that
    ''' lacks the item interface would raise InvalidCastException here.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList.AddNew
        Return DirectCast(MyBase.AddNew, CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords)
    End Function

    ''' <summary>
    ''' Creates an item through the base factory and marks it as new. Unlike AddNew, this method
    ''' does not add the item to the collection itself, so the caller calls Add if the item belongs
    ''' in the list.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList.CreateNew
        Dim obj As IBusinessObject
        obj = MyBase.BaseCreateNew()
        ' Sets the new-object flag on the item so it is identified as newly created rather than
        ' loaded.
        obj.IsNewObjectFlag = True
        ' The IBusinessObject is converted implicitly to the item interface. This narrowing
        ' conversion relies on Option Strict being off and fails at run time if the object lacks
        ' that interface.
        Return obj
    End Function

    ''' <summary>
    ''' Removes specified SUB671ProcessedRecords from the list.
    ''' </summary>
    ''' <param name="Item">The SUB671ProcessedRecords object to be removed from the list</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords) Implements CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecordsList.Remove

        ' Delegates to the base Remove, which decides what happens when the item is not in the
        ' list.
        MyBase.Remove(Item)

    End Sub


#End Region

    ''' <summary>
    ''' Builds the single schema for this list, one property-info entry per column, in the order the
    ''' entries are added, and registers it in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        'Create the object, passing nothing to the constructor.
        Dim objSchema As ISchema = New CALNENIX.API.Core.Schema()

        'Immediately define the interface that these properties must implement and 
        'the object name. The Interface name is used to initialize the Type from the factory. 
        objSchema.Name = _ListInterface.FullName

        ' Caption used to describe one item of this list.
        objSchema.ItemCaption = "SUB671 Processed Records"
        ' Every ColumnName below refers to a column of this table.
        objSchema.TableName = "SUB671_PROCESSED_RECORDS"
        ' The schema is marked as describing a table.
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' One variable is declared per property kind and reassigned for each column. Each New
        ' creates a fresh info object, so later With blocks never alter entries already added.
        Dim objLong As LongValuePropertyInfo
        Dim objString As StringValuePropertyInfo
        Dim objDate As DateValuePropertyInfo
        Dim objCode As CodePropertyInfo
        Dim objDecimal As DecimalValuePropertyInfo
        Dim objInteger As IntegerValuePropertyInfo

        objLong = New LongValuePropertyInfo
        With objLong
            ' ReportingJobId and RecordNumber are the only properties given a KeyPosition, and
            ' Fill filters on exactly these two.
            .Name = "ReportingJobId"
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Job"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            ' First key part; RecordNumber below is the second.
            .KeyPosition = 1
            ' Long NUMERIC_ID properties in this schema allow -999,999,999,999 to 999,999,999,999,
            ' twelve digits either way.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "RecordNumber"
            .ColumnName = "RECORD_NO"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Record Number"
            .Description = "This value property displays the record number."
            .IsValueType = True
            .IsRequired = True
            ' Second key part, so a record is identified by job ID plus record number.
            .KeyPosition = 2
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        ' Subsystem is limited to 4 characters and stored in upper case.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Subsystem"
            .Description = "This value property displays the subsystem."
            .IsValueType = True
            .MaxLength = 4
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        objSchema.Add(objString)

        ' The organization and org unit IDs share the ORG type reference, an 8-character limit and
        ' upper-case rule.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        objSchema.Add(objString)

        objString = New StringValuePropertyInfo
        With objString
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        objSchema.Add(objString)

        ' OrderNumber allows up to 10 characters and, unlike the ID strings, sets no
        ' capitalization rule.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .MaxLength = 10
            ' Left padding with "0" and the "1" prefix are carried as settings, and the
            ' property-info class applies them.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORDER_NO"
        End With
        objSchema.Add(objString)

        ' The order line number is a Decimal, not a Long, limited to -999 through 999.
        objDecimal = New DecimalValuePropertyInfo
        With objDecimal
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"

        End With
        objSchema.Add(objDecimal)

        objString = New StringValuePropertyInfo
        With objString
            .Name = "ShipMasterCustomerId"
            .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ship-To ID"
            .Description = "This value property displays the ship-to customer's ID."
            .IsValueType = True
            ' The maximum length is read from the runtime parameters at the moment the schema is
            ' built, not fixed in this class.
            .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(objString)

        ' The subcustomer ID uses Integer with a three-digit range of -999 through 999.
        objInteger = New IntegerValuePropertyInfo
        With objInteger
            .Name = "ShipSubCustomerId"
            .ColumnName = "SHIP_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the ship-to customer's subcustomer ID."
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(objInteger)

        ' The address ID follows the same twelve-digit NUMERIC_ID range as the keys.
        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "ShipAddressId"
            .ColumnName = "SHIP_ADDRESS_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Address ID"
            .Description = "This value property displays the ship-to customer's address ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        ' ParentProduct and ProductCode share the PRODUCT_CODE type reference and a 24-character
        ' limit, with no capitalization rule.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product."
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        objSchema.Add(objString)

        objString = New StringValuePropertyInfo
        With objString
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        objSchema.Add(objString)

        ' OrderQuantity has a narrower range than the ID fields: ten digits, -9,999,999,999
        ' through 9,999,999,999.
        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "OrderQuantity"
            .ColumnName = "ORDER_QTY"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Quantity"
            .Description = "This value property displays the quantity ordered."
            .IsValueType = True
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "QUANTITY"
        End With
        objSchema.Add(objLong)

        ' Start and end issue, issue and supplement sequences, grace units and the supplement
        ' bounds all use the twelve-digit NUMERIC_ID range.
        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "StartIssue"
            .ColumnName = "START_ISSUE"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Start Issue"
            .Description = "This value property displays the start issue."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "EndIssue"
            .ColumnName = "END_ISSUE"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "End Issue"
            .Description = "This value property displays the end issue."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "IssueSeq"
            .ColumnName = "ISSUE_SEQ"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Issue Sequence"
            .Description = "This value property displays the issue sequence."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "SupplementSeq"
            .ColumnName = "SUPPLEMENT_SEQ"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Supp Sequence"
            .Description = "This value property displays the supplement sequence."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        ' Date properties set no minimum or maximum, only the datetime type reference.
        objDate = New DateValuePropertyInfo
        With objDate
            .Name = "IssueDate"
            .ColumnName = "ISSUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Issue Date"
            .Description = "This value property displays the issue date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDate)

        ' The issue description is limited to 50 characters under the MEDIUM_DESCRIPTION type
        ' reference.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "IssueDescription"
            .ColumnName = "ISSUE_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Issue Description"
            .Description = "This value property displays the issue's description."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        objSchema.Add(objString)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "GraceUnits"
            .ColumnName = "GRACE_UNITS"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Grace Units"
            .Description = "This value property displays the grace units."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objDate = New DateValuePropertyInfo
        With objDate
            .Name = "OrderStartDate"
            .ColumnName = "ORDER_START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order Begin Date"
            .Description = "This value property displays the order's start date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDate)

        objDate = New DateValuePropertyInfo
        With objDate
            .Name = "OrderEndDate"
            .ColumnName = "ORDER_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order End Date"
            .Description = "This value property displays the order's end date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDate)

        ' ConsolidationId allows up to 8000 characters under a plain varchar type reference, far
        ' longer than any other string here.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "ConsolidationId"
            .ColumnName = "CONSOLIDATION_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Consolidation ID"
            .Description = "This value property displays the consolidation ID."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(objString)

        ' AddedBy is required, limited to 20 characters and stored in upper case.
        objString = New StringValuePropertyInfo
        With objString
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objString)

        ' AddedOn is required, like AddedBy, and so is ConcurrencyId below.
        objDate = New DateValuePropertyInfo
        With objDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDate)

        objLong = New LongValuePropertyInfo
        With objLong
            ' ConcurrencyId is the only property here with a DefaultValue, so a new record starts
            ' at 0 before any other value is set.
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "StartSupplement"
            .ColumnName = "START_SUPPLEMENT"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Start Supplement"
            .Description = "This value property displays the start supplement."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "EndSupplement"
            .ColumnName = "END_SUPPLEMENT"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "End Supplement"
            .Description = "This value property displays the end supplement."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "LastGraceIssue"
            .ColumnName = "LAST_GRACE_ISSUE"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Last Grace Issue"
            .Description = "This value property displays the last grace issue."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        objLong = New LongValuePropertyInfo
        With objLong
            .Name = "LastGraceSupplement"
            .ColumnName = "LAST_GRACE_SUPPLEMENT"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Last Grace Supplement"
            .Description = "The value property displays the last grace supplement."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLong)

        ' Code properties carry no length or range. Each uses the AppCode type, and its "Type"
        ' parameter names the code table whose values it takes.
        objCode = New CodePropertyInfo
        With objCode
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Rate Structure"
            .Description = "This code property displays the Rate Structure."
            .AccessModifier = AccessModifiers.Public
            ' The code-table name can differ from the property name: RateCode uses "RATE",
            ' FulfillStatusCode uses "FULFILL_STATUS", and ShipViaCode uses "SHIP_VIA".
            .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
        End With
        objSchema.Add(objCode)

        objCode = New CodePropertyInfo
        With objCode
            .Name = "RateCode"
            .ColumnName = "RATE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Rate Code"
            .Description = "This code property displays the Rate Code."
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "RATE", False))
        End With
        objSchema.Add(objCode)

        objCode = New CodePropertyInfo
        With objCode
            .Name = "FulfillStatusCode"
            .ColumnName = "FULFILL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Fulfill Status"
            .Description = "This code property displays the Fulfill Status code."
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
        End With
        objSchema.Add(objCode)

        objCode = New CodePropertyInfo
        With objCode
            .Name = "ShipViaCode"
            .ColumnName = "SHIP_VIA_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Ship-Via"
            .Description = "This code property displays the Ship-Via code."
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
        End With
        objSchema.Add(objCode)

        objCode = New CodePropertyInfo
        With objCode
            ' ZoneId is treated as a code from the ZONE_ID table, not as a numeric or string ID.
            .Name = "ZoneId"
            .ColumnName = "ZONE_ID"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Zone"
            .Description = "This code property displays the Zone ID."
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "ZONE_ID", False))

        End With
        objSchema.Add(objCode)

        ' The schema is added only after every property is defined, so an exception earlier in
        ' this method leaves Schemas without it.
        Me.Schemas.Add(objSchema)

    End Sub

    ''' <summary>
    ''' Returns the bindable properties of the concrete item type. It prefers that type's own public
    ''' static PropertyDescriptors method and otherwise falls back to TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The lookup starts from the item interface, and the concrete type comes from the same
        ' mapping InitializeClass uses.
        Dim lType As Type = GetType(CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords)
        Dim lAPIType As Type = CALNENIX.Global.App.GetAPITypeForInterface(lType)
        ' FlattenHierarchy lets the search also find a public static PropertyDescriptors declared
        ' on a base class of the item type.
        Dim lMethod As MethodInfo = lAPIType.GetMethod("PropertyDescriptors",
                                                       System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If lMethod Is Nothing Then
            ' With no such method, the descriptors come from the standard TypeDescriptor
            ' reflection over the concrete type.
            Return TypeDescriptor.GetProperties(lAPIType)
        Else
            ' The method is static, so Nothing serves as the target and no arguments are passed.
            ' The Object result is converted implicitly and fails at run time if it is not a
            ' PropertyDescriptorCollection.
            Return lMethod.Invoke(Nothing, Nothing)
        End If
    End Function

End Class

End Namespace
