' Defines the bindable, serializable list type for meeting facility rooms, with one schema that
' maps each room to the MTG_FACILITY_ROOM table. InitializeClass must run before InitializeSchema.
' It sets the name and the interface fields, and it resolves the concrete list and item types
' through App.GetAPITypeForInterface. The schema reads _ListInterface when it names itself. A room
' is keyed by facility master customer, subcustomer and room ID, in that order. The typed Fill
' overload filters on exactly those three values, and the same three values link each room to its
' four child lists. The typed indexer and the add and remove members wrap base members with casts
' to and from IMeetingFacilityRoom. The shared PropertyDescriptors resolves the item type and
' defers to that type's own static PropertyDescriptors when one exists.
Imports System.ComponentModel
Imports System.Reflection


Namespace MeetingInfo
	''' <summary>
	''' A collection of MeetingFacilityRoom objects.
	''' </summary>
	<Serializable()>
	<ComponentModel.Bindable(True)>
	<ComponentModel.ListBindable(True)>
	<ComponentModel.Description("A collection of MeetingFacilityRoom objects.")>
	Public Class MeetingFacilityRooms
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.MeetingInfo.IMeetingFacilityRooms

		''' <summary>
		'''Constructor
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		'''Constructor
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Passes the organisation and organisation-unit identifiers straight to the base;
			' nothing in this class checks or keeps them.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		'''Constructor
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		'''Constructor
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization constructor, needed because the class is marked Serializable; the
			' restored state goes through the base's handling of info and context.
			MyBase.New(info, context)
		End Sub

		''' <summary>
		'''Initialize the  class with values specific to this class
		''' </summary>
		Protected Overrides Sub InitializeClass()

			' Only an empty Name is replaced, so a name that is already set when this runs is kept
			' instead of the default.
			If Name.Length = 0 Then
                Name = "MeetingFacilityRooms"
			End If

            ' Tags the collection with the MeetingInfo value of NamespaceEnum.
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.MeetingInfo
			' Each interface field is assigned before its concrete type is looked up, because the
			' lookup reads that field; reordering would pass the field before it is set.
			_ListInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRooms)
			' The concrete list and item types come from a lookup keyed by interface rather than
			' being named here, so whatever class App maps to each interface is the one used.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		''' <summary>
		'''Property for accessing a Business Object by its index in the collection
		''' </summary>
		''' <value>The index of the business object to return.</value>
		''' <returns>Returns the requested Business Object.</returns>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0
                ' to 2 return rooms while -1 or 3 give Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' Shadows the base indexer so callers get the room interface without a cast of
                    ' their own; CType throws at run time if a stored object does not implement
                    ' IMeetingFacilityRoom.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Fill the list using search parameters
        ''' </summary>
        Public Overridable Overloads Sub Fill(
        ByVal FacilityMasterCustomer As System.String,
        ByVal FacilitySubCustomer As System.Int32,
        ByVal FacilityRoomId As System.String)
            ' Reset runs first, so the filter is rebuilt from just the three values below rather
            ' than added to an earlier search.
            Filter.Reset()
            ' The three criteria are the same properties the schema gives key positions 1, 2 and
            ' 3.
            Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
            ' The subcustomer is converted with CStr before it is added, so 7 becomes "7"; the
            ' other two criteria are already strings.
            Filter.Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
            Filter.Add("FacilityRoomId", FacilityRoomId)
            ' Delegates to the parameterless Fill overload only after the filter is fully built.
            Fill()
        End Sub

		''' <summary>
		'''Adds an existing item to the collection
		''' </summary>
		''' <param name="Item">The item to be added</param>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom) As Integer Implements CALNENIX.API.MeetingInfo.IMeetingFacilityRooms.Add
            ' The item is widened to IBusinessObject for the base Add, and the returned index is
            ' Count - 1 taken after the add, so adding to a list of 3 returns 3.
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            Return Me.Count - 1
        End Function

		''' <summary>
		'''Adds a new business object to the collection
		''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom Implements CALNENIX.API.MeetingInfo.IMeetingFacilityRooms.AddNew
            ' Goes through BindingList(Of IBusinessObject).AddNew, so the binding-list machinery
            ' creates and appends the item and raises its events; the result is then cast to the
            ' room interface. The DirectCast compiles because the base collection derives from
            ' that BindingList.
            Return CType(DirectCast(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
        End Function

		''' <summary>
		'''Create a new business object
		''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom Implements CALNENIX.API.MeetingInfo.IMeetingFacilityRooms.CreateNew
            Dim itm As CALNENIX.API.Core.IBusinessObject

            ' Unlike AddNew, nothing in this method adds the object to the list; it only obtains
            ' the object from BaseCreateNew.
            itm = MyBase.BaseCreateNew()
            ' The new-object flag is set here on every object returned, whatever state
            ' BaseCreateNew left it in.
            itm.IsNewObjectFlag = True

            Return CType(itm, CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
        End Function

		''' <summary>
		'''Remove an element from the collection
		''' </summary>
		''' <param name="Item">The item to be removed from the collection</param>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom) Implements CALNENIX.API.MeetingInfo.IMeetingFacilityRooms.Remove
            ' Widens the room to IBusinessObject so that the base Remove is the one called.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub


		''' <summary>
		'''Initialize the class schema
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			' Some of these variables are reused for later properties (propInfoInteger,
			' propInfoBoolean, propInfoList). Each reuse first assigns a New instance, so an
			' object already added to the schema is not changed by the later With block.
			Dim propInfo As CALNENIX.API.Core.StringValuePropertyInfo
			Dim propInfoDate As CALNENIX.API.Core.DateValuePropertyInfo
			Dim propInfoString As CALNENIX.API.Core.StringValuePropertyInfo
			Dim propInfoDateC As CALNENIX.API.Core.DateValuePropertyInfo
			Dim propInfoStringComments As CALNENIX.API.Core.StringValuePropertyInfo
			Dim propInfoLong As CALNENIX.API.Core.LongValuePropertyInfo
			Dim propInfoInteger, propInfoInteger1 As CALNENIX.API.Core.IntegerValuePropertyInfo
			Dim propInfoStringMD As CALNENIX.API.Core.StringValuePropertyInfo
			Dim propInfoBoolean As CALNENIX.API.Core.BooleanValuePropertyInfo
			Dim propInfoStringMRId, propInfoStringCustomer As CALNENIX.API.Core.StringValuePropertyInfo
			Dim propInfoIntegerSub, propInfoIntegerLength As CALNENIX.API.Core.IntegerValuePropertyInfo

			' A single schema describes the whole item type, and it is registered in Schemas only
			' at the end, after every property has been added.
			Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			' Naming the schema after the list interface needs _ListInterface, so InitializeClass
			' must have run before this method.
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Meeting Facility Room"
			' The table-backed properties below each carry a ColumnName in this table, while
			' RoomSquareArea and Visible have none.
			schema.TableName = "MTG_FACILITY_ROOM"
			schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' Property
			'Create property information object
			propInfoStringCustomer = New CALNENIX.API.Core.StringValuePropertyInfo
			With propInfoStringCustomer
				.Name = "FacilityMasterCustomer"
				.ColumnName = "FACILITY_MAST_CUST"
				.Type = GetType(System.String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Facility ID"
				.Description = "This value property displays the facility's customer ID."
				.IsValueType = True
				' Together with KeyPosition 1 and IsReadOnly.OnUpdate, this makes the customer ID
				' the required first part of the three-part key and marks it read-only on update.
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.CharactersAllCaps
				' Padding is to the left with '0' and an empty prefix, and capitalization is all
				' caps; the length limit comes from ApplicationRuntimeParameters rather than a
				' fixed number.
				.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "CUSTOMER_ID"
				.IsAvailableforAdvancedSearch = True
			End With

			'Add to schema
			schema.Add(propInfoStringCustomer)

			' Property
			'Create property information object
			propInfoIntegerSub = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propInfoIntegerSub
				.Name = "FacilitySubCustomer"
				.ColumnName = "FACILITY_SUB_CUST"
				.Type = GetType(System.Int32)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Sub ID"
				.Description = "This value property displays the facility's subcustomer ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' Second key part, also read-only on update, with an allowed range of 0 to 999 and
				' a default of 0.
				.KeyPosition = 2
				.DefaultValue = CInt(0)
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "SUB_SEQUENCE"
				.IsAvailableforAdvancedSearch = True
			End With

			'Add to schema
			schema.Add(propInfoIntegerSub)

			' Property
			'Create property information object
			propInfoStringMD = New CALNENIX.API.Core.StringValuePropertyInfo
			With propInfoStringMD
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(System.String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Room Description"
				.Description = "This value property displays the room description."
				.IsValueType = True
				' Required but given no KeyPosition or IsReadOnly.OnUpdate, unlike the key
				' properties; it has a limit of 50 characters.
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With

			'Add to schema
			schema.Add(propInfoStringMD)

			' Property
			'Create property information object
			propInfoIntegerLength = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propInfoIntegerLength
				.Name = "Length"
				.ColumnName = "LENGTH"
				.Type = GetType(System.Int32)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Length"
				.Description = "This value property displays the length of the room."
				.IsValueType = True
				.IsRequired = True
				' Length and Width share the same 0 to 99999 range and 0 default, and both are
				' required.
				.DefaultValue = CInt(0)
				.MinValue = 0
				.MaxValue = 99999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "numeric"
			End With

			'Add to schema
			schema.Add(propInfoIntegerLength)

			' Property
			'Create property information object
			propInfoInteger = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propInfoInteger
				.Name = "Width"
				.ColumnName = "WIDTH"
				.Type = GetType(System.Int32)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Width"
				.Description = "This value property displays the width of the room."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = CInt(0)
				.MinValue = 0
				.MaxValue = 99999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "numeric"
			End With

			'Add to schema
			schema.Add(propInfoInteger)

			' Property
			'Create property information object
			propInfoStringComments = New CALNENIX.API.Core.StringValuePropertyInfo
			With propInfoStringComments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(System.String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Comments"
				.Description = "This value property displays any comments."
				.IsValueType = True
				' Comments is the only free-text property here that is not required, and it allows
				' up to 2000 characters.
				.MaxLength = 2000
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "COMMENTS_LONG"
			End With

			'Add to schema
			schema.Add(propInfoStringComments)

			' Property
			'Create property information object
			propInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With propInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				' AddedBy is required while ChangedBy below is not; both are limited to 20
				' characters and set to all caps.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.CharactersAllCaps
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "USER_ID"
			End With

			'Add to schema
			schema.Add(propInfo)

			' Property
			'Create property information object
			propInfoDate = New CALNENIX.API.Core.DateValuePropertyInfo
			With propInfoDate
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				' The added and modified dates carry no range or required setting, only their
				' column and type.
				.TypeRef = "datetime"
			End With

			'Add to schema
			schema.Add(propInfoDate)

			' Property
			'Create property information object
			propInfoString = New CALNENIX.API.Core.StringValuePropertyInfo
			With propInfoString
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.CharactersAllCaps
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "USER_ID"
			End With

			'Add to schema
			schema.Add(propInfoString)

			' Property
			'Create property information object
			propInfoDateC = New CALNENIX.API.Core.DateValuePropertyInfo
			With propInfoDateC
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was modified."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "datetime"
			End With

			'Add to schema
			schema.Add(propInfoDateC)

			' Property
			'Create property information object
			propInfoLong = New CALNENIX.API.Core.LongValuePropertyInfo
			With propInfoLong
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				' The range reaches twelve digits (999999999999), which needs the Int64 type set
				' above, because Int32 stops at 2147483647.
				.MaxValue = 999999999999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "CONCURRENCY_ID"
			End With

			'Add to schema
			schema.Add(propInfoLong)

			' Property

			'Create property information object
			propInfoStringMRId = New CALNENIX.API.Core.StringValuePropertyInfo
			With propInfoStringMRId
				.Name = "FacilityRoomId"
				.ColumnName = "FACILITY_ROOM_ID"
				.Type = GetType(System.String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Facility Room ID"
				.Description = "This value property displays the facility room ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' Third and last key part, read-only on update, with up to 24 characters and no
				' padding or capitalization rule, unlike the customer ID.
				.KeyPosition = 3
				.MaxLength = 24
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "varchar"
			End With

			'Add to schema
			schema.Add(propInfoStringMRId)


			' Property
			'Create property information object
			propInfoInteger1 = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propInfoInteger1
				.Name = "DefaultSetUpTime"
				.ColumnName = "DEFAULT_SETUP_TIME"
				.Type = GetType(System.Int32)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Defaul tSet UpTime"
				.Description = "DefaultSetUpTime Default set up time for the room."
				.IsValueType = True
				' DefaultSetUpTime and DefaultBreakDownTime both allow 0 to 999; only
				' DefaultBreakDownTime sets a DefaultValue of 0.
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "numeric"
			End With

			'Add to schema
			schema.Add(propInfoInteger1)

			' Property
			'Create property information object
			propInfoInteger = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With propInfoInteger
				.Name = "DefaultBreakDownTime"
				.ColumnName = "DEFAULT_BREAKDOWN_TIME"
				.Type = GetType(System.Int32)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Default Break Down Time"
				.Description = "Default Break Down Time default breakdown for the current room"
				.IsValueType = True
				.DefaultValue = CInt(0)
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "numeric"
			End With

			'Add to schema
			schema.Add(propInfoInteger)

			' Property
			'Create property information object
			propInfoBoolean = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With propInfoBoolean
				.Name = "EnforceConflictCheckFlag"
				.ColumnName = "FAC_ENFORCE_CONFLICT_CHECKING_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Enforce Conflict Check"
				.Description = "EnforceConflictCheckFlag indicates whehter the room has to be included in conflict checking"
				.IsValueType = True
				' The conflict-check flag defaults to False and maps to
				' FAC_ENFORCE_CONFLICT_CHECKING_FLAG with TypeRef YES_NO.
				.DefaultValue = CBool(False)
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.TypeRef = "YES_NO"
			End With

			'Add to schema
			schema.Add(propInfoBoolean)

			' Property
			'Create property information object
			Dim propInfoCode As New CALNENIX.API.Core.CodePropertyInfo
			' A code property whose value type is AppCode rather than a plain string; its two
			' parameters, Subsystem "MTG" and Type "ROOM_TYPE", go with it to the framework.
			With propInfoCode
				.Name = "RoomTypeCode"
				.ColumnName = "ROOM_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Room Type"
				.Description = "This code property displays the Room Type code."
				.IsRequired = True
				' Read-only on update even though it has no KeyPosition, so room type joins the
				' three key columns in being fixed after insert.
				.IsReadOnly.OnUpdate = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write

				'Add code parameter
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ROOM_TYPE", False))
			End With
			'Add to schema
			schema.Add(propInfoCode)

			' Property
			'Create property information object
			Dim propInfoList As New CALNENIX.API.Core.ListPropertyInfo
			' First of four child lists. Each list is linked to the room through the same three
			' key pairs, so a room's customer, subcustomer and room ID are matched to the
			' same-named properties on its capacities, schedule details, schedule masters and
			' costs.
			With propInfoList
				.Name = "RoomCapacities"
                .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCapacities)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListValue
				.Caption = ""
				.Description = "This list property displays the room capacities."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCapacities)

				' MinOccurs and MaxOccurs are both set to 0 here, and the other three lists use
				' the same values.
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				' Marks the list as children of the room; each key pair above is flagged
				' AllOperations with its third argument True.
				.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Children
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
			End With

			'Add to schema
			schema.Add(propInfoList)

			' Property
			'Create property information object
			propInfoList = New CALNENIX.API.Core.ListPropertyInfo
			With propInfoList
				.Name = "RoomScheduleDetails"
                .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListValue
				.Caption = ""
				.Description = "This list property displays the room schedule details."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Children
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
			End With

			'Add to schema
			schema.Add(propInfoList)


			' Property
			'Create property information object
			propInfoList = New CALNENIX.API.Core.ListPropertyInfo
			With propInfoList
				.Name = "RoomScheduleMasters"
                .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListValue
				' Only RoomCosts among the four lists has a non-empty caption; the others pass "".
				.Caption = ""
				.Description = "This list property displays the room schedule masters."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Children
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
			End With

			'Add to schema
			schema.Add(propInfoList)

			' Property
			'Create property information object
			propInfoList = New CALNENIX.API.Core.ListPropertyInfo
			With propInfoList
				.Name = "RoomCosts"
                .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCosts)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListValue
				.Caption = "Room Costs"
				.Description = "This list property displays the room costs."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCosts)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityMasterCustomer", "FacilityMasterCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilitySubCustomer", "FacilitySubCustomer", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				'Add property to relationship
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FacilityRoomId", "FacilityRoomId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AllOperations))

				.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Children
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
			End With

			'Add to schema
			schema.Add(propInfoList)


			' Property
			'Create property information object
			Dim propInfoDecimal As New CALNENIX.API.Core.DecimalValuePropertyInfo
			With propInfoDecimal
                ' Has no ColumnName, so unlike the properties above it is not tied to a column of
                ' MTG_FACILITY_ROOM. Its description calls it length times width, for example
                ' Length 12 and Width 10 give 120.
                .Name = "RoomSquareArea"
                .Type = GetType(System.Decimal)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Room Square Area"
                .Description = "This transient property returns the result of room length times room width."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
                .DefaultValue = CInt(0)

			End With
			'Add to schema
			schema.Add(propInfoDecimal)

			' Property
			'Create property information object
			propInfoBoolean = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With propInfoBoolean
				' Visible also has no ColumnName and defaults to True.
				.Name = "Visible"
				.Type = GetType(System.Boolean)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Visible"
				.Description = ""
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Read_Write
				.DefaultValue = CBool(True)
			End With

			'Add to schema
			schema.Add(propInfoBoolean)

			' Registers the finished schema in Schemas; each call of this method creates and adds
			' a new Schema object.
			Schemas.Add(schema)

		End Sub

		'Returns a PropertyDescriptorCollection for historical databinding purposes
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim method As MethodInfo
			Dim typ As Type

            ' Works from the item type rather than this collection, because the descriptors
            ' describe the properties of each room.
            typ = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingFacilityRoom))

			' FlattenHierarchy lets the search also find a public Shared PropertyDescriptors
			' declared on a base class of the item type.
			method = typ.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If method Is Nothing Then
				' Without such a method, falls back to the standard TypeDescriptor properties of
				' the item type.
				Return TypeDescriptor.GetProperties(typ)
			Else
				' The method is invoked with no target and no arguments, so it must be Shared and
				' parameterless; its result is cast to PropertyDescriptorCollection.
				Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

  End Class
End Namespace
