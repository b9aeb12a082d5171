' Defines a bindable, serializable collection of application broadcast communication detail items
' on top of BusinessObjectCollection. InitializeClass records the collection's name, namespace and
' the list and item interfaces, and resolves each interface to its concrete API type through App.
' InitializeSchema later reads the list interface's full name, so it depends on InitializeClass
' having run first. It then declares the table the items map to, a two-part key, and each column's
' limits, padding and code lists. Fill narrows the base filter to one key pair before loading, and
' the typed Add, AddNew, CreateNew, Remove and Item members wrap the untyped base calls in the
' item interface.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

	''' <summary>
	''' Strongly typed Business Object Collection class for ApplicationBroadcastCommunicationDetail business objects
	''' </summary>
	<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), Description("A collection of Application Broadcast Communication Detail objects")> Public Class ApplicationBroadcastCommunicationDetails
		Inherits BusinessObjectCollection
		Implements IApplicationBroadcastCommunicationDetails

#Region "Construction/Initialization"

		''' <summary>
		''' Instantiates a new business object collection
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Instantiates a new business object collection
		''' </summary>
		''' <param name="OrgId">Organization ID</param>
		''' <param name="OrgUnitId">Organization unit ID</param>
		Public Sub New(OrgId As String, OrgUnitId As String)
			' Organization and organization unit IDs go straight to the base collection; nothing
			' here uses them.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Instantiates a new business object collection
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			' Name and parent are handed to the base unchanged; InitializeClass keeps a non-empty
			' name passed here rather than replacing it with the default.
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Serialization constructor
		''' </summary>
		''' <param name="info">Serialization information</param>
		''' <param name="context">Streaming context</param>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			' Needed so a collection marked Serializable can be rebuilt from a serialization
			' stream; all state is restored by the base.
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the default name only when none was given, so a name from the name/parent
		''' constructor survives. The interface fields must be set here because InitializeSchema
		''' reads _ListInterface.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then
				Me.Name = "ApplicationBroadcastCommunicationDetails"
			End If
			Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
			Me._ListInterface = GetType(IApplicationBroadcastCommunicationDetails)
			' Concrete types are looked up from the interfaces through App at run time instead of
			' being named directly, so the list and item classes come from whatever App maps each
			' interface to.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IApplicationBroadcastCommunicationDetail)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

#End Region

#Region "Collection Implementation"

		''' <summary>
		''' Shadows the base indexer to return the typed item interface, and gives Nothing instead
		''' of throwing for an index out of range: with 3 items, indexes 0 to 2 return items while
		''' -1 or 3 return Nothing.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IApplicationBroadcastCommunicationDetail Implements IApplicationBroadcastCommunicationDetails.Item
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), IApplicationBroadcastCommunicationDetail)
				End If

				Return Nothing
			End Get
		End Property

#End Region

#Region "Public Methods"

#Region "Fill Overloads"

		''' <summary>
		''' Populates the collection based on the supplied parameters
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ApplicationBroadcastCommunicationId As Long, ByVal ApplicationBroadcastCommunicationDetailSeq As Long)
			' Clears earlier criteria first, so repeated Fill calls select by the new key pair
			' only instead of adding to old filters.
			Me.Filter.Reset()

			' Filter keys match the schema property names, and each value is passed as text
			' through CStr, so 42 becomes "42". Both key parts are set, matching KeyPosition 1 and
			' 2 in the schema.
			Filter.Add("ApplicationBroadcastCommunicationDetailSeq", CStr(ApplicationBroadcastCommunicationDetailSeq))
			Filter.Add("ApplicationBroadcastCommunicationId", CStr(ApplicationBroadcastCommunicationId))
			' The parameterless base Fill performs the load using the filter just built.
			Fill()
		End Sub

#End Region

#Region "Addition/Creation Overloads"

		''' <summary>
		''' Adds an existing object to the collection
		''' </summary>
		''' <param name="Item">The item to add</param>
		Public Overloads Function Add(Item As IApplicationBroadcastCommunicationDetail) As Integer Implements IApplicationBroadcastCommunicationDetails.Add
			' The returned index is Count - 1, which is the new item's position only when the base
			' Add appends to the end; for a collection holding 2 items it returns 2.
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Adds a new object to the collection
		''' </summary>
		Public Overloads Function AddNew() As IApplicationBroadcastCommunicationDetail Implements IApplicationBroadcastCommunicationDetails.AddNew
			' Delegates creation to the base and only casts the result to the item interface.
			Return CType(MyBase.AddNew(), IApplicationBroadcastCommunicationDetail)
		End Function

		''' <summary>
		''' Creates a new instance of an object
		''' </summary>
		Public Overloads Function CreateNew() As IApplicationBroadcastCommunicationDetail Implements IApplicationBroadcastCommunicationDetails.CreateNew
			' Unlike AddNew, nothing here places the created object in the collection; it is
			' flagged as new and returned to the caller.
			Dim resultItem As IBusinessObject = MyBase.BaseCreateNew()
			resultItem.IsNewObjectFlag = True
			Return CType(resultItem, IApplicationBroadcastCommunicationDetail)
		End Function

#End Region

#Region "Remove Override"

		''' <summary>
		''' Removes the specified object from the collection
		''' </summary>
		''' <param name="Item">The item to remove</param>
		Public Overloads Sub Remove(Item As IApplicationBroadcastCommunicationDetail) Implements IApplicationBroadcastCommunicationDetails.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

#End Region


#End Region


#Region "Schema Definition"

		''' <summary>
		''' Builds the schema that describes the table, the key and each mapped column. Its name
		''' comes from _ListInterface, which InitializeClass must already have set.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim s As ISchema = New Schema()
			s.Name = Me._ListInterface.FullName
			s.ItemCaption = "Application Broadcast Communication Detail"
			s.TableName = "APP_BROADCAST_COMM_DETAIL"
			s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Second part of the composite key, after the communication ID at KeyPosition 1. Both
			' key parts are required and limited to plus or minus 999999999999.
			Dim vpn_ApplicationBroadcastCommunicationDetailSeq = New LongValuePropertyInfo With {
				.Name = "ApplicationBroadcastCommunicationDetailSeq",
				.ColumnName = "APP_BROADCAST_COMM_DETAIL_SEQ",
				.Type = GetType(Long),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Application Broadcast Communication Detail Order",
				.Description = "This value property displays the application broadcast communication detail sequence.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 2,
				.MinValue = -999999999999L,
				.MaxValue = 999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "NUMERIC_ID"
			}
			s.Add(vpn_ApplicationBroadcastCommunicationDetailSeq)

			Dim vpn_ApplicationBroadcastCommunicationId = New LongValuePropertyInfo With {
				.Name = "ApplicationBroadcastCommunicationId",
				.ColumnName = "APP_BROADCAST_COMM_ID",
				.Type = GetType(Long),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Broadcast Communication ID",
				.Description = "This value property displays the broadcast communication ID.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 1,
				.MinValue = -999999999999L,
				.MaxValue = 999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "NUMERIC_ID"
			}
			s.Add(vpn_ApplicationBroadcastCommunicationId)


			' Required text of at most 100 characters; the empty ValidationExpression sets no
			' pattern.
			Dim vp_DestinationAddress = New StringValuePropertyInfo With {
				.Name = "DestinationAddress",
				.ColumnName = "DESTINATION_ADDRESS",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Destination",
				.Description = "This value property displays the destination address.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 100,
				.ValidationExpression = "",
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "varchar"
			}
			s.Add(vp_DestinationAddress)

			' Not marked required, so a detail can exist without a marketing mail detail link.
			Dim vp_MarketingMailDetailId = New LongValuePropertyInfo With {
				.Name = "MarketingMailDetailId",
				.ColumnName = "MKT_MAIL_DETAIL_ID",
				.Type = GetType(Long),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Mail Detail ID",
				.Description = "This value property displays the marketing mail detail ID.",
				.IsValueType = True,
				.MinValue = -999999999999L,
				.MaxValue = 999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "NUMERIC_ID"
			}
			s.Add(vp_MarketingMailDetailId)

			' Stored as Decimal but limited to the range -99 to 99.
			Dim vp_NumberOfAttempts = New DecimalValuePropertyInfo With {
				.Name = "NumberOfAttempts",
				.ColumnName = "NUMBER_OF_ATTEMPTS",
				.Type = GetType(Decimal),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Times Attempted",
				.Description = "This value property displays the number of times contact has been attempted.",
				.IsValueType = True,
				.MinValue = -99D,
				.MaxValue = 99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "numeric"
			}
			s.Add(vp_NumberOfAttempts)

			' Maximum length is taken from the application runtime parameters when the schema is
			' built, not fixed here. Values are declared upper case and padded on the left with
			' the character "0".
			Dim vp_ProspectId = New StringValuePropertyInfo With {
				.Name = "ProspectId",
				.ColumnName = "PROSPECT_ID",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Prospect ID",
				.Description = "This value property displays the prospect ID.",
				.IsValueType = True,
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
				.Capitalization = CapitalizationRuleEnum.UpperCase,
				.PaddingDirection = StringPaddingDirectionEnum.Left,
				.PaddingCharacter = "0"c,
				.PaddingPrefix = "",
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "CUSTOMER_ID"
			}
			s.Add(vp_ProspectId)

			' Declares no MinValue or MaxValue, unlike the sub-customer ID below, and shares the
			' CUSTOMER_ID type reference with the string ProspectId even though this property is
			' an Integer.
			Dim vp_MasterCustomerId = New IntegerValuePropertyInfo With {
				.Name = "MasterCustomerId",
				.ColumnName = "MASTER_CUSTOMER_ID",
				.Type = GetType(Integer),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Customer ID",
				.Description = "This value property displays the customer ID.",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "CUSTOMER_ID"
			}
			s.Add(vp_MasterCustomerId)

			' Limited to the range -999 to 999 under the SUB_SEQUENCE type reference.
			Dim vp_SubCustomerId = New IntegerValuePropertyInfo With {
				.Name = "SubCustomerId",
				.ColumnName = "SUB_CUSTOMER_ID",
				.Type = GetType(Integer),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Sub ID",
				.Description = "This value property displays the subcustomer ID.",
				.IsValueType = True,
				.MinValue = -999,
				.MaxValue = 999,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "SUB_SEQUENCE"
			}
			s.Add(vp_SubCustomerId)

			' At most 10 characters, padded on the left with "0", and declared with a padding
			' prefix of "1", which ProspectId leaves empty.
			Dim vp_OrderNumber = New StringValuePropertyInfo With {
				.Name = "OrderNumber",
				.ColumnName = "ORDER_NO",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Order Number",
				.Description = "This value property displays the order number.",
				.IsValueType = True,
				.MaxLength = 10,
				.PaddingDirection = StringPaddingDirectionEnum.Left,
				.PaddingCharacter = "0"c,
				.PaddingPrefix = "1",
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "ORDER_NO"
			}
			s.Add(vp_OrderNumber)

			' Two decimal places with a limit of plus or minus 99999999.99.
			Dim vp_Duration = New DecimalValuePropertyInfo With {
				.Name = "Duration",
				.ColumnName = "DURATION",
				.Type = GetType(Decimal),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Duration",
				.Description = "This value property displays the duration.",
				.IsValueType = True,
				.MinValue = -99999999.99D,
				.MaxValue = 99999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "numeric"
			}
			s.Add(vp_Duration)


			'Audit Properties
			Dim vp_AddedBy = New StringValuePropertyInfo With {.Name = "AddedBy",
				.ColumnName = "ADDOPER",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Added by",
				.Description = "This value property displays the name of the person who added the record.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 20,
				.Capitalization = CapitalizationRuleEnum.UpperCase,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "USER_ID"
			}
			s.Add(vp_AddedBy)

			Dim vp_AddedOn = New DateValuePropertyInfo With {.Name = "AddedOn",
				.ColumnName = "ADDDATE",
				.Type = GetType(DateTime),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Added on",
				.Description = "This value property displays the date the record was added.",
				.IsValueType = True,
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "datetime"
			}
			s.Add(vp_AddedOn)

			Dim vp_ChangedBy = New StringValuePropertyInfo With {.Name = "ChangedBy",
				.ColumnName = "MODOPER",
				.Type = GetType(String),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Modified by",
				.Description = "This value property displays the name of the person who last modified the record.",
				.IsValueType = True,
				.MaxLength = 20,
				.Capitalization = CapitalizationRuleEnum.UpperCase,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "USER_ID"
			}
			s.Add(vp_ChangedBy)

			Dim vp_ChangedOn = New DateValuePropertyInfo With {.Name = "ChangedOn",
				.ColumnName = "MODDATE",
				.Type = GetType(DateTime),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Modified on",
				.Description = "This value property displays the date the record was last modified.",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "datetime"
			}
			s.Add(vp_ChangedOn)

			' Required, with a default of 0 so a newly created object starts with a defined
			' concurrency value.
			Dim vp_ConcurrencyID = New LongValuePropertyInfo With {.Name = "ConcurrencyId",
				.ColumnName = "CONCURRENCY_ID",
				.Type = GetType(Long),
				.PropertyType = PropertyTypeEnum.Value,
				.Caption = "Concurrency ID",
				.Description = "This value property displays the concurrency ID.",
				.IsValueType = True,
				.IsRequired = True,
				.DefaultValue = 0,
				.MinValue = -999999999999L,
				.MaxValue = 999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "CONCURRENCY_ID"
			}
			s.Add(vp_ConcurrencyID)

			' Code properties are typed as AppCode, and each one names its code list through a
			' "Type" CodeParameter, here COMMUNICATION_TYPE.
			Dim cp_CommunicationType = New CodePropertyInfo With {.Name = "CommunicationType",
				.ColumnName = "COMMUNICATION_TYPE",
				.IsValueType = True,
				.PropertyType = PropertyTypeEnum.Code,
				.Type = GetType(AppCode),
				.Caption = "Communication Type",
				.Description = "This code property displays the Communication Type code.",
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly
			}
			cp_CommunicationType.Parameters.Add(New CodeParameter("Type", "COMMUNICATION_TYPE", False))
			s.Add(cp_CommunicationType)

			Dim cp_DeliveryStatusCode = New CodePropertyInfo With {.Name = "DeliveryStatusCode",
				.ColumnName = "DELIVERY_STATUS_CODE",
				.IsValueType = True,
				.PropertyType = PropertyTypeEnum.Code,
				.Type = GetType(AppCode),
				.Caption = "Delivery Status",
				.Description = "This code property displays the Delivery Status code.",
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly
			}
			cp_DeliveryStatusCode.Parameters.Add(New CodeParameter("Type", "DELIVERY_STATUS", False))
			s.Add(cp_DeliveryStatusCode)

			' The only code property not marked required, so a detail may carry no error code.
			Dim cp_ErrorCode = New CodePropertyInfo With {.Name = "ErrorCode",
				.ColumnName = "ERROR_CODE",
				.IsValueType = True,
				.PropertyType = PropertyTypeEnum.Code,
				.Type = GetType(AppCode),
				.Caption = "Error Code",
				.Description = "This code property displays the Error code.",
				.AccessModifier = AccessModifiers.ReadOnly
			}
			cp_ErrorCode.Parameters.Add(New CodeParameter("Type", "ERROR", False))
			s.Add(cp_ErrorCode)

			' Every property above is declared ReadOnly, so the schema describes data that is only
			' read through this collection.
			Me.Schemas.Add(s)
		End Sub

#End Region


#Region "Shared PropertyDescriptorCollection"
		''' <summary>
		''' Returns the property descriptors of the concrete item type. It looks for a public static
		''' PropertyDescriptors method, including inherited ones because of FlattenHierarchy, and
		''' invokes it with no arguments. If no such method exists, it falls back to
		''' TypeDescriptor.GetProperties. If the item type had several overloads with that name,
		''' GetMethod would throw AmbiguousMatchException.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim concreteType As Type = App.GetAPITypeForInterface(GetType(IApplicationBroadcastCommunicationDetail))

			Dim m As MethodInfo = concreteType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)

			If m Is Nothing Then
				Return TypeDescriptor.GetProperties(concreteType)
			Else
				Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function
#End Region

	End Class

End Namespace
