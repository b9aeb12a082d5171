' Defines a typed, data-bindable list of SUB670 processed-record objects and the table schema
' those objects are read and written through. The constructors forward to
' BusinessObjectCollection. InitializeClass fixes the list name, the namespace and the list and
' item interfaces, and resolves each interface to a concrete type through
' App.GetAPITypeForInterface. InitializeSchema maps every API property to a column of
' SUB670_PROCESSED_RECORDS, with ReportingJobId and RecordNumber as the two-part key. The keyed
' Fill overload puts those two key values into the filter and then loads, and the shadowing
' members cast base results to ISUB670ProcessedRecords so callers get typed items.
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
#Region "SUB670ProcessedRecordsList Class"
''' <summary>
''' Serializable goes with the deserialization constructor below, and Bindable and ListBindable let
''' the list serve as a data source in component-model binding. The Description text is what
''' designers show for the type.
''' </summary>
<Global.System.Serializable(), _
 Global.System.ComponentModel.Bindable(true), _
 Global.System.ComponentModel.ListBindable(true), _
 Global.System.ComponentModel.Description("A collection of SUB670 Processed Records objects")> _
Public Class SUB670ProcessedRecordsList
    Inherits BusinessObjectCollection
    Implements ISUB670ProcessedRecordsList

    #Region "Constructors"

    ''' <summary>
    ''' Parameterless constructor for designers and plain creation; any setup comes from the base
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

	''' <summary>
	''' Creates a list scoped to an organization and organization unit; both values go to the base
	''' unchanged.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New( OrgId, OrgUnitId)
	End Sub

    ''' <summary>
    ''' Creates a named list attached to a parent business object, so the list can act as a child
    ''' collection of that parent.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

	''' <summary>
	''' Deserialization constructor. The runtime calls it with this exact signature when a
	''' serialized list is rebuilt, so removing or changing it would break deserialization of this
	''' Serializable type.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

    #Region "Interface Wrapping Properties and Methods"


    ''' <summary>
    ''' Sets the identity of the list before use. An empty Name is replaced with the class name,
    ''' while a Name already given through the named constructor is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
            Name = "SUB670ProcessedRecordsList"
        End If

        ' Tags the list as belonging to the SubscriptionInfo area of the API.
        CALNENIXNamespace = NamespaceEnum.SubscriptionInfo

        ' The list and item types are known here only as interfaces, and the concrete classes come
        ' from App.GetAPITypeForInterface. InitializeSchema names its schema from
        ' _ListInterface.FullName, so this field must be set before the schema is built.
        _ListInterface = GetType(ISUB670ProcessedRecordsList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(ISUB670ProcessedRecords)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

	''' <summary>
	''' Typed default indexer that hides the base one. An index outside 0 to Count-1 returns Nothing
	''' and does not throw: with three items, indexes 0 to 2 return objects, and -1 or 3 return
	''' Nothing, so callers must check for Nothing.
	''' </summary>
	Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ISUB670ProcessedRecords
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), ISUB670ProcessedRecords)
			Else
				Return Nothing
			End If
		End Get
	End Property
   ''' <summary>
   ''' Loads the records for one reporting job and record number. Reset clears any earlier criteria
   ''' first, so a second call with other values replaces the old filter and does not add to it. The
   ''' two names match the key properties at KeyPosition 1 and 2 in InitializeSchema, so the filter
   ''' covers the full key.
   ''' </summary>
   Public Overridable Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal RecordNumber As Long)
    Me.Filter.Reset()
    Me.Filter.Add("ReportingJobId", ReportingJobId)
    Me.Filter.Add("RecordNumber", RecordNumber)

    ' The parameterless Fill runs with the filter just built.
    Me.Fill()
    End Sub
	''' <summary>
	''' Adds an item and returns its position as Count - 1, which assumes the base Add appends at
	''' the end. Example: adding to a list of two items makes Count 3 and returns 2, and that index
	''' can be passed straight to Item.
	''' </summary>
	Public Function Add(ByVal Item As ISUB670ProcessedRecords) As Integer
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

	''' <summary>
	''' Typed wrapper over the base AddNew; the result is cast to the item interface.
	''' </summary>
	Public Shadows Function AddNew() As ISUB670ProcessedRecords
		Return CType(MyBase.AddNew(), ISUB670ProcessedRecords)
	End Function

	''' <summary>
	''' Creates an item through BaseCreateNew and, unlike AddNew, sets IsNewObjectFlag on it here
	''' before returning it. The object is handled as IBusinessObject until the flag is set and is
	''' cast to the item interface only on return.
	''' </summary>
	Public Shadows Function CreateNew() As ISUB670ProcessedRecords
		Dim o As IBusinessObject

		o = MyBase.BaseCreateNew()
		o.IsNewObjectFlag = True
		Return CType(o, ISUB670ProcessedRecords)

	End Function

	''' <summary>
	''' Typed wrapper that hides the base Remove, so only ISUB670ProcessedRecords items are accepted
	''' through this type.
	''' </summary>
	Public Shadows Sub Remove(ByVal Item As ISUB670ProcessedRecords)
		MyBase.Remove(Item)
	End Sub

    ''' <summary>
    ''' Builds the one schema for this list and registers it in Schemas. Each property info ties an
    ''' API property Name to a ColumnName and carries validation data such as IsRequired, length or
    ''' numeric range, capitalization and padding. Two properties set KeyPosition; all the rest are
    ''' plain data or code properties.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objSchema As ISchema = New Schema
        With objSchema
            .Name = _ListInterface.FullName
            .ItemCaption = "SUB670 Processed Records"

            ' The schema reads and writes a table, as set by DatabaseObjectType below, and does
            ' not use another kind of database object.
            .TableName = "SUB670_PROCESSED_RECORDS"

            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
			' First key part. Its range of minus to plus twelve nines is the one every NUMERIC_ID
			' property here uses.
			Dim objLongValuePropertyInfo1 As New LongValuePropertyInfo
			With objLongValuePropertyInfo1
				.Name = "ReportingJobId"
				.ColumnName = "TRS_JOB_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Job"
				.Description = "This value property displays the reporting job ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo1)
			' Second key part. Together with ReportingJobId it is the full key that the keyed Fill
			' filters on.
			Dim objLongValuePropertyInfo2 As New LongValuePropertyInfo
			With objLongValuePropertyInfo2
				.Name = "RecordNumber"
				.ColumnName = "RECORD_NO"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Record Number"
				.Description = "This value property displays the record number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo2)
			' Free-text identifier with the same large 8000 limit that ConsolidationId uses; no
			' capitalization or padding is set.
			Dim objStringValuePropertyInfo1 As New StringValuePropertyInfo
			With objStringValuePropertyInfo1
				.Name = "MergeId"
				.ColumnName = "MERGE_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Merge ID"
				.Description = "This value property displays the merge ID."
				.IsValueType = True
				.MaxLength = CType(8000, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "varchar"
			End With
			.Add(objStringValuePropertyInfo1)
			' Short code of at most four characters, marked for uppercase.
			Dim objStringValuePropertyInfo2 As New StringValuePropertyInfo
			With objStringValuePropertyInfo2
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Subsystem"
				.Description = "This value property displays the subsystem."
				.IsValueType = True
				.MaxLength = CType(4, Long)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "SUBSYSTEM_CODE"
			End With
			.Add(objStringValuePropertyInfo2)
			Dim objStringValuePropertyInfo3 As New StringValuePropertyInfo
			' Organization and organization unit share the ORG type reference, an eight-character
			' limit and uppercase, so both get the same rules.
			With objStringValuePropertyInfo3
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.MaxLength = CType(8, Long)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With
			.Add(objStringValuePropertyInfo3)
			Dim objStringValuePropertyInfo4 As New StringValuePropertyInfo
			With objStringValuePropertyInfo4
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.MaxLength = CType(8, Long)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With
			.Add(objStringValuePropertyInfo4)
			' Order number of at most ten characters, set to be left-padded with the character "0"
			' and given the padding prefix "1".
			Dim objStringValuePropertyInfo5 As New StringValuePropertyInfo
			With objStringValuePropertyInfo5
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order Number"
				.Description = "This value property displays the order number."
				.IsValueType = True
				.MaxLength = CType(10, Long)
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = CType("0", Char)
				.PaddingPrefix = "1"
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORDER_NO"
			End With
			.Add(objStringValuePropertyInfo5)
			' Line number is held as Decimal, not as an integer, with a range of -999 to 999.
			Dim objDecimalValuePropertyInfo1 As New DecimalValuePropertyInfo
			With objDecimalValuePropertyInfo1
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Line"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.MinValue = CType(-999, Decimal)
				.MaxValue = CType(999, Decimal)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "numeric"
			End With
			.Add(objDecimalValuePropertyInfo1)
			' Unlike the fixed limits elsewhere, MaxLength comes from
			' App.ApplicationRuntimeParameters.CustomerIDLength at the time the schema is built,
			' so it follows that setting. The padding rules match OrderNumber except that the
			' prefix is empty.
			Dim objStringValuePropertyInfo6 As New StringValuePropertyInfo
			With objStringValuePropertyInfo6
				.Name = "ShipMasterCustomerId"
				.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Ship-To ID"
				.Description = "This value property displays the ship-to customer's ID."
				.IsValueType = True
				.MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Long)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = CType("0", Char)
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CUSTOMER_ID"
			End With
			.Add(objStringValuePropertyInfo6)
			' Sub-customer number uses Integer, not Long, with a range of -999 to 999.
			Dim objIntegerValuePropertyInfo1 As New IntegerValuePropertyInfo
			With objIntegerValuePropertyInfo1
				.Name = "ShipSubCustomerId"
				.ColumnName = "SHIP_SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sub ID"
				.Description = "This value property displays the ship-to customer's subcustomer ID."
				.IsValueType = True
				.MinValue = CType(-999, Integer)
				.MaxValue = CType(999, Integer)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "SUB_SEQUENCE"
			End With
			.Add(objIntegerValuePropertyInfo1)
			' Address ID uses the shared NUMERIC_ID type and range and is not required, unlike the
			' key columns.
			Dim objLongValuePropertyInfo3 As New LongValuePropertyInfo
			With objLongValuePropertyInfo3
				.Name = "ShipAddressId"
				.ColumnName = "SHIP_ADDRESS_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Address ID"
				.Description = "This value property displays the ship-to customer's address ID."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo3)
			' ParentProduct and ProductCode are both required and share the PRODUCT_CODE type and
			' a 24-character limit.
			Dim objStringValuePropertyInfo7 As New StringValuePropertyInfo
			With objStringValuePropertyInfo7
				.Name = "ParentProduct"
				.ColumnName = "PARENT_PRODUCT"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Parent Product"
				.Description = "This value property displays the parent product."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = CType(24, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "PRODUCT_CODE"
			End With
			.Add(objStringValuePropertyInfo7)
			Dim objStringValuePropertyInfo8 As New StringValuePropertyInfo
			With objStringValuePropertyInfo8
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Product Code"
				.Description = "This value property displays the product code."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = CType(24, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "PRODUCT_CODE"
			End With
			.Add(objStringValuePropertyInfo8)
			' Quantity is required and uses a range of minus to plus ten nines, two digits
			' narrower than the NUMERIC_ID properties.
			Dim objLongValuePropertyInfo4 As New LongValuePropertyInfo
			With objLongValuePropertyInfo4
				.Name = "OrderQuantity"
				.ColumnName = "ORDER_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order Quantity"
				.Description = "This value property displays the quantity ordered."
				.IsValueType = True
				.IsRequired = True
				.MinValue = CType(-9999999999, Long)
				.MaxValue = CType(9999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "QUANTITY"
			End With
			.Add(objLongValuePropertyInfo4)
			' The issue and supplement numbers from here down to LastGraceSupplement all repeat
			' the NUMERIC_ID range and are optional.
			Dim objLongValuePropertyInfo5 As New LongValuePropertyInfo
			With objLongValuePropertyInfo5
				.Name = "StartIssue"
				.ColumnName = "START_ISSUE"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Start Issue"
				.Description = "This value property displays the start issue."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo5)
			Dim objLongValuePropertyInfo6 As New LongValuePropertyInfo
			With objLongValuePropertyInfo6
				.Name = "EndIssue"
				.ColumnName = "END_ISSUE"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "End Issue"
				.Description = "This value property displays the end issue."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo6)
			Dim objLongValuePropertyInfo7 As New LongValuePropertyInfo
			With objLongValuePropertyInfo7
				.Name = "IssueSeq"
				.ColumnName = "ISSUE_SEQ"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Issue Sequence"
				.Description = "This value property displays the issue sequence."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo7)
			Dim objLongValuePropertyInfo8 As New LongValuePropertyInfo
			With objLongValuePropertyInfo8
				.Name = "SupplementSeq"
				.ColumnName = "SUPPLEMENT_SEQ"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Supp Sequence"
				.Description = "This value property displays the supplement sequence."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo8)
			' Date properties carry no minimum or maximum; only the Date type and the datetime
			' reference are set.
			Dim objDateValuePropertyInfo1 As New DateValuePropertyInfo
			With objDateValuePropertyInfo1
				.Name = "IssueDate"
				.ColumnName = "ISSUE_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Issue Date"
				.Description = "This value property displays the issue date."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			.Add(objDateValuePropertyInfo1)
			Dim objStringValuePropertyInfo9 As New StringValuePropertyInfo
			With objStringValuePropertyInfo9
				.Name = "IssueDescription"
				.ColumnName = "ISSUE_DESCR"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Issue Description"
				.Description = "This value property displays the issue description."
				.IsValueType = True
				.MaxLength = CType(50, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			.Add(objStringValuePropertyInfo9)
			' Grace count uses the NUMERIC_ID range even though it is a count and not an
			' identifier.
			Dim objLongValuePropertyInfo9 As New LongValuePropertyInfo
			With objLongValuePropertyInfo9
				.Name = "GraceUnits"
				.ColumnName = "GRACE_UNITS"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Grace Issues"
				.Description = "This value property displays the number of grace issues."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo9)
			Dim objDateValuePropertyInfo2 As New DateValuePropertyInfo
			With objDateValuePropertyInfo2
				.Name = "OrderStartDate"
				.ColumnName = "ORDER_START_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order Begin Date"
				.Description = "This value property displays the order start date."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			.Add(objDateValuePropertyInfo2)
			Dim objDateValuePropertyInfo3 As New DateValuePropertyInfo
			With objDateValuePropertyInfo3
				.Name = "OrderEndDate"
				.ColumnName = "ORDER_END_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order End Date"
				.Description = "This value property displays the order end date."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			.Add(objDateValuePropertyInfo3)
			' Consolidation identifier, stored as varchar with the same 8000 limit as MergeId.
			Dim objStringValuePropertyInfo10 As New StringValuePropertyInfo
			With objStringValuePropertyInfo10
				.Name = "ConsolidationId"
				.ColumnName = "CONSOLIDATION_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Consolidation ID"
				.Description = "This value property displays the consolidation ID."
				.IsValueType = True
				.MaxLength = CType(8000, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "varchar"
			End With
			.Add(objStringValuePropertyInfo10)
			' Audit column: required, at most 20 characters and uppercased, under the USER_ID type
			' reference.
			Dim objStringValuePropertyInfo11 As New StringValuePropertyInfo
			With objStringValuePropertyInfo11
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = CType(20, Long)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			.Add(objStringValuePropertyInfo11)
			' Required audit date that goes with AddedBy.
			Dim objDateValuePropertyInfo4 As New DateValuePropertyInfo
			With objDateValuePropertyInfo4
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			.Add(objDateValuePropertyInfo4)
			' The only property here with an explicit DefaultValue; it starts at 0, is required
			' and has its own CONCURRENCY_ID type reference.
			Dim objLongValuePropertyInfo10 As New LongValuePropertyInfo
			With objLongValuePropertyInfo10
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With
			.Add(objLongValuePropertyInfo10)
			Dim objLongValuePropertyInfo11 As New LongValuePropertyInfo
			With objLongValuePropertyInfo11
				.Name = "StartSupplement"
				.ColumnName = "START_SUPPLEMENT"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Start Supplement"
				.Description = "This value property displays the start supplement."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo11)
			Dim objLongValuePropertyInfo12 As New LongValuePropertyInfo
			With objLongValuePropertyInfo12
				.Name = "EndSupplement"
				.ColumnName = "END_SUPPLEMENT"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "End Supplement"
				.Description = "This value property displays the end supplement."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo12)
			Dim objLongValuePropertyInfo13 As New LongValuePropertyInfo
			With objLongValuePropertyInfo13
				.Name = "LastGraceIssue"
				.ColumnName = "LAST_GRACE_ISSUE"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Last Grace Issue"
				.Description = "This value property displays the last grace issue."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo13)
			Dim objLongValuePropertyInfo14 As New LongValuePropertyInfo
			With objLongValuePropertyInfo14
				.Name = "LastGraceSupplement"
				.ColumnName = "LAST_GRACE_SUPPLEMENT"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Last Grace Supplement"
				.Description = "This value property displays the last grace supplement."
				.IsValueType = True
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			.Add(objLongValuePropertyInfo14)
			' Code properties differ from the data properties above: their PropertyType is
			' CodeProperty, their Type is AppCode, and a CodeParameter named "Type" gives the code
			' category to use, here RATE_STRUCTURE.
			Dim objCodePropertyInfo1 As New CodePropertyInfo
			With objCodePropertyInfo1
				.Name = "RateStructure"
				.ColumnName = "RATE_STRUCTURE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Rate Structure"
				.Description = "This code property displays the Rate Structure."
				.AccessModifier = AccessModifiers.ReadWrite

				.Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
			End With
			.Add(objCodePropertyInfo1)
			' Same pattern, with the category RATE.
			Dim objCodePropertyInfo2 As New CodePropertyInfo
			With objCodePropertyInfo2
				.Name = "RateCode"
				.ColumnName = "RATE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Rate Code"
				.Description = "This code property displays the Rate Code."
				.AccessModifier = AccessModifiers.ReadWrite

				.Parameters.Add(New CodeParameter("Type", "RATE", False))
			End With
			.Add(objCodePropertyInfo2)
			' Same pattern, with the category FULFILL_STATUS.
			Dim objCodePropertyInfo3 As New CodePropertyInfo
			With objCodePropertyInfo3
				.Name = "FulfillStatusCode"
				.ColumnName = "FULFILL_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Fulfill Status"
				.Description = "This code property displays the Fulfill Status code."
				.AccessModifier = AccessModifiers.ReadWrite

				.Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
			End With
			.Add(objCodePropertyInfo3)
			' Same pattern, with the category SHIP_VIA.
			Dim objCodePropertyInfo4 As New CodePropertyInfo
			With objCodePropertyInfo4
				.Name = "ShipViaCode"
				.ColumnName = "SHIP_VIA_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Ship-Via"
				.Description = "This code property displays the Ship-Via code."
				.AccessModifier = AccessModifiers.ReadWrite

				.Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
			End With
			.Add(objCodePropertyInfo4)
			' Same pattern, with the category ZONE_ID; the property is named like an identifier
			' but is defined as a code.
			Dim objCodePropertyInfo5 As New CodePropertyInfo
			With objCodePropertyInfo5
				.Name = "ZoneId"
				.ColumnName = "ZONE_ID"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Zone"
				.Description = "This code property displays the Zone ID."
				.AccessModifier = AccessModifiers.ReadWrite

				.Parameters.Add(New CodeParameter("Type", "ZONE_ID", False))
			End With
			.Add(objCodePropertyInfo5)
		End With
        ' Registers the finished schema only once every property has been added to it.
        Schemas.Add(objSchema)
    End Sub

	''' <summary>
	''' Shared member that returns the bindable properties of the item type without needing an
	''' instance. The concrete item type is resolved from ISUB670ProcessedRecords, and the method
	''' then looks for a public static PropertyDescriptors method on it. FlattenHierarchy lets a
	''' static method declared on a base class of that type count as well.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

		Dim mi As MethodInfo
		Dim t As Type = App.GetAPITypeForInterface(GetType(ISUB670ProcessedRecords))

		mi = t.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or _
				BindingFlags.Public Or BindingFlags.Static)

		' If that type defines no such method, the standard TypeDescriptor properties of the type
		' are returned. Otherwise the static method is invoked with no target and no arguments,
		' and its result is cast to PropertyDescriptorCollection.
		If mi Is Nothing Then
			Return TypeDescriptor.GetProperties(t)
		Else
			Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If

	End Function


    #End Region
End Class
#End Region
End Namespace
