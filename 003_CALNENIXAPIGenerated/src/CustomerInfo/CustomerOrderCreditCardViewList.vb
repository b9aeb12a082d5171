' Holds a typed list of customer order credit card view records and describes, field by field, how
' each record maps to the CUS_ORDER_CREDIT_CARD_VW database view. InitializeClass records the list
' and item interfaces and resolves the concrete types behind them, and InitializeSchema then
' builds one schema of 25 properties, each marked ReadOnly, named after _ListInterface, so it
' depends on that field already being set. The five-argument Fill loads records by putting the
' five key columns into the shared Filter and then calling the parameterless Fill. Item, Add,
' AddNew, CreateNew and Remove cast between the item interface and IBusinessObject around the base
' collection, and PropertyDescriptors exposes the item type's property descriptors for data
' binding.
Option Strict On
Option Explicit On

Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
#Region " CLASS:  CustomerOrderCreditCardViewList "
    ' **********************************************************************************
    '	Class	            : CustomerOrderCreditCardViewList
    '	Description	        : Concrete collection class for CustomerOrderCreditCardView objects
    ' **********************************************************************************
    '	Generated On	    : Fri Jan 19 11:14:14 2018
    ' **********************************************************************************
    <Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of Customer Order Credit Card View objects")> Public Class CustomerOrderCreditCardViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList

#Region "Constructors"
        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class, which is where the
        ''' overridden InitializeClass and InitializeSchema below are expected to be reached from.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Scopes the list to an organization and organization unit by passing both identifiers
        ''' straight to the base constructor; nothing here checks or stores them separately.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates the list under a name and a parent business object, both handed unchanged to the
        ''' base. A non-empty name here means InitializeClass keeps it instead of applying the
        ''' default name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Deserialization constructor required by the Serializable attribute on this class; it
        ''' restores state only through the base class and adds no fields of its own.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "InitializeClass"
        ''' <summary>
        ''' Sets the identity of the list: its default name, its namespace, and the interface and
        ''' concrete type for both the list and its items. InitializeSchema reads _ListInterface, so
        ''' this method has to have run before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only fills in the default name when none was given, so a name passed to the
            ' Name/ParentObject constructor is kept as is.
            If Name.Length = 0 Then Name = "CustomerOrderCreditCardViewList"

            ' Places the list in the CustomerInfo namespace of the enumeration, matching the
            ' CustomerInfo interfaces used throughout this class.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            ' The interface must be stored before the next line, because the concrete list type is
            ' looked up from it rather than hard-coded.
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' Item interface and type are resolved the same way as the list pair; the item type
            ' found here is the same lookup PropertyDescriptors performs on its own, since that
            ' method is shared and cannot read these instance fields.
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region "ICustomerOrderCreditCardViewList Interface"
#Region "Properties"
        ''' <summary>
        ''' Typed, read-only indexer over the base Items. Only indexes from 0 to Items.Count - 1
        ''' return an element; anything else returns Nothing instead of throwing, so callers must
        ''' test for Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList.Item
            Get
                ' Return checked value for collection item type
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    ' The stored object is cast to the item interface; an element of any other
                    ' type in Items would make this CType raise an InvalidCastException.
                    Return CType(Items(nIndex), CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView)
                Else
                    ' Out-of-range example: with 3 items, indexes -1 and 3 both land here and give
                    ' Nothing, while 0, 1 and 2 return elements.
                    Return Nothing
                End If
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Loads the list by the five-part key that InitializeSchema marks with KeyPositions 1 to
        ''' 5, using the same property names as the filter keys. The steps must stay in this order:
        ''' reset the shared Filter, add every condition, then call the parameterless Fill that
        ''' reads it.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerCreditCardProfileId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList.Fill
            ' Filter is shared state on the list, so it is reset before the new conditions go in;
            ' adding conditions without this call would mix them with whatever an earlier call
            ' left behind.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Numeric keys are converted to strings because Filter.Add takes string values here;
            ' for example a SubCustomerId of 0 becomes "0" and is still added as a condition, not
            ' skipped.
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            ' Same conversion for the Long profile id, e.g. 1234567890123 becomes "1234567890123";
            ' CStr gives plain digits with a leading minus sign for negative values.
            Filter.Add("CustomerCreditCardProfileId", CStr(CustomerCreditCardProfileId))
            ' The parameterless Fill overload does the actual load, driven by the conditions just
            ' placed in Filter.
            Fill()
        End Sub
        ''' <summary>
        ''' Adds an existing item through the base collection after casting it to IBusinessObject.
        ''' The returned position is derived from Count after the add rather than reported by the
        ''' base call.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList.Add
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' Example: if Count is 3 after the base add, 2 is returned, which is the last index as
            ' seen by the Item property.
            Return Count - 1
        End Function
        ''' <summary>
        ''' Wraps the base AddNew and casts its result to the item interface; whatever object the
        ''' base creates must implement ICustomerOrderCreditCardView or the cast fails.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView)
        End Function
        ''' <summary>
        ''' Builds a new item through BaseCreateNew and marks it new before handing it back. No Add
        ''' call is made here, so a caller that wants the item in this list has to pass it to Add
        ''' itself.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList.CreateNew
            Dim obj As IBusinessObject = BaseCreateNew()
            ' The new-object flag is set on the IBusinessObject reference before the cast, so the
            ' caller always receives an item already marked as new.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView)
        End Function

        ''' <summary>
        ''' Removes an item by casting it to IBusinessObject and delegating to the base Remove; no
        ''' index or membership check is done in this method.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView) Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardViewList.Remove
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub
#End Region
#End Region

