' Maps one facility order detail row and one collection of product-facility records onto the
' CALNENIX business-object framework. FacilityOrderDetail exposes typed properties that pass
' through the base Getter and Setter, keyed by property-name strings. The audit and concurrency
' fields on FacilityOrderDetail are read-only. FacilityProductFacilities registers its list and
' item interfaces in InitializeClass and builds a schema for table FAC_PRODUCT_FACILITY in
' InitializeSchema, with a three-part key and list relationships to rooms and customer records.
' Fill loads rows by that same key through the base filter. Both classes publish bindable property
' descriptors, and the collection takes its descriptors from the resolved item type.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core.User.Security
Imports CALNENIX.API.Core.User.Security.SecurityHelpers
Imports CALNENIX.API.FacilityInfo


Namespace FacilityInfo

	<System.Serializable(), System.ComponentModel.Description("Facility Order Detail")> _
	Partial Public Class [FacilityOrderDetail]
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail

		''' <summary>
		''' Each constructor only forwards to the matching base constructor; none of them sets any
		''' field in this class.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' The container-only overload forwards Nothing as the row argument of the two-argument
		''' base constructor, so no DataRow is supplied.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		''' This is the constructor signature that .NET serialization calls for ISerializable types;
		''' info and context go to the base unchanged.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' The container is the FacilityOrderDetails type in the
		''' CALNENIX.API.Generated.FacilityInfo namespace, which is a different namespace from this
		''' class.
		''' </summary>
		Public Overrides Overloads ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(CALNENIX.API.Generated.FacilityInfo.FacilityOrderDetails)
			End Get
		End Property
#Region "Entity Properties"
		<System.ComponentModel.DisplayName("Order Number")> _
		Public Overridable Property OrderNumber() As String Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.OrderNumber
			Get
				' The string passed to Getter and Setter is the property's own name, so renaming a
				' property means changing this literal as well. DirectCast does not convert, so a
				' stored value that is not a String throws InvalidCastException instead of being
				' coerced.
				Return DirectCast(Getter("OrderNumber"), System.String)
			End Get
			Set(ByVal Value As String)
				Setter("OrderNumber", Value)
			End Set
		End Property
		<System.ComponentModel.DisplayName("Order Line Number")> _
		Public Overridable Property OrderLineNumber() As Int32 Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.OrderLineNumber
			Get
				' Unboxing through DirectCast needs the stored value to be an Int32 exactly; a
				' boxed Int64 or Decimal would throw InvalidCastException rather than narrow.
				Return DirectCast(Getter("OrderLineNumber"), System.Int32)
			End Get
			Set(ByVal Value As Int32)
				Setter("OrderLineNumber", Value)
			End Set
		End Property
		''' <summary>
		''' The display name says "Facility Master ID", while the key stored through Getter and
		''' Setter is "FacilityMasterCustomer".
		''' </summary>
		<System.ComponentModel.DisplayName("Facility Master ID")> _
		Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.FacilityMasterCustomer
			Get
				Return DirectCast(Getter("FacilityMasterCustomer"), System.String)
			End Get
			Set(ByVal Value As String)
				Setter("FacilityMasterCustomer", Value)
			End Set
		End Property
		<System.ComponentModel.DisplayName("Facility Sub ID")> _
		Public Overridable Property FacilitySubCustomer() As Int32 Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.FacilitySubCustomer
			Get
				Return DirectCast(Getter("FacilitySubCustomer"), System.Int32)
			End Get
			Set(ByVal Value As Int32)
				Setter("FacilitySubCustomer", Value)
			End Set
		End Property
		''' <summary>
		''' This property holds a code object implementing ICode rather than a raw string;
		''' FacilityRoomIdString below offers a string view of the same "FacilityRoomId" entry.
		''' </summary>
		<System.ComponentModel.DisplayName("Facility Room Code")> _
		Public Overridable Property FacilityRoomId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.FacilityRoomId
			Get
				Return DirectCast(Getter("FacilityRoomId"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("FacilityRoomId", Value)
			End Set
		End Property
		''' <summary>
		''' This string view is not Overridable and is not part of IFacilityOrderDetail. It reads
		''' the same "FacilityRoomId" entry as FacilityRoomId.
		''' </summary>
		Public Property FacilityRoomIdString() As String
			Get
				' This calls the two-argument Getter overload with True and converts the result
				' with CStr, which accepts non-string values that DirectCast would reject.
				Return CStr(Getter("FacilityRoomId", True))
			End Get
			Set(ByVal Value As String)
				' The new code is found through the List of the current FacilityRoomId and then
				' converted with ToCodeObject. FacilityRoomId must therefore already be
				' non-Nothing, or the member access throws NullReferenceException.
				Me.FacilityRoomId = Me.FacilityRoomId.List(Value).ToCodeObject
			End Set
		End Property
		<System.ComponentModel.DisplayName("Setup Time")> _
		Public Overridable Property SetupTime() As Int32 Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.SetupTime
			Get
				' SetupTime and BreakdownTime are plain Int32 values. No unit is stated or
				' enforced here.
				Return DirectCast(Getter("SetupTime"), System.Int32)
			End Get
			Set(ByVal Value As Int32)
				Setter("SetupTime", Value)
			End Set
		End Property
		<System.ComponentModel.DisplayName("Start Date")> _
		Public Overridable Property StartDate() As Date Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.StartDate
			Get
				' The stored value must be a boxed DateTime for DirectCast to succeed; Date and
				' System.DateTime are the same type in VB.
				Return DirectCast(Getter("StartDate"), System.DateTime)
			End Get
			Set(ByVal Value As Date)
				Setter("StartDate", Value)
			End Set
		End Property
		<System.ComponentModel.DisplayName("End Date")> _
		Public Overridable Property EndDate() As Date Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.EndDate
			Get
				Return DirectCast(Getter("EndDate"), System.DateTime)
			End Get
			Set(ByVal Value As Date)
				Setter("EndDate", Value)
			End Set
		End Property
		<System.ComponentModel.DisplayName("Break Down Time")> _
		Public Overridable Property BreakdownTime() As Int32 Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.BreakdownTime
			Get
				Return DirectCast(Getter("BreakdownTime"), System.Int32)
			End Get
			Set(ByVal Value As Int32)
				Setter("BreakdownTime", Value)
			End Set
		End Property
		<System.ComponentModel.DisplayName("Expected Attendance")> _
		Public Overridable Property ExpectedAttendance() As Int32 Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.ExpectedAttendance
			Get
				Return DirectCast(Getter("ExpectedAttendance"), System.Int32)
			End Get
			Set(ByVal Value As Int32)
				Setter("ExpectedAttendance", Value)
			End Set
		End Property
		''' <summary>
		''' ConfigurationCode follows the same pattern as FacilityRoomId: a code object, with a
		''' string companion property below.
		''' </summary>
		<System.ComponentModel.DisplayName("Configuration Code")> _
		Public Overridable Property ConfigurationCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.ConfigurationCode
			Get
				Return DirectCast(Getter("ConfigurationCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("ConfigurationCode", Value)
			End Set
		End Property
		Public Property ConfigurationCodeString() As String
			Get
				Return CStr(Getter("ConfigurationCode", True))
			End Get
			Set(ByVal Value As String)
				' This works like the FacilityRoomIdString setter. It resolves Value against the
				' list of the current ConfigurationCode, so ConfigurationCode must not be Nothing
				' beforehand.
				Me.ConfigurationCode = Me.ConfigurationCode.List(Value).ToCodeObject
			End Set
		End Property
		''' <summary>
		''' The audit properties from here on have no Set accessor, so callers can only read them.
		''' Whatever sets them must do so below this class, through the stored "AddedBy", "AddedOn",
		''' "ChangedBy" and "ChangedOn" entries.
		''' </summary>
		<System.ComponentModel.DisplayName("Added by")> _
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.AddedBy
			Get
				Return DirectCast(Getter("AddedBy"), System.String)
			End Get
		End Property
		<System.ComponentModel.DisplayName("Added on")> _
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.AddedOn
			Get
				Return DirectCast(Getter("AddedOn"), System.DateTime)
			End Get
		End Property
		<System.ComponentModel.DisplayName("Modified by")> _
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.ChangedBy
			Get
				Return DirectCast(Getter("ChangedBy"), System.String)
			End Get
		End Property
		<System.ComponentModel.DisplayName("Modified on")> _
		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.ChangedOn
			Get
				Return DirectCast(Getter("ChangedOn"), System.DateTime)
			End Get
		End Property
		''' <summary>
		''' ConcurrencyId is an Int64, so the stored value must be a boxed Long; a boxed Int32 would
		''' fail the DirectCast.
		''' </summary>
		<System.ComponentModel.DisplayName("Concurrency ID")> _
		Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.ConcurrencyId
			Get
				Return DirectCast(Getter("ConcurrencyId"), System.Int64)
			End Get
		End Property
		''' <summary>
		''' This returns the related meetings collection as IMeetingRoomScheduleMasters, read
		''' through the same Getter as the scalar properties. No setter is provided.
		''' </summary>
		<System.ComponentModel.DisplayName("Booked Meetings")> _
		Public Overridable ReadOnly Property MeetingRoomScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetail.MeetingRoomScheduleMasters
			Get
				Return DirectCast(Getter("MeetingRoomScheduleMasters"), CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
			End Get
		End Property
#End Region
#Region "Property Metadata"
		''' <summary>
		''' This is a Shared function and Shadows any base member of the same name, so it is reached
		''' through this class name. It asks App.TypeCache for the properties of the concrete type
		''' resolved for IFacilityOrderDetail that carry Bindable(True).
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim props As System.ComponentModel.PropertyDescriptorCollection
			' In VB, attributes(0) declares a one-element array: the bound is the last index, not
			' the length.
			Dim attributes(0) As System.Attribute
			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' This list fixes the display order. PropertyDescriptorCollection.Sort(String())
			' places these names first, in this sequence, and orders any remaining descriptors by
			' the default alphabetical sort. It returns a new collection.
			Dim propertydefs() As String = {"OrderNumber", "OrderLineNumber", "FacilityMasterCustomer", "FacilitySubCustomer", "FacilityRoomId", "SetupTime", "StartDate", "EndDate", "BreakdownTime", "ExpectedAttendance", "ConfigurationCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}

			props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetail)), attributes)
			Return props.Sort(propertydefs)
		End Function
