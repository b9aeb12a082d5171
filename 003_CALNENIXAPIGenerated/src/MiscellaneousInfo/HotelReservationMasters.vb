' Holds hotel reservation master records as a typed collection on top of BusinessObjectCollection,
' exposed through the IHotelReservationMasters interface. InitializeClass names the list and
' resolves the concrete list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema then describes the HOTEL_RESERVATION_MASTER table,
' its columns and two master-detail child lists keyed on ReservationId, and registers that schema
' in Schemas. InitializeSchema reads _ListInterface, so InitializeClass must run before it.
' Fill(ReservationId) narrows the shared Filter to one reservation before delegating to the base
' Fill, and the indexer, Add, AddNew and Remove cast between the base collection and
' IHotelReservationMaster.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

	''' <summary>
	''' A collection of Hotel Reservation Master objects
	''' </summary>
	''' <remarks></remarks>
	<Serializable(), _
	Description("A collection of Hotel Reservation Master objects"), _
	ListBindable(True), _
	Bindable(True)> _
	Public Class HotelReservationMasters
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters


#Region "Constructors"

		'''' <summary>
		'''' Creates a new instance of a collection of Hotel Reservation Master objects
		'''' </summary>
		'''' <remarks></remarks>
		Public Sub New()
			' Sets nothing itself; the list name, namespace and types are assigned later in
			' InitializeClass.
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance of a collection of Hotel Reservation Master objects
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Passes the organisation and organisation unit identifiers straight to the base
			' collection, which keeps them for this list.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''''' <summary>
		''''' Creates a new instance of a collection of Hotel Reservation Master objects
		''''' </summary>
		''''' <remarks></remarks>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' Used when the list belongs to a parent object; a non-empty Name given here is kept,
			' because InitializeClass only supplies a default when Name is empty.
			MyBase.New(Name, ParentObject)
		End Sub

		''''' <summary>
		''''' Creates a new instance of a collection of Hotel Reservation Master objects
		''''' </summary>
		''''' <remarks></remarks>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization constructor that the Serializable attribute needs; the base class
			' restores the state from info and context.
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' This method allows derived classes to set defaults.  InitializeClass is called by the factory
		'''   method, and NOT the constructor, hence including code inside InitializeClass is, in most ways,
		'''   functionally equivalent to including the code in the constructor.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InitializeClass()

			' Name is read with .Length, so it must already be a string (possibly empty) and not
			' Nothing at this point; an explicit name from a constructor is left untouched.
			If Me.Name.Length = 0 Then Me.Name = "HotelReservationMasters"

			' Tags the list with the MiscellaneousInfo namespace value from the core enumeration.
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo

			' The interface is stored first because the next line resolves the concrete list type
			' from it, and InitializeSchema later uses its FullName as the schema name.
			Me._ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters)
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

			' The item type is resolved the same way as the list type, so the implementation
			' behind IHotelReservationMaster can be replaced without changing this class.
			Me._ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

#End Region