#Region "InitializeSchema"
        ''' <summary>
        ''' Builds the single schema for this list: view name, table and one property description
        ''' per column, each added in order and finally registered through Schemas.Add. Properties 1
        ''' to 5 carry KeyPositions 1 to 5 and form the composite key that the five-argument Fill
        ''' filters on.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim objSchema As CALNENIX.API.Core.ISchema

            ' The schema name is the full name of _ListInterface, which is why InitializeClass
            ' must have set that field before this method runs.
            objSchema = New CALNENIX.API.Core.Schema
            objSchema.Name = _
                _ListInterface.FullName
            objSchema.ItemCaption = _
                "Customer Order Credit Card View"
            objSchema.TableName = _
                "CUS_ORDER_CREDIT_CARD_VW"
            ' CBool("False") evaluates to False, so the primary search group is turned off for
            ' this list.
            objSchema.UsePrimarySearchGroup = CBool("False")
            ' The source is declared a view rather than a table, matching the view name given in
            ' TableName.
            objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            'property OrganizationId            
            Dim oStringValueProperty As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Each property follows the same pattern: create a property info object, set its
            ' metadata in a With block, add it to the schema as IPropertyInfo, then drop the local
            ' reference.
            With oStringValueProperty
                .Name = _
                    "OrganizationId"
                .ColumnName = _
                    "ORG_ID"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Organization Id"
                .Description = _
                    "Organization Id"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                ' KeyPosition 1 starts the composite key; OrganizationUnitId, MasterCustomerId,
                ' SubCustomerId and CustomerCreditCardProfileId follow as positions 2 to 5.
                .KeyPosition = _
                    1
                .MaxLength = _
                    8
                ' Organization ids are declared upper case with at most 8 characters; the unit id
                ' below carries the same two rules and the same TypeRef.
                .Capitalization = _
                    CALNENIX.Enumerations.CapitalizationRuleEnum.UPR
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "ORG"
            End With
            objSchema.Add(CType(oStringValueProperty, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty = Nothing

            'property OrganizationUnitId            
            Dim oStringValueProperty1 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty1 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty1
                .Name = _
                    "OrganizationUnitId"
                .ColumnName = _
                    "ORG_UNIT_ID"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Organization Unit Id"
                .Description = _
                    "Organization Unit Id"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                .KeyPosition = _
                    2
                .MaxLength = _
                    8
                .Capitalization = _
                    CALNENIX.Enumerations.CapitalizationRuleEnum.UPR
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "ORG"
            End With
            objSchema.Add(CType(oStringValueProperty1, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty1 = Nothing

            'property MasterCustomerId            
            Dim oStringValueProperty2 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty2 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty2
                .Name = _
                    "MasterCustomerId"
                .ColumnName = _
                    "MASTER_CUSTOMER_ID"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Master Customer Id"
                .Description = _
                    "Master Customer Id"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                .KeyPosition = _
                    3
                ' Unlike the fixed lengths of the organization ids, the customer id length is read
                ' from runtime parameters each time the schema is built, so it follows the
                ' application's configuration.
                .MaxLength = _
                    [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = _
                    CALNENIX.Enumerations.CapitalizationRuleEnum.UPR
                ' The customer id is declared for left padding with the character "0" and an empty
                ' prefix, sized by the runtime length set just above.
                .PaddingDirection = _
                    CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = _
                    "0"c
                .PaddingPrefix = _
                    ""
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "CUSTOMER_ID"
            End With
            objSchema.Add(CType(oStringValueProperty2, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty2 = Nothing

            'property SubCustomerId            
            Dim oIntegerValueProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
            oIntegerValueProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oIntegerValueProperty
                .Name = _
                    "SubCustomerId"
                .ColumnName = _
                    "SUB_CUSTOMER_ID"
                .Type = _
                    GetType(System.Int32)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Sub Customer Id"
                .Description = _
                    "Sub Customer Id"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                ' SubCustomerId is the only integer part of the key; the five-argument Fill passes
                ' it to the filter as text.
                .KeyPosition = _
                    4
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "SUB_SEQUENCE"
            End With
            objSchema.Add(CType(oIntegerValueProperty, CALNENIX.API.Core.IPropertyInfo))
            oIntegerValueProperty = Nothing

            'property CustomerCreditCardProfileId            
            Dim oLongValueProperty As CALNENIX.API.Core.LongValuePropertyInfo
            ' The credit card profile id is the Long part of the key and the only property in this
            ' schema marked both auto numbered and generated upfront.
            oLongValueProperty = New CALNENIX.API.Core.LongValuePropertyInfo
            With oLongValueProperty
                .Name = _
                    "CustomerCreditCardProfileId"
                .ColumnName = _
                    "CUS_CREDIT_CARD_PROFILE_ID"
                .Type = _
                    GetType(System.Int64)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Customer Credit Card Profile Id"
                .Description = _
                    "Customer Credit Card Profile Id"
                .IsValueType = _
                    True
                .IsAutoNumbered = _
                    True
                ' Generated upfront is set together with IsAutoNumbered, marking the number as one
                ' produced before the row is written rather than by the database afterward.
                .IsNumberGeneratedUpfront = _
                    True
                .IsRequired = _
                    True
                .KeyPosition = _
                    5
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "NUMERIC_ID"
            End With
            objSchema.Add(CType(oLongValueProperty, CALNENIX.API.Core.IPropertyInfo))
            oLongValueProperty = Nothing

            'property ProfileDate            
            Dim oDateValueProperty As CALNENIX.API.Core.DateValuePropertyInfo
            oDateValueProperty = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateValueProperty
                .Name = _
                    "ProfileDate"
                .ColumnName = _
                    "PROFILE_DATE"
                .Type = _
                    GetType(System.DateTime)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Profile Date"
                .Description = _
                    "Profile Date"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                ' Date.Today is evaluated when this method runs, so the default profile date is
                ' the day the schema was built, not the day an item is created.
                .DefaultValue = _
                    Date.Today.Date
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "datetime"
            End With
            objSchema.Add(CType(oDateValueProperty, CALNENIX.API.Core.IPropertyInfo))
            oDateValueProperty = Nothing

            'property MerchantId            
            Dim oStringValueProperty3 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty3 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty3
                .Name = _
                    "MerchantId"
                .ColumnName = _
                    "MERCHANT_ID"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Merchant Id"
                .Description = _
                    "Merchant Id"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                ' Merchant id is required and limited to 30 characters, with no capitalization
                ' rule, so its case is left as given.
                .MaxLength = _
                    30
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "varchar"
            End With
            objSchema.Add(CType(oStringValueProperty3, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty3 = Nothing

            'property CCReference            
            Dim oStringValueProperty4 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty4 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty4
                .Name = _
                    "CCReference"
                .ColumnName = _
                    "CC_REFERENCE"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                ' The caption shown for CCReference is "Card Number" even though the property and
                ' column name a reference; captions here are display text and do not have to match
                ' names.
                .Caption = _
                    "Card Number"
                .Description = _
                    "CC Reference"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                .MaxLength = _
                    50
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "CREDIT_CARD_NUMBER"
            End With
            objSchema.Add(CType(oStringValueProperty4, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty4 = Nothing

            'property CCExpirationDate            
            Dim oDateValueProperty1 As CALNENIX.API.Core.DateValuePropertyInfo
            oDateValueProperty1 = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateValueProperty1
                .Name = _
                    "CCExpirationDate"
                .ColumnName = _
                    "CC_EXPIRATION_DATE"
                .Type = _
                    GetType(System.DateTime)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Expiration Date"
                .Description = _
                    "CC Expiration Date"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "datetime"
            End With
            objSchema.Add(CType(oDateValueProperty1, CALNENIX.API.Core.IPropertyInfo))
            oDateValueProperty1 = Nothing

            'property PartialCCAccountNumber            
            Dim oStringValueProperty5 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty5 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty5
                .Name = _
                    "PartialCCAccountNumber"
                .ColumnName = _
                    "PARTIAL_CC_ACCT_NO"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                ' Displayed as "Ends With", with a 19 character limit and a separate column from
                ' CCReference.
                .Caption = _
                    "Ends With"
                .Description = _
                    "Partial CC Account Number"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                .MaxLength = _
                    19
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "varchar"
            End With
            objSchema.Add(CType(oStringValueProperty5, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty5 = Nothing

            'property CCName            
            Dim oStringValueProperty6 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty6 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty6
                .Name = _
                    "CCName"
                .ColumnName = _
                    "CC_NAME"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Name on Credit Card"
                .Description = _
                    "CC Name"
                .IsValueType = _
                    True
                .IsRequired = _
                    True
                .MaxLength = _
                    80
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "FULL_NAME"
            End With
            objSchema.Add(CType(oStringValueProperty6, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty6 = Nothing

            'property CCAddress1            
            Dim oStringValueProperty7 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty7 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty7
                .Name = _
                    "CCAddress1"
                .ColumnName = _
                    "CC_ADDRESS_1"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Street"
                .Description = _
                    "CC Address 1"
                .IsValueType = _
                    True
                .MaxLength = _
                    80
                ' From CCAddress1 on, the address fields have no IsRequired setting, unlike the
                ' card name and card fields above them.
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "ADDRESS_LINE"
            End With
            objSchema.Add(CType(oStringValueProperty7, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty7 = Nothing

            'property CCCity            
            Dim oStringValueProperty8 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty8 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty8
                .Name = _
                    "CCCity"
                .ColumnName = _
                    "CC_CITY"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "City"
                .Description = _
                    "CC City"
                .IsValueType = _
                    True
                .MaxLength = _
                    40
                ' City uses the PRP capitalization rule while state and country codes below use
                ' UPR, so the two kinds of address field are handled differently.
                .Capitalization = _
                    CALNENIX.Enumerations.CapitalizationRuleEnum.PRP
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "ADDRESS_CITY"
            End With
            objSchema.Add(CType(oStringValueProperty8, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty8 = Nothing

            'property CCState            
            Dim oStringValueProperty9 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty9 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty9
                .Name = _
                    "CCState"
                .ColumnName = _
                    "CC_STATE"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "State"
                .Description = _
                    "CC State"
                .IsValueType = _
                    True
                .MaxLength = _
                    40
                .Capitalization = _
                    CALNENIX.Enumerations.CapitalizationRuleEnum.UPR
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "STATE_CODE"
            End With
            objSchema.Add(CType(oStringValueProperty9, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty9 = Nothing

            'property CCPostalCode            
            Dim oStringValueProperty10 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty10 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty10
                .Name = _
                    "CCPostalCode"
                .ColumnName = _
                    "CC_POSTAL_CODE"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Postal Code"
                .Description = _
                    "CC Postal"
                .IsValueType = _
                    True
                .MaxLength = _
                    15
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "POSTAL_CODE"
            End With
            objSchema.Add(CType(oStringValueProperty10, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty10 = Nothing

            'property CCCountryCode            
            Dim oStringValueProperty11 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty11 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty11
                .Name = _
                    "CCCountryCode"
                .ColumnName = _
                    "CC_COUNTRY_CODE"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Country"
                .Description = _
                    "CC Country"
                .IsValueType = _
                    True
                .MaxLength = _
                    5
                .Capitalization = _
                    CALNENIX.Enumerations.CapitalizationRuleEnum.UPR
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "COUNTRY_CODE"
            End With
            objSchema.Add(CType(oStringValueProperty11, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty11 = Nothing

            'property CCStartDate            
            Dim oDateValueProperty2 As CALNENIX.API.Core.DateValuePropertyInfo
            oDateValueProperty2 = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateValueProperty2
                .Name = _
                    "CCStartDate"
                .ColumnName = _
                    "CC_START_DATE"
                .Type = _
                    GetType(System.DateTime)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Start Date"
                .Description = _
                    "CC Start Date"
                .IsValueType = _
                    True
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "datetime"
            End With
            objSchema.Add(CType(oDateValueProperty2, CALNENIX.API.Core.IPropertyInfo))
            oDateValueProperty2 = Nothing

            'property CCIssuerNumber            
            Dim oIntegerValueProperty1 As CALNENIX.API.Core.IntegerValuePropertyInfo
            oIntegerValueProperty1 = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oIntegerValueProperty1
                .Name = _
                    "CCIssuerNumber"
                .ColumnName = _
                    "CC_ISSUER_NO"
                .Type = _
                    GetType(System.Int32)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Issuer Number"
                .Description = _
                    "CC Issuer Number"
                .IsValueType = _
                    True
                ' Issuer number is bounded by MinValue 0 and MaxValue 99999, the only explicit
                ' numeric range in this schema.
                .MinValue = _
                    0
                .MaxValue = _
                    99999
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "numeric"
            End With
            objSchema.Add(CType(oIntegerValueProperty1, CALNENIX.API.Core.IPropertyInfo))
            oIntegerValueProperty1 = Nothing

            'property CreditCardType            
            Dim oStringValueProperty12 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty12 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty12
                .Name = _
                    "CreditCardType"
                .ColumnName = _
                    "CREDIT_CARD_TYPE"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Credit Card Type"
                .Description = _
                    "Credit Card Type"
                .IsValueType = _
                    True
                ' CreditCardType allows up to 8000 characters, far more than any other string
                ' property here.
                .MaxLength = _
                    8000
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "varchar"
            End With
            objSchema.Add(CType(oStringValueProperty12, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty12 = Nothing

            'property UsedInOrder            
            Dim oBooleanValueProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
            ' UsedInOrder and ValidFlag are the two Boolean properties; only ValidFlag sets a
            ' default, which is True.
            oBooleanValueProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oBooleanValueProperty
                .Name = _
                    "UsedInOrder"
                .ColumnName = _
                    "USED_IN_ORDER"
                .Type = _
                    GetType(System.Boolean)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Used In Order"
                .Description = _
                    "Used In Order"
                .IsValueType = _
                    True
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "varchar"
            End With
            objSchema.Add(CType(oBooleanValueProperty, CALNENIX.API.Core.IPropertyInfo))
            oBooleanValueProperty = Nothing

            'property ValidFlag            
            Dim oBooleanValueProperty1 As CALNENIX.API.Core.BooleanValuePropertyInfo
            oBooleanValueProperty1 = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oBooleanValueProperty1
                .Name = _
                    "ValidFlag"
                .ColumnName = _
                    "VALID_FLAG"
                .Type = _
                    GetType(System.Boolean)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Valid"
                .Description = _
                    "Valid Flag"
                .IsValueType = _
                    True
                .DefaultValue = _
                    True
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "YES_NO"
            End With
            objSchema.Add(CType(oBooleanValueProperty1, CALNENIX.API.Core.IPropertyInfo))
            oBooleanValueProperty1 = Nothing

            'property ReceiptTypeDescription            
            Dim oStringValueProperty13 As CALNENIX.API.Core.StringValuePropertyInfo
            oStringValueProperty13 = New CALNENIX.API.Core.StringValuePropertyInfo
            With oStringValueProperty13
                .Name = _
                    "ReceiptTypeDescription"
                .ColumnName = _
                    "RECEIPT_TYPE_DESCRIPTION"
                .Type = _
                    GetType(System.String)
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = _
                    "Receipt Type Description"
                .Description = _
                    "ReceiptTypeDescription"
                .IsValueType = _
                    True
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                .TypeRef = _
                    "MEDIUM_DESCRIPTION"
            End With
            objSchema.Add(CType(oStringValueProperty13, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty13 = Nothing

            'property PaymentHandler            
            Dim oCodeProperty As CALNENIX.API.Core.CodePropertyInfo
            ' PaymentHandler is a code property whose type is AppCode rather than a primitive, so
            ' its PropertyType is CodeProperty instead of ValueProperty.
            oCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
            With oCodeProperty
                .Name = _
                    "PaymentHandler"
                .ColumnName = _
                    "PAYMENT_HANDLER"
                .IsValueType = _
                    True
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = _
                    GetType(CALNENIX.API.Core.AppCode)
                .Caption = _
                    "Payment Handler"
                .Description = _
                    "Payment Handler"
                .IsRequired = _
                    True
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                'notice that this code property has a list of //parameters//
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PAYMENT_HANDLER", False))
                ' The two parameters for this code both pass False as their third argument, each
                ' with a constant value.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CCP", False))

            End With
            objSchema.Add(CType(oCodeProperty, CALNENIX.API.Core.IPropertyInfo))
            oCodeProperty = Nothing

            'property ReceiptTypeCode            
            Dim oCodeProperty1 As CALNENIX.API.Core.CodePropertyInfo
            ' ReceiptTypeCode takes its values from ReceiptTypeList instead of AppCode; it is not
            ' marked required, unlike PaymentHandler.
            oCodeProperty1 = New CALNENIX.API.Core.CodePropertyInfo
            With oCodeProperty1
                .Name = _
                    "ReceiptTypeCode"
                .ColumnName = _
                    "RECEIPT_TYPE_CODE"
                .IsValueType = _
                    True
                .PropertyType = _
                    CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = _
                    GetType(CALNENIX.API.Core.ReceiptTypeList)
                .Caption = _
                    "Receipt Type"
                .Description = _
                    "Receipt Type"
                .AccessModifier = _
                    AccessModifiers.ReadOnly
                'notice that this code property has a list of //parameters//
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
                ' The two parameters whose values name this schema's ORG_ID and ORG_UNIT_ID
                ' columns pass True as the third argument, while the constant "Y" parameters below
                ' pass False.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                ' Both flag parameters use the literal "Y", narrowing the receipt types to those
                ' with the credit card receipt and active flags set to that value.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ACTIVE_FLAG", "Y", False))

            End With
            objSchema.Add(CType(oCodeProperty1, CALNENIX.API.Core.IPropertyInfo))
            oCodeProperty1 = Nothing

            'property AllowEditProperties
            Dim oStringValueProperty14 As CALNENIX.API.Core.StringValuePropertyInfo
            ' AllowEditProperties is the only property in this schema given no ColumnName and no
            ' TypeRef, so it has no view column named for it.
            oStringValueProperty14 = New CALNENIX.API.Core.StringValuePropertyInfo()
            With oStringValueProperty14
                .Name = "AllowEditProperties"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Allow Edit"
                .Description = "AllowEditProperties"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            objSchema.Add(CType(oStringValueProperty14, CALNENIX.API.Core.IPropertyInfo))
            oStringValueProperty14 = Nothing
            ' The schema is registered only after all 25 properties have been added to it.
            Schemas.Add(objSchema)
        End Sub
#End Region

#Region "Shared Property Descriptors"
        ''' <summary>
        ''' Shared lookup of property descriptors for the item type, usable without a list instance,
        ''' for example to bind grid columns before any data is loaded. It prefers a public static
        ''' PropertyDescriptors method on the concrete item type and otherwise falls back to
        ''' TypeDescriptor.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim eType As System.Type
            Dim oMethod As MethodInfo

            ' The concrete item type is resolved here again from the item interface, because a
            ' shared method cannot read the instance field _ItemType set in InitializeClass.
            eType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView))
            ' FlattenHierarchy with Static lets a public static PropertyDescriptors declared on a
            ' base class of the item type be found too. If more than one public static overload by
            ' that name exists, GetMethod raises AmbiguousMatchException.
            oMethod = eType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)
            ' The GoTo acts as an else branch: when no such method exists, control skips the
            ' Invoke and goes straight to the TypeDescriptor fallback.
            If oMethod Is Nothing Then GoTo GetTypeDescriptor
            ' The method is invoked with no target and no arguments, so it must be parameterless;
            ' its result must also be a PropertyDescriptorCollection for this CType to succeed.
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

GetTypeDescriptor:
            ' Fallback path: TypeDescriptor.GetProperties reads the public properties of the
            ' concrete item type itself, so the result follows that type's own members.
            Return System.ComponentModel.TypeDescriptor.GetProperties(eType)
        End Function
#End Region

    End Class
#End Region
End Namespace