#End Region
	End Class


	<System.Serializable(), System.ComponentModel.Description("A collection of FacilityProductFacility objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
	Partial Public Class [FacilityProductFacilities]
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.FacilityInfo.IFacilityProductFacilities

		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' The default name applies only when Name is empty, so a name passed to the (Name,
		''' ParentObject) constructor is kept. Each concrete type is resolved from its interface
		''' with GetAPITypeForInterface, so the list and item types come from that lookup rather
		''' than being named directly.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "FacilityProductFacilities"
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FacilityInfo
			Me._ListInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilities)
			Me._ListType = GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacility)
			Me._ItemType = GetAPITypeForInterface(Me._ItemInterface)
		End Sub

#Region "List Methods"
		''' <summary>
		''' An out-of-range index returns Nothing instead of throwing. For example, with Count = 3,
		''' index 3 and index -1 both return Nothing, and index 2 returns the third item. And
		''' evaluates both comparisons, which is harmless here.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFacilityProductFacility Implements IFacilityProductFacilities.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), IFacilityProductFacility)
				Else
					Return Nothing
				End If
			End Get
		End Property
		''' <summary>
		''' The filter is reset first so that criteria from an earlier Fill do not build up. The
		''' three values added match the three KeyPosition properties in the schema. For example,
		''' Fill(42, "ABC", 1) adds "42", "ABC" and "1" and then runs the parameterless base Fill.
		''' </summary>
		Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Int32)
			Me.Filter.Reset()
			Me.Filter.Add("ProductId", CStr(ProductId))
			Me.Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
			Me.Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
			Me.Fill()
		End Sub
		''' <summary>
		''' The returned index is Count - 1 after MyBase.Add, which is the added item's position
		''' only if the base appends at the end.
		''' </summary>
		Overloads Function Add(ByVal Item As IFacilityProductFacility) As Integer Implements IFacilityProductFacilities.Add
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function
		Overloads Function AddNew() As IFacilityProductFacility Implements IFacilityProductFacilities.AddNew
			Return DirectCast(MyBase.AddNew(), IFacilityProductFacility)
		End Function
		''' <summary>
		''' IsNewObjectFlag is set explicitly on the object from BaseCreateNew. Unlike Add, this
		''' method itself makes no MyBase.Add call.
		''' </summary>
		Overloads Function CreateNew() As IFacilityProductFacility Implements IFacilityProductFacilities.CreateNew
			Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return DirectCast(obj, IFacilityProductFacility)
		End Function
		Overloads Sub Remove(ByVal Item As IFacilityProductFacility) Implements IFacilityProductFacilities.Remove
			MyBase.Remove(Item)
		End Sub
