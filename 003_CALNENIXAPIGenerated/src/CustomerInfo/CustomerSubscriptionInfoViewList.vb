Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace CustomerInfo

	''' <summary>
	''' A collection of Customer Subscription Info View objects
	''' </summary>
	<Serializable(), System.ComponentModel.Description("A collection of Customer Subscription Info View objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
	Public Class CustomerSubscriptionInfoViewList
		Inherits BusinessObjectCollection
		Implements ICustomerSubscriptionInfoViewList

#Region " Constructors "

		''' <summary>
		''' Leaves all set-up to the base class.
		''' </summary>
		Public Sub New()
			' Do nothing
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Needed so the list can be rebuilt during deserialization.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' Keeps a name already given through the Name and ParentObject constructor and only
			' supplies the default when it is empty.
			If Me.Name.Length = 0 Then Me.Name = "CustomerSubscriptionInfoViewList"
			CALNENIXNamespace = NamespaceEnum.CustomerInfo
			_ListInterface = GetType(ICustomerSubscriptionInfoViewList)
			' Concrete list and item types are looked up from their interfaces, so instances are
			' created as whatever types App maps them to.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(ICustomerSubscriptionInfoView)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region " Public Methods "
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerSubscriptionInfoView Implements ICustomerSubscriptionInfoViewList.Item
			Get
				' An index below zero or at or beyond Items.Count returns Nothing instead of
				' raising an error, so callers must test the result before using it.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), ICustomerSubscriptionInfoView)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' The five arguments are the five key columns, KeyPosition 1 to 5. The filter names must
		''' match each property's Name in the schema, not its ColumnName.
		''' </summary>
		Public Overridable Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal, ShipMasterCustomerId As String, ShipSubCustomerId As Integer, SubProductId As Long)
			' Reset first so that conditions left by an earlier Fill call do not combine with this
			' one.
			Filter.Reset()
			Filter.Add("OrderNumber", OrderNumber)
			Filter.Add("OrderLineNumber", OrderLineNumber)
			Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
			Filter.Add("ShipSubCustomerId", ShipSubCustomerId)
			Filter.Add("SubProductId", SubProductId)
			Fill()
		End Sub

		Public Function Add(ByVal Item As ICustomerSubscriptionInfoView) As Integer Implements ICustomerSubscriptionInfoViewList.Add
			MyBase.Add(CType(Item, IBusinessObject))
			' Reports Count - 1 as the new item's index, which is right only while the base Add
			' appends at the end of the list.
			Return Count - 1
		End Function

		Public Shadows Function AddNew() As ICustomerSubscriptionInfoView Implements ICustomerSubscriptionInfoViewList.AddNew
			Return CType(MyBase.AddNew, ICustomerSubscriptionInfoView)
		End Function

		Public Shadows Function CreateNew() As ICustomerSubscriptionInfoView Implements ICustomerSubscriptionInfoViewList.CreateNew
			Dim o As IBusinessObject = MyBase.BaseCreateNew()
			' Unlike AddNew, CreateNew marks the object as new itself, so save logic can treat it
			' as an insert.
			o.IsNewObjectFlag = True
			Return CType(o, ICustomerSubscriptionInfoView)
		End Function

		Public Sub Remove(ByVal Item As ICustomerSubscriptionInfoView) Implements ICustomerSubscriptionInfoViewList.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

#End Region

