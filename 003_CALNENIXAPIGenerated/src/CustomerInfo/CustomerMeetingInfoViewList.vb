' Holds a typed list of customer meeting info view records read from the CUS_MEETING_INFO_VW
' database view. InitializeClass fixes the list and item interfaces and resolves their concrete
' types through APP.GetAPITypeForInterface. InitializeSchema then maps each item property to a
' view column, with key positions, length and range limits, padding and capitalization rules. The
' Fill overload loads rows by writing the five key values into the shared Filter and then calling
' the parameterless Fill. The indexer, Add, AddNew, CreateNew and Remove narrow the base
' collection's operations to ICustomerMeetingInfoView, and PropertyDescriptors lets binding code
' get item descriptors without an instance.
Imports System
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ''' <summary>
    ''' The Serializable, ListBindable and Bindable attributes let the collection be serialized and
    ''' bound to list controls, with the Description text shown as its designer caption.
    ''' </summary>
    <Serializable(), _
    ListBindable(true), _
    Bindable(true), _
    Description("A collection of Customer Meeting Info View objects")>
    Public Class CustomerMeetingInfoViewList
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerMeetingInfoViewList      

        #Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ' Constructor for Serialization
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        #End Region

        #Region " Public Methods "

        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced by the default, so a name already set is kept.
            If Me.Name.Length = 0 Then Me.Name = "CustomerMeetingInfoViewList"
            Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
            ' Only the interfaces are named here, and the concrete list and item types come from
            ' the application's interface-to-type mapping. InitializeSchema reads
            ' _ListInterface.FullName, so it depends on this field having been set first.
            Me._ListInterface = GetType(API.CustomerInfo.ICustomerMeetingInfoViewList)
            Me._ListType = APP.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(API.CustomerInfo.ICustomerMeetingInfoView)
            Me._ItemType = APP.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        Default ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomerMeetingInfoView
            Get
                ' An out-of-range index returns Nothing rather than throwing. For example, on a
                ' list of 3 items, both -1 and 3 give Nothing, while 0 through 2 give the cast
                ' item.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomerMeetingInfoView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one order line, ship-to customer and product, matching the five key
        ''' columns declared in InitializeSchema.
        ''' </summary>
        Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal ProductId As Long)
            ' Ensure clear filter
            Filter.Reset()
            Filter.Add("OrderNumber", OrderNumber)
            ' The numeric keys are passed to the filter as text through CStr. For example, an
            ' OrderLineNumber of 2D becomes "2" and a ProductId of 1234 becomes "1234".
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            Filter.Add("ProductId", CStr(ProductId))
            Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
            Filter.Add("ShipSubCustomerId", CStr(ShipSubCustomerId))
            Me.Fill()
        End Sub

        ''' <summary>
        ''' The returned position is computed after the add as Count - 1. For example, adding to a
        ''' list of 4 returns 4.
        ''' </summary>
        Function Add(ByVal Item As API.CustomerInfo.ICustomerMeetingInfoView) As Integer Implements API.CustomerInfo.ICustomerMeetingInfoViewList.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Function AddNew() As API.CustomerInfo.ICustomerMeetingInfoView
            ' The base AddNew result is returned as the item interface through an implicit
            ' conversion, so the base must produce an object of the resolved item type.
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' The object comes from BaseCreateNew and has IsNewObjectFlag set to True before it is
        ''' returned typed as the item interface.
        ''' </summary>
        Function CreateNew() As API.CustomerInfo.ICustomerMeetingInfoView Implements API.CustomerInfo.ICustomerMeetingInfoViewList.CreateNew
            Dim NewObject As IBusinessObject
            NewObject = MyBase.BaseCreateNew()
            NewObject.IsNewObjectFlag = True
            Return DirectCast(NewObject, API.CustomerInfo.ICustomerMeetingInfoView)
        End Function

        Sub Remove(ByVal Item As API.CustomerInfo.ICustomerMeetingInfoView)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema for this list. The key is five columns, numbered by
        ''' KeyPosition: OrderNumber 1, OrderLineNumber 2, ShipMasterCustomerId 3, ShipSubCustomerId
        ''' 4 and ProductId 5.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
			Dim Schema As ISchema
			Dim VPI As ValuePropertyInfo
			Dim CodeVPI As CodePropertyInfo


            Schema = New Schema()
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Customer Meeting Info View"
            Schema.TableName = "CUS_MEETING_INFO_VW"
            ' The flag is assigned as the string "False", not as a Boolean.
            Schema.UsePrimarySearchGroup = "False"
            ' The source is declared as a database view rather than a table.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Order Number"
				.Description = "Order Number"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1 
				.MaxLength = 10
				' Order numbers are left-padded with "0" up to MaxLength 10, with PaddingPrefix
				' "1" also given to the padding rule.
				.PaddingDirection = StringPaddingDirectionEnum.PadLeft 
				.PaddingCharacter = "0"c	
				.PaddingPrefix = "1"	
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORDER_NO"
			End With
			Schema.Add(VPI)

			VPI = New DecimalValuePropertyInfo()
			With CType(VPI, DecimalValuePropertyInfo)
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Order Line Number"
				.Description = "Order Line Number"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2 
				' The order line number is limited to the range -999 to 999.
				.MinValue = -999D
				.MaxValue = 999D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "numeric"
			End With
			Schema.Add(VPI)

			VPI = New LongValuePropertyInfo()
			With CType(VPI, LongValuePropertyInfo)
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Product Id"
				.Description = "Product Id"
				.IsValueType = True
				.IsRequired = True
				' The product key position is 5, so it comes last among the key columns even
				' though it is declared third.
				.KeyPosition = 5 
				' The product id is limited to plus or minus twelve nines.
				.MinValue = -999999999999 
				.MaxValue = 999999999999 
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "ShipMasterCustomerId"
				.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Ship Master Customer Id"
				.Description = "Ship Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3 
				' The customer id length comes from a runtime parameter, so it can differ between
				' installations instead of being a fixed number.
				.MaxLength = CType(APP.ApplicationRuntimeParameters.CustomerIDLength, Integer) 
				' Customer ids use the AsTypedUpper rule and are left-padded with "0" with no
				' prefix, unlike OrderNumber.
				.Capitalization = CapitalizationRuleEnum.AsTypedUpper
				.PaddingDirection = StringPaddingDirectionEnum.PadLeft 
				.PaddingCharacter = "0"c	
				.PaddingPrefix = ""	
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(VPI)

			VPI = New IntegerValuePropertyInfo()
			With CType(VPI, IntegerValuePropertyInfo)
				.Name = "ShipSubCustomerId"
				.ColumnName = "SHIP_SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Ship Sub Customer Id"
				.Description = "Ship Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4 
				' The sub customer id is limited to the range -999 to 999.
				.MinValue = -999 
				.MaxValue = 999 
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "ShortName"
				.ColumnName = "SHORT_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Short Name"
				.Description = "Short Name"
				.IsValueType = True
				' ShortName is required, while the remaining descriptive columns below it are
				' optional unless marked otherwise.
				.IsRequired = True
				.MaxLength = 500 
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "ProductUrl"
				.ColumnName = "PRODUCT_URL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Product Url"
				.Description = "Product Url"
				.IsValueType = True
				.MaxLength = 500 
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "URL"
			End With
			Schema.Add(VPI)

			VPI = New DateValuePropertyInfo()
			With CType(VPI, DateValuePropertyInfo)
				.Name = "StartDate"
				.ColumnName = "START_DATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Start Date"
				.Description = "Start Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "FacilityState"
				.ColumnName = "FACILITY_STATE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Facility State"
				.Description = "State of the Primary Facility"
				.IsValueType = True
				.MaxLength = 10 
				.Capitalization = CapitalizationRuleEnum.AsTypedUpper
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "STATE_CODE"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "FacilityCity"
				.ColumnName = "FACILITY_CITY"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Facility City"
				.Description = "City of the Primary Facility"
				.IsValueType = True
				.MaxLength = 40 
				' The city uses the Words capitalization rule, whereas the state code uses
				' AsTypedUpper.
				.Capitalization = CapitalizationRuleEnum.Words
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "Location"
				.ColumnName = "LOCATION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Location"
				.Description = ""
				.IsValueType = True
				.MaxLength = 100 
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			Schema.Add(VPI)

			VPI = New DateValuePropertyInfo()
			With CType(VPI, DateValuePropertyInfo)
				.Name = "EndDate"
				.ColumnName = "END_DATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "End Date"
				.Description = "End Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(VPI)

			VPI = New BooleanValuePropertyInfo()
			With CType(VPI, BooleanValuePropertyInfo)
				' WebEnabledFlag is a Boolean property whose column type reference is YES_NO.
				.Name = "WebEnabledFlag"
				.ColumnName = "WEB_ENABLED_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Web Enabled Flag"
				.Description = "Shows if meeting product is web enabled"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			Schema.Add(VPI)

			VPI = New DateValuePropertyInfo()
			With CType(VPI, DateValuePropertyInfo)
				.Name = "EcommerceEndDate"
				.ColumnName = "ECOMMERCE_END_DATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Ecommerce End Date"
				.Description = "Ecommerce End Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "OrgID"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "ORG ID"
				.Description = ""
				.IsValueType = True
				' Both organization columns are required and limited to 8 characters with
				' AsTypedUpper capitalization.
				.IsRequired = True
				.MaxLength = 8 
				.Capitalization = CapitalizationRuleEnum.AsTypedUpper
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(VPI)

			VPI = New StringValuePropertyInfo()
			With CType(VPI, StringValuePropertyInfo)
				.Name = "OrgUnitID"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "ORG UNIT ID"
				.Description = ""
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8 
				.Capitalization = CapitalizationRuleEnum.AsTypedUpper
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(VPI)

			' The time zone is a code reference typed as AppType rather than a plain string. Its
			' valid values are selected by the Subsystem "MTG" and Type "TIME_ZONE" parameters.
			CodeVPI = New CodePropertyInfo()
			With CType(CodeVPI, CodePropertyInfo)
				.Name = "TimeZoneCode"
				.ColumnName = "TIME_ZONE_CODE" 
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeRef
				.Type = GetType(API.Core.AppType)    
				.Caption = "Time Zone Code"
				.Description = ""
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New Core.CodeParameter("Subsystem", "MTG", False)) 
				.Parameters.Add(New Core.CodeParameter("Type", "TIME_ZONE", False))
			End With 
			Schema.Add(CodeVPI)

			' The schema takes effect only once it is added to Schemas, after all of its
			' properties have been added.
			Me.Schemas.Add(Schema)
        End Sub
        
		''' <summary>
		''' Returns binding descriptors for the item type without needing an instance. It uses the
		''' item type's own public static PropertyDescriptors method, including an inherited one,
		''' when one exists.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim ItemType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerMeetingInfoView))
			Dim descriptorsMethod As MethodInfo = ItemType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)

			If descriptorsMethod Is Nothing Then
				' With no such method, the descriptors come from TypeDescriptor reflection over
				' the resolved item type.
				Return TypeDescriptor.GetProperties(ItemType)
			Else
				' The method is invoked with no target and no arguments, so it must be static and
				' take no parameters.
				Return CType(descriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function		

        #End Region
     
    End Class

End Namespace