#End Region
#Region "Schema Initialization"
		''' <summary>
		''' The schema name is the full name of the list interface set in InitializeClass, so
		''' InitializeClass must have assigned _ListInterface before this runs.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Facility Product Facility"
			schema.TableName = "FAC_PRODUCT_FACILITY"
			schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			Dim ProductId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
			With ProductId
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 to 3 (ProductId, FacilityMasterCustomer, FacilitySubCustomer)
				' forms the composite key. These are the same three values that Fill filters on
				' and that the Rooms relationship passes on.
				.KeyPosition = 1
				.MinValue = 0
				' The upper bound is twelve nines, which is well within Int64 range.
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "NUMERIC_ID"
			End With
			schema.Add(ProductId)

			Dim FacilityMasterCustomer As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With FacilityMasterCustomer
				.Name = "FacilityMasterCustomer"
				.ColumnName = "FACILITY_MAST_CUST"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Facility ID"
				.Description = "This value property displays the facility customer ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				' The maximum length comes from the runtime parameter CustomerIDLength, converted
				' with CInt, rather than from a fixed number. The value is also set to uppercase
				' and padded on the left with "0" and no prefix.
				.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = CChar("0")
				.PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "CUSTOMER_ID"
			End With
			schema.Add(FacilityMasterCustomer)

			Dim FacilitySubCustomer As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With FacilitySubCustomer
				.Name = "FacilitySubCustomer"
				.ColumnName = "FACILITY_SUB_CUST"
				.Type = GetType(System.Int32)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Sub ID"
				.Description = "This value property displays the facility subcustomer ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				' The sub-customer key runs from -999 to 999, so negative values are within range.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "SUB_SEQUENCE"
			End With
			schema.Add(FacilitySubCustomer)

			Dim AddedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				' AddedBy is marked required; ChangedBy, AddedOn and ChangedOn below are not.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "USER_ID"
			End With
			schema.Add(AddedBy)

			Dim AddedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
			With AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				' AddedOn and ChangedOn set no Min or Max values and no IsRequired flag, only the
				' lowercase "datetime" TypeRef.
				.TypeRef = "datetime"
			End With
			schema.Add(AddedOn)

			Dim ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "USER_ID"
			End With
			schema.Add(ChangedBy)

			Dim ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
			With ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "datetime"
			End With
			schema.Add(ChangedOn)

			Dim ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
			With ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				' ConcurrencyId uses the same 0 to 999999999999 range as ProductId, but has no
				' KeyPosition and is not required.
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
				.TypeRef = "CONCURRENCY_ID"
			End With
			schema.Add(ConcurrencyId)

			' Rooms is a FlatList linked by all three key fields, each mapped to a property of the
			' same name in IFacilityProductFacilityRooms and flagged Inward.
			Dim Rooms As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With Rooms
				.Name = "Rooms"
				.Type = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the different rooms for the facility."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Each RelationshipPair maps a local property name to a target property name. The
				' third argument is True for every pair in this schema.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.FlatList
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
			End With
			schema.Add(Rooms)

			' FacilityInfo joins to the customers collection with KeyJoin and MaxOccurs 1. Here
			' the local names differ from the target names: FacilityMasterCustomer maps to
			' MasterCustomerId, and FacilitySubCustomer maps to SubCustomerId.
			Dim FacilityInfo As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With FacilityInfo
				.Name = "FacilityInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = "FacilityInfo"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.KeyJoin
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
			End With
			schema.Add(FacilityInfo)

			' FacilityDetail is also a KeyJoin with MaxOccurs 1, but to ICustomerFacilities, where
			' the two customer fields keep their local names.
			Dim FacilityDetail As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With FacilityDetail
				.Name = "FacilityDetail"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerFacility)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = "FacilityDetail"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilities)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.Inward))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.KeyJoin
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
			End With
			schema.Add(FacilityDetail)

			' FacilityName is the only value property in this schema with no ColumnName,
			' KeyPosition or TypeRef.
			Dim FacilityName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With FacilityName
				.Name = "FacilityName"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Facility Name"
				.Description = ""
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly_
			End With
			schema.Add(FacilityName)

			' The schema is registered only after every property and relationship has been added
			' to it.
			Me.Schemas.Add(schema)
		End Sub
#End Region
#Region "Property Metadata"
		''' <summary>
		''' Descriptors come from the item type, not from this collection. The lookup finds a public
		''' static PropertyDescriptors method, including inherited ones through FlattenHierarchy,
		''' and invokes it with no target and no arguments. If no such method exists,
		''' TypeDescriptor.GetProperties(t) is returned instead. If the item type declared more than
		''' one public static overload with that name, GetMethod would throw
		''' AmbiguousMatchException.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim t As Type = GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityProductFacility))
			Dim mi As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function
#End Region
	End Class

End Namespace