#Region "Overrides"


		Protected Overrides Sub InitializeSchema()

			Dim oSchema As ISchema = New Schema
			' The schema is named after the list interface's full name, not the class name.
			oSchema.Name = Me._ListInterface.FullName
			oSchema.ItemCaption = "Customer Subscription Info View"
			oSchema.TableName = "CUS_SUBSCRIPTION_INFO_VW"
			' Converts the string "False" at run time; the result is always False.
			oSchema.UsePrimarySearchGroup = CType("False", Boolean)
			' The data comes from the view CUS_SUBSCRIPTION_INFO_VW, not from a table.
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			Dim oOrderNumber As New StringValuePropertyInfo
			With oOrderNumber
				.Name = "OrderNumber" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "ORDER_NO" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Order Number" ' Caption to be used for labels in user interfaces
				.Description = "Order Number" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				' Order number is the first key column. Values are padded on the left with "0" up
				' to the 10-character limit, using the prefix "1".
				.KeyPosition = 1
				.MaxLength = 10
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"
				.PaddingPrefix = "1"
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "ORDER_NO"
			End With
			oSchema.Add(oOrderNumber)

			Dim oOrderLineNumber As New DecimalValuePropertyInfo
			With oOrderLineNumber
				.Name = "OrderLineNumber" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "ORDER_LINE_NO" ' Name of the database column where the data resides
				.Type = GetType(System.Decimal)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Order Line Number" ' Caption to be used for labels in user interfaces
				.Description = "Order Line Number" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				' Order line numbers are held as Decimal but limited to -999 through 999.
				.MinValue = -999D
				.MaxValue = 999D
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "numeric"
			End With
			oSchema.Add(oOrderLineNumber)

			' Product id is required but has no KeyPosition, so it is not part of the key used by
			' Fill.
			Dim oProductId As New LongValuePropertyInfo
			With oProductId
				.Name = "ProductId" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "PRODUCT_ID" ' Name of the database column where the data resides
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Product Id" ' Caption to be used for labels in user interfaces
				.Description = "Product Id" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				' The 12-digit limits exceed the Int32 range, which is why this property and
				' SubProductId are Long.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oProductId)

			' Organization and unit ids are capped at 8 characters and forced to upper case.
			' Neither is a key column.
			Dim oOrganizationId As New StringValuePropertyInfo
			With oOrganizationId
				.Name = "OrganizationId" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "ORG_ID" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Organization Id" ' Caption to be used for labels in user interfaces
				.Description = "Organization Id" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "ORG"
			End With
			oSchema.Add(oOrganizationId)

			Dim oOrganizationUnitId As New StringValuePropertyInfo
			With oOrganizationUnitId
				.Name = "OrganizationUnitId" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "ORG_UNIT_ID" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Organization Unit Id" ' Caption to be used for labels in user interfaces
				.Description = "Organization Unit Id" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "ORG"
			End With
			oSchema.Add(oOrganizationUnitId)

			Dim oShipMasterCustomerId As New StringValuePropertyInfo
			With oShipMasterCustomerId
				.Name = "ShipMasterCustomerId" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "SHIP_MASTER_CUSTOMER_ID" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Ship Master Customer Id" ' Caption to be used for labels in user interfaces
				.Description = "Ship Master Customer Id" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				' The length limit is read from the runtime parameters when the schema is built,
				' not fixed here.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"
				' Customer ids are left-padded with "0" like order numbers, but with an empty
				' prefix instead of "1".
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "CUSTOMER_ID"
			End With
			oSchema.Add(oShipMasterCustomerId)

			Dim oShipSubCustomerId As New IntegerValuePropertyInfo
			With oShipSubCustomerId
				.Name = "ShipSubCustomerId" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "SHIP_SUB_CUSTOMER_ID" ' Name of the database column where the data resides
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Ship Sub Customer Id" ' Caption to be used for labels in user interfaces
				.Description = "Ship Sub Customer Id" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4
				' The sub customer id is limited to -999 through 999.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(oShipSubCustomerId)

			' Cycle dates, opted-out date, short name and email are not required and may be empty.
			Dim oCycleBeginDate As New DateValuePropertyInfo
			With oCycleBeginDate
				.Name = "CycleBeginDate" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "CYCLE_BEGIN_DATE" ' Name of the database column where the data resides
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Cycle Begin Date" ' Caption to be used for labels in user interfaces
				.Description = "Cycle Begin Date" ' Hint text 
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			oSchema.Add(oCycleBeginDate)

			Dim oCycleEndDate As New DateValuePropertyInfo
			With oCycleEndDate
				.Name = "CycleEndDate" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "CYCLE_END_DATE" ' Name of the database column where the data resides
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Cycle End Date" ' Caption to be used for labels in user interfaces
				.Description = "Cycle End Date" ' Hint text 
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			oSchema.Add(oCycleEndDate)

			Dim oSubsystem As New StringValuePropertyInfo
			With oSubsystem
				.Name = "Subsystem" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "SUBSYSTEM" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Subsystem" ' Caption to be used for labels in user interfaces
				.Description = "Subsystem" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 4
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "SUBSYSTEM_CODE"
			End With
			oSchema.Add(oSubsystem)

			Dim oShortName As New StringValuePropertyInfo
			With oShortName
				.Name = "ShortName" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "SHORT_NAME" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Short Name" ' Caption to be used for labels in user interfaces
				.Description = "Short Name" ' Hint text 
				.IsValueType = True
				.MaxLength = 500
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			oSchema.Add(oShortName)

			' The edition flags map to YES_NO columns and are exposed as Boolean.
			Dim oDigitalEditionFlag As New BooleanValuePropertyInfo
			With oDigitalEditionFlag
				.Name = "DigitalEditionFlag" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "DIGITAL_EDITION_FLAG" ' Name of the database column where the data resides
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Digital Edition" ' Caption to be used for labels in user interfaces
				.Description = "Returns a boolean if the subscription is a Digital Edition" ' Hint text 
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oDigitalEditionFlag)

			Dim oPrintEditionFlag As New BooleanValuePropertyInfo
			With oPrintEditionFlag
				.Name = "PrintEditionFlag" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "PRINT_EDITION_FLAG" ' Name of the database column where the data resides
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Print Edition" ' Caption to be used for labels in user interfaces
				.Description = "Returns a boolean if the subscription is a Print Edition" ' Hint text 
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oPrintEditionFlag)

			Dim oOptedOutDate As New DateValuePropertyInfo
			With oOptedOutDate
				.Name = "OptedOutDate" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "OPTED_OUT_DATE" ' Name of the database column where the data resides
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Opted Out Date" ' Caption to be used for labels in user interfaces
				.Description = "Returns the Opted Out Date of a member subscription benefit" ' Hint text 
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			oSchema.Add(oOptedOutDate)

			Dim oDigitalDeliveryEmail As New StringValuePropertyInfo
			With oDigitalDeliveryEmail
				.Name = "DigitalDeliveryEmail" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "DIGITAL_DELIVERY_EMAIL" ' Name of the database column where the data resides
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Digital Delivery Email" ' Caption to be used for labels in user interfaces
				.Description = "Email Address for delivering digital subscriptions" ' Hint text 
				.IsValueType = True
				.MaxLength = 8000
				.ValidationExpression = "^.+@[\w-]+\.\w+"
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "EMAIL_ADDRESS"
			End With
			oSchema.Add(oDigitalDeliveryEmail)

			Dim oSubProductId As New LongValuePropertyInfo
			With oSubProductId
				.Name = "SubProductId" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "SUB_PRODUCT_ID" ' Name of the database column where the data resides
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Sub Product Id" ' Caption to be used for labels in user interfaces
				.Description = "Sub Product Id" ' Hint text 
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 5
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oSubProductId)

			Dim oProformaExistsFlag As New BooleanValuePropertyInfo
			With oProformaExistsFlag
				.Name = "ProformaExistsFlag" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "PROFORMA_EXISTS_FLAG" ' Name of the database column where the data resides
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Proforma Exists" ' Caption to be used for labels in user interfaces
				.Description = "Shows if proforma exists for this subsription" ' Hint text 
				.IsValueType = True
				' New records start with no proforma and no alternate product unless a value is
				' set.
				.DefaultValue = False
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oProformaExistsFlag)

			Dim oAlternateProductExistsFlag As New BooleanValuePropertyInfo
			With oAlternateProductExistsFlag
				.Name = "AlternateProductExistsFlag" ' The property name, as it is to be exposed by CALNENIX.API classes
				.ColumnName = "ALTERNATE_PRODUCT_EXISTS_FLAG" ' Name of the database column where the data resides
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.Normal
				.Caption = "Alternate Product Exists" ' Caption to be used for labels in user interfaces
				.Description = "Shows if alternate product exists for this subscription" ' Hint text 
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.PublicAccess
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oAlternateProductExistsFlag)

			' These codes are looked up by type within the "SUB" subsystem, so values must exist
			' in those code lists.
			Dim oFulfillStatusCode As New CodePropertyInfo
			With oFulfillStatusCode
				.Name = "FulfillStatusCode"
				.ColumnName = "FULFILL_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Fulfill Status"
				.Description = "Fulfill Status"
				.IsRequired = True
				.AccessModifier = AccessModifiers.PublicAccess
				' FULFILL_STATUS and LINE_STATUS select different code lists even though both use
				' subsystem "SUB".
				.Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
				.Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
			End With
			oSchema.Add(oFulfillStatusCode)

			Dim oLineStatusCode As New CodePropertyInfo
			With oLineStatusCode
				.Name = "LineStatusCode"
				.ColumnName = "LINE_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Line Status"
				.Description = "Line Status"
				.IsRequired = True
				.AccessModifier = AccessModifiers.PublicAccess
				.Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
				.Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
			End With
			oSchema.Add(oLineStatusCode)


			' Register the schema only after every property has been added to it.
			Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Returns a list of property descriptors by Reflecting ClassType.PropertyDescriptors method, if any.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Resolves the item type through App, so the descriptors come from whatever concrete
			' type is mapped to the interface.
			Dim tAPIType As System.Type = App.GetAPITypeForInterface(GetType(ICustomerSubscriptionInfoView))
			' FlattenHierarchy lets a public static PropertyDescriptors method inherited from a
			' base type be found as well.
			Dim o As System.Reflection.MethodInfo = tAPIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public)
			If o Is Nothing Then
				' With no such method, falls back to the standard component-model properties of
				' the item type.
				Return System.ComponentModel.TypeDescriptor.GetProperties(tAPIType)
			Else
				' The method is static and takes no arguments, so both the target and the argument
				' list are Nothing.
				Return CType(o.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function
#End Region

	End Class

End Namespace