#Region "Property Code"

		''' <summary>
		''' Returns Nothing for an index outside the list instead of throwing; with 3 items, indexes
		''' 0 to 2 return objects, while -1 or 3 return Nothing.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' DirectCast throws InvalidCastException if the stored item does not implement
					' IHotelReservationMaster.
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster)
				Else
					Return Nothing
				End If
			End Get
		End Property

#End Region

#Region "Methods"

		''''' <summary>
		''''' Fills the collection with DB data
		''''' </summary>
		''''' <remarks></remarks>
		Public Overridable Overloads Sub Fill(ByVal ReservationId As Long) Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters.Fill

			' Clears earlier criteria first, so calling Fill(42) and then Fill(7) filters only on
			' 7 and does not combine both conditions.
			Me.Filter.Reset()
			' The filter key is the schema property name ReservationId, not the column name
			' RESERVATION_ID, and the Long is passed as text, for example 42 becomes "42".
			Me.Filter.Add("ReservationId", CStr(ReservationId))

			' The parameterless base Fill loads the rows using the filter set up just above.
			Me.Fill()

		End Sub


		''' <summary>
		''' This method adds a CALNENIX.API.MiscellaneousInfo object to the collection
		''' </summary>
		''' <param name="Item">The CALNENIX.API.MiscellaneousInfo object to add to the collection</param>
		''' <returns>Returns the 0 based index of the added CALNENIX.API.MiscellaneousInfo object</returns>
		''' <remarks></remarks>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster) As Integer Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters.Add

			' The returned index assumes the base Add appends at the end; with 2 items already
			' present, Count becomes 3 after the add and 2 is returned.
			MyBase.Add(Item)

			Return Me.Count - 1

		End Function


		''' <summary>
		''' Adds a new CALNENIX.API.MiscellaneousInfo object to the collection
		''' </summary>
		''' <returns>
		''' Returns the newly added CALNENIX.API.MiscellaneousInfo object
		''' </returns>
		''' <remarks></remarks>
		Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters.AddNew

			' Creation and insertion are left to the base collection; this overload only narrows
			' the result to the item interface.
			Return MyBase.AddNew()

		End Function

		''' <summary>
		''' Creates a new CALNENIX.API.MiscellaneousInfo object and sets each of its property with any
		'''   values from this list that have been set with default values.
		''' </summary>
		''' <returns>
		''' Returns a CALNENIX.API.MiscellaneousInfo
		''' </returns>
		''' <remarks></remarks>
		Public Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters.CreateNew

			' BaseCreateNew builds the object; this method marks it as new before returning it.
			Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			' Sets the flag so the object is treated as a new record rather than one loaded from
			' the database.
			obj.IsNewObjectFlag = True

			' Narrows the generic business object to the hotel reservation master interface for
			' callers.
			Return DirectCast(obj, CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster)

		End Function

		''' <summary>
		''' This method removes a CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster
		'''   from the collection.
		''' </summary>
		''' <param name="Item">The a CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster</param>
		''' <remarks></remarks>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster) Implements CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters.Remove

			MyBase.Remove(Item)

		End Sub

		''' <summary>
		''' Returns the property descriptors of the Hotel Reservation Master item type.
		''' </summary>
		''' <remarks></remarks>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim descriptorMethod As System.Reflection.MethodInfo
			' Resolves the item type from its interface at call time, because this Shared method
			' has no instance and cannot use _ItemType.
			Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster))

			' Searches for a public static PropertyDescriptors method on the item type, including
			' ones inherited from base types because of FlattenHierarchy.
			descriptorMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type has no such method, falls back to the standard descriptors that
			' TypeDescriptor builds through reflection.
			If descriptorMethod Is Nothing Then
				Return TypeDescriptor.GetProperties(itemType)
			End If

			' Invoke with no target and no arguments fits only a parameterless Shared method; the
			' result is cast to PropertyDescriptorCollection.
			Return DirectCast(descriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

#End Region

#Region "Schema Code"

		''' <summary>
		''' This method is used to initialize the schema for the collection.  The purpose
		'''   of the schema is to provide complete control over how the class functions via
		'''   the business rules.  Business rules can be completed enforced and validated
		'''   without the need for extensive coding.
		''' </summary>
		''' <remarks>
		''' Generally this code is written by the code wizards and the developer only
		'''   needs to add or modify properties as needed if they are adding new properties.
		''' </remarks>
		Protected Overrides Sub InitializeSchema()
			Dim Schema As ISchema

			' The schema name comes from _ListInterface, so this throws if InitializeClass has not
			' set it yet.
			Schema = New CALNENIX.API.Core.Schema()
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Hotel Reservation Master"
			Schema.TableName = "HOTEL_RESERVATION_MASTER"
			' Marks the schema as mapping to a table, HOTEL_RESERVATION_MASTER, rather than
			' another kind of database object.
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' ReservationId is the first key column (KeyPosition 1), is required, and is limited
			' to twelve digits either side of zero.
			Dim propReservationId As New LongValuePropertyInfo
			With propReservationId
				.Name = "ReservationId"
				.ColumnName = "RESERVATION_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Reservation ID"
				.Description = "This value property displays the reservation ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(propReservationId)

			' OrderNumber is required and at most 10 characters, with left padding using the
			' character '0' and the prefix "1"; how padding is applied is left to the property
			' info type.
			Dim propOrderNumber As New StringValuePropertyInfo
			With propOrderNumber
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Order Number"
				.Description = "This value property displays the order number.   "
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 10
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = "1"
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "ORDER_NO"
			End With
			Schema.Add(propOrderNumber)

			' The order line number is a Decimal restricted to the range -999 to 999 and is shown
			' with the short caption Line.
			Dim propOrderLineNumber As New DecimalValuePropertyInfo
			With propOrderLineNumber
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Line"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999D
				.MaxValue = 999D
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "numeric"
			End With
			Schema.Add(propOrderLineNumber)

			' The reservation name is required and limited to 80 characters.
			Dim propReservationName As New StringValuePropertyInfo
			With propReservationName
				.Name = "ReservationName"
				.ColumnName = "RESERVATION_NAME"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Reservation"
				.Description = "This value property displays the reservation name."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "FULL_NAME"
			End With
			Schema.Add(propReservationName)

			' The status date is required; it is a Date, unlike the status code further down,
			' which is a code property.
			Dim propReservationStatusDate As New DateValuePropertyInfo
			With propReservationStatusDate
				.Name = "ReservationStatusDate"
				.ColumnName = "RESERVATION_STATUS_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Status Date"
				.Description = "This value property displays the reservation status date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "datetime"
			End With
			Schema.Add(propReservationStatusDate)

			' NumberGuests defaults to 1 but is not marked required, unlike RoomsRequested, which
			' has the same default and range.
			Dim propNumberGuests As New LongValuePropertyInfo
			With propNumberGuests
				.Name = "NumberGuests"
				.ColumnName = "NUMBER_GUESTS"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Guest Number"
				.Description = "This value property displays the number of guests."
				.IsValueType = True
				.DefaultValue = 1
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "QUANTITY"
			End With
			Schema.Add(propNumberGuests)

			' HouseAccountFlag, WheelchairAccessFlag and NonSmokingFlag all default to False and
			' use the YES_NO type reference.
			Dim propHouseAccountFlag As New BooleanValuePropertyInfo
			With propHouseAccountFlag
				.Name = "HouseAccountFlag"
				.ColumnName = "HOUSE_ACCOUNT_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "House Account"
				.Description = "This value property allows for the setting of the House Account flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "YES_NO"
			End With
			Schema.Add(propHouseAccountFlag)

			Dim propWheelchairAccessFlag As New BooleanValuePropertyInfo
			With propWheelchairAccessFlag
				.Name = "WheelchairAccessFlag"
				.ColumnName = "WHEELCHAIR_ACCESS_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Wheelchair Access Required"
				.Description = "This value property allows for the setting of the Wheelchair Access flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "YES_NO"
			End With
			Schema.Add(propWheelchairAccessFlag)

			' HotelConfirmation is optional and limited to 50 characters.
			Dim propHotelConfirmation As New StringValuePropertyInfo
			With propHotelConfirmation
				.Name = "HotelConfirmation"
				.ColumnName = "HOTEL_CONFIRMATION"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Hotel Confirmation"
				.Description = "This value property displays the hotlel confirmation."
				.IsValueType = True
				.MaxLength = 50
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			Schema.Add(propHotelConfirmation)

			' SpecialRequests is optional and allows up to 2000 characters.
			Dim propSpecialRequests As New StringValuePropertyInfo
			With propSpecialRequests
				.Name = "SpecialRequests"
				.ColumnName = "SPECIAL_REQUESTS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Special Requests"
				.Description = "This value property displays any special requests."
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "COMMENTS_LONG"
			End With
			Schema.Add(propSpecialRequests)

			' AddedBy is required, at most 20 characters, and uppercased by its capitalization
			' rule; ChangedBy below has the same limits but is optional.
			Dim propAddedBy As New StringValuePropertyInfo
			With propAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "USER_ID"
			End With
			Schema.Add(propAddedBy)

			' AddedOn is required, while ChangedOn further down may be left empty.
			Dim propAddedOn As New DateValuePropertyInfo
			With propAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "datetime"
			End With
			Schema.Add(propAddedOn)

			Dim propChangedBy As New StringValuePropertyInfo
			With propChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "USER_ID"
			End With
			Schema.Add(propChangedBy)

			Dim propChangedOn As New DateValuePropertyInfo
			With propChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "datetime"
			End With
			Schema.Add(propChangedOn)

			' ConcurrencyId is required and defaults to 0, with the same twelve-digit range as
			' ReservationId.
			Dim propConcurrencyId As New LongValuePropertyInfo
			With propConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(propConcurrencyId)

			' RoomsRequested is required, defaults to 1, and allows up to ten digits either side
			' of zero.
			Dim propRoomsRequested As New LongValuePropertyInfo
			With propRoomsRequested
				.Name = "RoomsRequested"
				.ColumnName = "ROOMS_REQUESTED"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Rooms Requested"
				.Description = "This value property displays the rooms requested."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 1
				.MinValue = -9999999999
				.MaxValue = 9999999999
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "QUANTITY"
			End With
			Schema.Add(propRoomsRequested)

			Dim propNonSmokingFlag As New BooleanValuePropertyInfo
			With propNonSmokingFlag
				.Name = "NonSmokingFlag"
				.ColumnName = "NON_SMOKING_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Non Smoking"
				.Description = "This value property allows for the setting of the Non Smoking flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "YES_NO"
			End With
			Schema.Add(propNonSmokingFlag)

			' LastPrintDate is optional and has no default value.
			Dim propLastPrintDate As New DateValuePropertyInfo
			With propLastPrintDate
				.Name = "LastPrintDate"
				.ColumnName = "LAST_PRINT_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Last Printed"
				.Description = "This value property displays the last print date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Global
				.TypeRef = "datetime"
			End With
			Schema.Add(propLastPrintDate)

			' A code property typed as AppCode rather than a plain value; its Type parameter
			' RESERVATION_STATUS picks the code set it draws from.
			Dim propReservationStatusCode As New CodePropertyInfo
			With propReservationStatusCode
				.Name = "ReservationStatusCode"
				.ColumnName = "RESERVATION_STATUS_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Reservation Status"
				.Description = "Reservation Status"
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Global
				' The third CodeParameter argument is passed as False.
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RESERVATION_STATUS", False))
			End With
			Schema.Add(propReservationStatusCode)

			' Details is a latent list of IHotelReservationDetails related as master-detail, with
			' no column of its own, so it maps to no column in this table.
			Dim propDetails As New ListPropertyInfo
			With propDetails
				.Name = "Details"
				.Type = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
				.PropertyType = Enumerations.PropertyTypeEnum.LatentListProperty
				.Caption = ""
				.Description = "This list property displays the details."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Pairs this record's ReservationId with the detail's ReservationId, the only join
				' between master and detail rows.
				.Relationship.Add(New RelationshipPair("ReservationId", "ReservationId", True, Enumerations.ValuePropogationFlags.Always))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.is_master_detail
				.AccessModifier = Enumerations.AccessModifiers.Global
			End With
			Schema.Add(propDetails)

			' Sharings is built in the same way as Details, with IHotelReservationSharings as the
			' target collection and the same ReservationId pairing.
			Dim propSharings As New ListPropertyInfo
			With propSharings
				.Name = "Sharings"
				.Type = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationSharings)
				.PropertyType = Enumerations.PropertyTypeEnum.LatentListProperty
				.Caption = ""
				.Description = "This list property displays the sharings."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MiscellaneousInfo.IHotelReservationSharings)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ReservationId", "ReservationId", True, Enumerations.ValuePropogationFlags.Always))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.is_master_detail
				.AccessModifier = Enumerations.AccessModifiers.Global
			End With
			Schema.Add(propSharings)

			' Registers the completed schema on the collection only after all properties have been
			' added to it.
			Me.Schemas.Add(Schema)
		End Sub

#End Region

	End Class

End Namespace
