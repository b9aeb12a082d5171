' Exposes a typed, bindable list of customer order credit card detail view items read from one
' database view, on top of the shared business object collection. InitializeClass records the list
' and item interfaces and the concrete types App resolves for them, and InitializeSchema then
' builds one schema describing each column, key, code lookup, relationship and column-less
' property of an item. The schema's name is read from _ListInterface, so it depends on
' InitializeClass having run first. The six-argument Fill loads the list by resetting the shared
' Filter, adding the six key values as strings and calling the inherited Fill. The typed Item,
' Add, AddNew, CreateNew and Remove members only cast between the item interface and
' IBusinessObject around the base calls.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

#Region " CustomerOrderCreditCardDetailView List "
    ''' <summary>
    ''' Typed wrapper around BusinessObjectCollection whose elements are handled through
    ''' ICustomerOrderCreditCardDetailView. The Serializable attribute is matched by the
    ''' SerializationInfo constructor below, and the binding attributes let designers and data
    ''' binding treat the class as a list source.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("A collection of Customer Order Credit Card Detail View objects")>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.ListBindable(True)>
    Public Class CustomerOrderCreditCardDetailViewList
      Inherits BusinessObjectCollection
      Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList

#Region " Constructors "
      ''' <summary>
      ''' Default constructor; all setup is left to the base class.
      ''' </summary>
      Public Sub New()
        MyBase.New()
      End Sub
      ''' <summary>
      ''' Passes the organization and organization unit ids to the base without checking or storing
      ''' them here.
      ''' </summary>
      Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
      End Sub

      ''' <summary>
      ''' Passes the name and owning object to the base; InitializeClass only replaces Name when it
      ''' is empty, so a name already held is kept.
      ''' </summary>
      Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
      End Sub

      ''' <summary>
      ''' Has the signature the .NET serializer looks for when a type takes over its own
      ''' serialization; all restoring of state is left to the base constructor.
      ''' </summary>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                     ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)
      End Sub
#End Region

#Region " InitializeClass "
      ''' <summary>
      ''' Loads the current object state with the metadata that defines the object.
      ''' </summary>
      Protected Overrides Sub InitializeClass()
        ' Only an empty name gets the class default, so a name set earlier, for instance by the
        ' named constructor, survives.
        If Me.Name.Length = 0 Then
          Me.Name = "CustomerOrderCreditCardDetailViewList"
        End If
        ' Tags the collection with its API namespace in the base state.
        CALNENIXNamespace = NamespaceEnum.CustomerInfo
        ' InitializeSchema later uses this interface's FullName as the schema name, so it must be
        ' set before the schema is built.
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList)
        ' The concrete list type comes from App's interface-to-type mapping rather than from this
        ' class, so another implementation can be registered for the same interface.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' The item interface and its resolved concrete type are stored for the base collection;
        ' the Shared PropertyDescriptors function resolves the same interface again on its own
        ' because it cannot read these instance fields.
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub
#End Region

      ''' <summary>
      ''' Shadows the base indexer with one typed to the item interface. An index outside 0 to Count
      ''' - 1 returns Nothing instead of throwing: with three items, indexes 0, 1 and 2 return items
      ''' while 3 or -1 return Nothing.
      ''' </summary>
      Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView
        Get
          ' Both comparisons are evaluated because And does not short-circuit; that is harmless
          ' here since neither side can fail.
          If nIndex >= 0 And nIndex < Items.Count Then
            ' DirectCast throws InvalidCastException if a stored element does not implement the
            ' item interface.
            Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView)
          End If
          Return Nothing
        End Get
      End Property

#Region " Public Overloads Sub Fill( ...) "
    ''' <summary>
    ''' Loads the list for one credit card profile. The six arguments are the same six fields that
    ''' InitializeSchema gives KeyPosition 1 to 6, so the filter names the full key of a row.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Integer, CustomerCreditCardProfileId As Long, ReceiptTypeCode As String) Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList.Fill
      ' Starts a fresh filter so the load depends only on the values passed to this call and not
      ' on criteria left from earlier calls.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("MasterCustomerId", MasterCustomerId)
      ' Numeric keys are added as text: SubCustomerId 7 becomes "7" and a profile id of 12345
      ' becomes "12345".
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("CustomerCreditCardProfileId", CStr(CustomerCreditCardProfileId))
      Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
      ' The inherited parameterless Fill performs the load using the Filter built above.
      Fill()
    End Sub
#End Region
      ''' <summary>
      ''' Adds the given item to the collection
      ''' </summary>
      Public Shadows Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList.Add
        ' The returned index is Count - 1 after the add, which is the new item's position when the
        ' base appends at the end: adding to a list of two items returns 2.
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
      End Function
      ''' <summary>
      ''' Adds and returns a new Customer Order Credit Card Detail View item
      ''' </summary>
      Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList.AddNew
        ' Casting Me to BindingList(Of IBusinessObject) reaches BindingList.AddNew, which this
        ' class shadows. That method creates the item, adds it to the list and raises the usual
        ' binding events, and the result is then cast to the item interface.
        Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView)
      End Function
      ''' <summary>
      ''' Creates, add and returns a new Customer Order Credit Card Detail View
      ''' item
      ''' </summary>
      Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList.CreateNew
        ' Builds the new element through the base's BaseCreateNew instead of through
        ' BindingList.AddNew.
        Dim sboCustomerOrderCreditCardDetailView As IBusinessObject
        sboCustomerOrderCreditCardDetailView = MyBase.BaseCreateNew()
        ' The object is marked as new before it is returned, so callers get an object already
        ' flagged as new.
        sboCustomerOrderCreditCardDetailView.IsNewObjectFlag = True
        Return DirectCast(sboCustomerOrderCreditCardDetailView, CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView)
      End Function
      ''' <summary>
      ''' Removes the given item from the collection
      ''' </summary>
      ''' <remarks>This removes the Customer Order Credit Card Detail View from the collection.</remarks>
      Public Shadows Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView) Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList.Remove
        ' Casts to IBusinessObject so the base Remove receives the element type it stores.
        MyBase.Remove(DirectCast(Item, IBusinessObject))
      End Sub

#Region " Metadata "
      ''' <summary>
      ''' Defines the metadata for the object.
      ''' </summary>
      Protected Overrides Sub InitializeSchema()

        ' Builds the single schema for this list: one property info per item property, each added
        ' in order, and the schema registered in Schemas only after every property is added.
        Dim lo_schema As ISchema
        lo_schema = New Schema
        ' Reads _ListInterface, so this throws if InitializeClass has not set it yet.
        lo_schema.Name = _ListInterface.FullName
        lo_schema.ItemCaption = "Customer Order Credit Card Detail View"
        lo_schema.TableName = "CUS_ORDER_CREDIT_CARD_DETAIL_VW"
        ' UsePrimarySearchGroup takes the string "False", not a Boolean.
        lo_schema.UsePrimarySearchGroup = "False"
        ' The schema is marked as describing a database view, named by TableName above.
        lo_schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region " Properties "
        ' First of the six key properties. KeyPosition runs 1 to 6 over OrganizationId,
        ' OrganizationUnitId, MasterCustomerId, SubCustomerId, CustomerCreditCardProfileId and
        ' ReceiptTypeCode.
        Dim vpiOrganizationId As StringValuePropertyInfo
        vpiOrganizationId = New StringValuePropertyInfo
        With vpiOrganizationId
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Organization Id"
          .Description = "Organization Id"
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 1
          ' Organization ids are limited to 8 characters and use the AllLetersUpperCase
          ' capitalization rule, as is the organization unit id below.
          .MaxLength = 8
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "ORG"
        End With
        lo_schema.Add(vpiOrganizationId)

        Dim vpiOrganizationUnitId As StringValuePropertyInfo
        vpiOrganizationUnitId = New StringValuePropertyInfo
        With vpiOrganizationUnitId
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Organization Unit Id"
          .Description = "Organization Unit Id"
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 2
          .MaxLength = 8
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "ORG"
        End With
        lo_schema.Add(vpiOrganizationUnitId)

        Dim vpiMasterCustomerId As StringValuePropertyInfo
        vpiMasterCustomerId = New StringValuePropertyInfo
        With vpiMasterCustomerId
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Master Customer Id"
          .Description = "Master Customer Id"
          .IsValueType = True
          .IsRequired = True
          ' Flagged read-only on update, like SubCustomerId, CCReference and ReceiptTypeCode, so
          ' these key and card values are guarded once a row exists.
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 3
          ' The maximum length comes from App's runtime parameters, read when this schema is
          ' built, instead of a fixed number.
          .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          ' Left padding with "0" and an empty prefix means a short id such as "123" is meant to
          ' be filled with zeros on its left side.
          .PaddingDirection = StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "CUSTOMER_ID"
        End With
        lo_schema.Add(vpiMasterCustomerId)

        Dim vpiSubCustomerId As IntegerValuePropertyInfo
        vpiSubCustomerId = New IntegerValuePropertyInfo
        With vpiSubCustomerId
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Sub Customer Id"
          .Description = "Sub Customer Id"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 4
          ' Sub customer ids are limited to the range 0 to 999.
          .MinValue = 0
          .MaxValue = 999
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "SUB_SEQUENCE"
        End With
        lo_schema.Add(vpiSubCustomerId)

        Dim vpiCustomerCreditCardProfileId As LongValuePropertyInfo
        vpiCustomerCreditCardProfileId = New LongValuePropertyInfo
        With vpiCustomerCreditCardProfileId
          .Name = "CustomerCreditCardProfileId"
          .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Customer Credit Card Profile Id"
          .Description = "Customer Credit Card Profile Id"
          .IsValueType = True
          ' This key part is not marked required, unlike the other key properties.
          .KeyPosition = 5
          .MinValue = 0L
          ' The profile id range is 0 to 999999999999, twelve digits, which fits easily in a Long.
          .MaxValue = 999999999999L
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        lo_schema.Add(vpiCustomerCreditCardProfileId)

        Dim vpiProfileDate As DateValuePropertyInfo
        vpiProfileDate = New DateValuePropertyInfo
        With vpiProfileDate
          .Name = "ProfileDate"
          .ColumnName = "PROFILE_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Profile Date"
          .Description = "Profile Date"
          .IsValueType = True
          .IsRequired = True
          ' Date.Today is evaluated once, here, when the schema is built, so the default is the
          ' date on which this schema was created.
          .DefaultValue = Date.Today.Date
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        lo_schema.Add(vpiProfileDate)

        Dim vpiMerchantId As StringValuePropertyInfo
        vpiMerchantId = New StringValuePropertyInfo
        With vpiMerchantId
          .Name = "MerchantId"
          .ColumnName = "MERCHANT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Merchant Id"
          .Description = "Merchant Id"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 30
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        lo_schema.Add(vpiMerchantId)

        Dim vpiCCReference As StringValuePropertyInfo
        vpiCCReference = New StringValuePropertyInfo
        With vpiCCReference
          .Name = "CCReference"
          .ColumnName = "CC_REFERENCE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          ' Caption is the label shown to users and can differ from the property name; here
          ' CCReference is shown as "Card Number".
          .Caption = "Card Number"
          .Description = "CC Reference"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 50
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "CREDIT_CARD_NUMBER"
        End With
        lo_schema.Add(vpiCCReference)

        Dim vpiCCExpirationDate As DateValuePropertyInfo
        vpiCCExpirationDate = New DateValuePropertyInfo
        With vpiCCExpirationDate
          .Name = "CCExpirationDate"
          .ColumnName = "CC_EXPIRATION_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Expiration"
          .Description = "CC Expiration Date"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        lo_schema.Add(vpiCCExpirationDate)

        Dim vpiPartialCCAccountNumber As StringValuePropertyInfo
        vpiPartialCCAccountNumber = New StringValuePropertyInfo
        With vpiPartialCCAccountNumber
          .Name = "PartialCCAccountNumber"
          .ColumnName = "PARTIAL_CC_ACCT_NO"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Ends With"
          .Description = "Partial CC Account Number"
          .IsValueType = True
          .IsRequired = True
          ' The partial account number holds at most 19 characters.
          .MaxLength = 19
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        lo_schema.Add(vpiPartialCCAccountNumber)

        Dim vpiCCName As StringValuePropertyInfo
        vpiCCName = New StringValuePropertyInfo
        With vpiCCName
          .Name = "CCName"
          .ColumnName = "CC_NAME"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Name"
          .Description = "CC Name"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 80
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "FULL_NAME"
        End With
        lo_schema.Add(vpiCCName)

        Dim vpiCCAddress1 As StringValuePropertyInfo
        vpiCCAddress1 = New StringValuePropertyInfo
        With vpiCCAddress1
          .Name = "CCAddress1"
          .ColumnName = "CC_ADDRESS_1"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Street"
          .Description = "CC Address 1"
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "ADDRESS_LINE"
        End With
        lo_schema.Add(vpiCCAddress1)

        Dim vpiCCCity As StringValuePropertyInfo
        vpiCCCity = New StringValuePropertyInfo
        With vpiCCCity
          .Name = "CCCity"
          .ColumnName = "CC_CITY"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "CC City"
          .Description = "City"
          .IsValueType = True
          .MaxLength = 40
          ' City is the only property here using the FirstWordFirstLetter capitalization rule; the
          ' state uses all upper case.
          .Capitalization = CapitalizationRuleEnum.FirstWordFirstLetter
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "ADDRESS_CITY"
        End With
        lo_schema.Add(vpiCCCity)

        Dim vpiCCState As StringValuePropertyInfo
        vpiCCState = New StringValuePropertyInfo
        With vpiCCState
          .Name = "CCState"
          .ColumnName = "CC_STATE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "CC State"
          .Description = "State"
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "STATE_CODE"
        End With
        lo_schema.Add(vpiCCState)

        Dim vpiCCPostalCode As StringValuePropertyInfo
        vpiCCPostalCode = New StringValuePropertyInfo
        With vpiCCPostalCode
          .Name = "CCPostalCode"
          .ColumnName = "CC_POSTAL_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Postal Code"
          .Description = "CC Postal"
          .IsValueType = True
          .MaxLength = 15
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "POSTAL_CODE"
        End With
        lo_schema.Add(vpiCCPostalCode)

        Dim vpiCCCountryCode As StringValuePropertyInfo
        vpiCCCountryCode = New StringValuePropertyInfo
        With vpiCCCountryCode
          .Name = "CCCountryCode"
          .ColumnName = "CC_COUNTRY_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Country"
          .Description = "CC Country"
          .IsValueType = True
          .MaxLength = 5
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "COUNTRY_CODE"
        End With
        lo_schema.Add(vpiCCCountryCode)

        Dim vpiCCStartDate As DateValuePropertyInfo
        vpiCCStartDate = New DateValuePropertyInfo
        With vpiCCStartDate
          .Name = "CCStartDate"
          .ColumnName = "CC_START_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Start Date"
          .Description = "CC Start Date"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        lo_schema.Add(vpiCCStartDate)

        Dim vpiCCIssuerNumber As IntegerValuePropertyInfo
        vpiCCIssuerNumber = New IntegerValuePropertyInfo
        With vpiCCIssuerNumber
          .Name = "CCIssuerNumber"
          .ColumnName = "CC_ISSUER_NO"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Issuer Number"
          .Description = "CC Issuer Number"
          .IsValueType = True
          ' Unlike the id ranges above, the issuer number range is symmetric and allows negative
          ' values, -99999 to 99999.
          .MinValue = -99999
          .MaxValue = 99999
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "numeric"
        End With
        lo_schema.Add(vpiCCIssuerNumber)

        Dim vpiPrepaidCardFlag As BooleanValuePropertyInfo
        vpiPrepaidCardFlag = New BooleanValuePropertyInfo
        With vpiPrepaidCardFlag
          .Name = "PrepaidCardFlag"
          .ColumnName = "PREPAID_CARD_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Prepaid Card"
          .Description = "This value property displays the prepaid card flag."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        lo_schema.Add(vpiPrepaidCardFlag)

        Dim vpiAffluenceIndicator As StringValuePropertyInfo
        vpiAffluenceIndicator = New StringValuePropertyInfo
        With vpiAffluenceIndicator
          .Name = "AffluenceIndicator"
          .ColumnName = "AFFLUENCE_INDICATOR_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Affluence Indicator"
          .Description = "Thie value property displays the affluence indicator code."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "CODE_CODE"
        End With
        lo_schema.Add(vpiAffluenceIndicator)

        Dim vpiCardHolderType As StringValuePropertyInfo
        vpiCardHolderType = New StringValuePropertyInfo
        With vpiCardHolderType
          .Name = "CardHolderType"
          .ColumnName = "CARDHOLDER_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "CardHolder Type"
          .Description = "Thie value property displays the card holder type."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "CODE_CODE"
        End With
        lo_schema.Add(vpiCardHolderType)

        Dim vpiSourceCountry As StringValuePropertyInfo
        vpiSourceCountry = New StringValuePropertyInfo
        With vpiSourceCountry
          .Name = "SourceCountry"
          .ColumnName = "SOURCE_COUNTRY_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Source Country"
          .Description = "Thie value property displays the source country."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = CapitalizationRuleEnum.AllLetersUpperCase
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "CODE_CODE"
        End With
        lo_schema.Add(vpiSourceCountry)

        Dim vpiUsedInOrder As BooleanValuePropertyInfo
        vpiUsedInOrder = New BooleanValuePropertyInfo
        With vpiUsedInOrder
          .Name = "UsedInOrder"
          .ColumnName = "USED_IN_ORDER"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Used In Order"
          .Description = "Used In Order"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        lo_schema.Add(vpiUsedInOrder)

        Dim vpiValidFlag As BooleanValuePropertyInfo
        vpiValidFlag = New BooleanValuePropertyInfo
        With vpiValidFlag
          .Name = "ValidFlag"
          .ColumnName = "VALID_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Valid"
          .Description = "Valid Flag"
          .IsValueType = True
          ' New items default to being valid.
          .DefaultValue = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "YES_NO"
        End With
        lo_schema.Add(vpiValidFlag)

        Dim vpiExpDateString As StringValuePropertyInfo
        vpiExpDateString = New StringValuePropertyInfo
        With vpiExpDateString
          .Name = "ExpDateString"
          ' The EXP_DATE column is exposed as text in ExpDateString, next to the typed
          ' CCExpirationDate read from CC_EXPIRATION_DATE.
          .ColumnName = "EXP_DATE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Exp. Date"
          .Description = "ExpDateString"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        lo_schema.Add(vpiExpDateString)

        ' A code property is typed as AppCode and narrowed by two literal parameters, the code
        ' type and the subsystem, both passed with False.
        Dim cpiPaymentHandler As CodePropertyInfo
        cpiPaymentHandler = New CodePropertyInfo
        With cpiPaymentHandler
          .Name = "PaymentHandler"
          .ColumnName = "PAYMENT_HANDLER"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(CALNENIX.API.Core.AppCode)
          .Caption = "Payment Handler"
          .Description = "Payment Handler"
          .IsRequired = True
          .AccessModifier = AccessModifiers.Public
          .Parameters.Add(New CodeParameter("Type", "PAYMENT_HANDLER", False))
          .Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
        End With
        lo_schema.Add(cpiPaymentHandler)

        Dim cpiReceiptTypeCode As CodePropertyInfo
        cpiReceiptTypeCode = New CodePropertyInfo
        With cpiReceiptTypeCode
          .Name = "ReceiptTypeCode"
          .ColumnName = "RECEIPT_TYPE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(CALNENIX.API.Core.ReceiptTypeList)
          .Caption = "Receipt Type"
          .Description = "Receipt Type"
          ' Sixth and last key position, matching the final argument of the typed Fill.
          .KeyPosition = 6
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .AccessModifier = AccessModifiers.Public
          ' The first two parameters pass True and name columns of this view, ORG_ID and
          ' ORG_UNIT_ID; the last two pass False with the fixed value "Y".
          .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
          .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
          .Parameters.Add(New CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
          .Parameters.Add(New CodeParameter("ACTIVE_FLAG", "Y", False))
        End With
        lo_schema.Add(cpiReceiptTypeCode)

        ' Relationship to the customer collection, with no column of its own. It is a cross
        ' reference allowing zero or one match, paired on MasterCustomerId and SubCustomerId with
        ' the MatchAlways propagation flag.
        Dim lpiCustomer As ListPropertyInfo
        lpiCustomer = New ListPropertyInfo
        With lpiCustomer
          .Name = "Customer"
          .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
          .PropertyType = PropertyTypeEnum.List
          .Caption = "Customer"
          .Description = "Customer"
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.MatchAlways))
          .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.MatchAlways))
          .Relationship.RelationshipType = RelationshipTypeEnum.CrossReference
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(lpiCustomer)

        ' From here to the end of the schema no property sets ColumnName, so none of these is
        ' mapped to a column of the view. They carry values such as code descriptions and related
        ' objects alongside the loaded columns.
        Dim vpiSourceCountryDescription As StringValuePropertyInfo
        vpiSourceCountryDescription = New StringValuePropertyInfo
        With vpiSourceCountryDescription
          .Name = "SourceCountryDescription"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Source Country"
          .Description = "This transient property binds to the screen and display the cc source country description"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(vpiSourceCountryDescription)

        Dim vpiAffluenceDescription As StringValuePropertyInfo
        vpiAffluenceDescription = New StringValuePropertyInfo
        With vpiAffluenceDescription
          .Name = "AffluenceDescription"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Level of Affluence"
          .Description = "This transient property displays the affluence indicator description."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(vpiAffluenceDescription)

        Dim vpiCardholderTypeDescription As StringValuePropertyInfo
        vpiCardholderTypeDescription = New StringValuePropertyInfo
        With vpiCardholderTypeDescription
          .Name = "CardholderTypeDescription"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Cardholder Type"
          .Description = "This value property displays the cardholder type description."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(vpiCardholderTypeDescription)

        ' Holds a whole ICustomerCreditCard object, yet it is declared with PropertyTypeEnum.Value
        ' and IsValueType True rather than as a list relationship.
        Dim opiCustomerCreditCard As ObjectValuePropertyInfo
        opiCustomerCreditCard = New ObjectValuePropertyInfo
        With opiCustomerCreditCard
          .Name = "CustomerCreditCard"
          .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCreditCard)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Customer Credit Card"
          .Description = "CustomerCreditCard"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(opiCustomerCreditCard)

        ' Holds an order detail credit card info object from the OrderInfo API in the same way as
        ' CustomerCreditCard.
        Dim opiOrderDetailCCInfo As ObjectValuePropertyInfo
        opiOrderDetailCCInfo = New ObjectValuePropertyInfo
        With opiOrderDetailCCInfo
          .Name = "OrderDetailCCInfo"
          .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetailCCInfo)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Order Detail CC Info"
          .Description = "OrderDetailCCInfo"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(opiOrderDetailCCInfo)

        ' The security number has no ColumnName, so it is not read from the view.
        Dim vpiCvv2Number As StringValuePropertyInfo
        vpiCvv2Number = New StringValuePropertyInfo
        With vpiCvv2Number
          .Name = "Cvv2Number"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Security Number"
          .Description = "Cvv2Number"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(vpiCvv2Number)

        ' AllowEditProperties is a plain string property with no length or capitalization rule.
        Dim vpiAllowEditProperties As StringValuePropertyInfo
        vpiAllowEditProperties = New StringValuePropertyInfo
        With vpiAllowEditProperties
          .Name = "AllowEditProperties"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Allow Edit"
          .Description = "AllowEditProperties"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(vpiAllowEditProperties)

        Dim vpiReceiptTypeDescription As StringValuePropertyInfo
        vpiReceiptTypeDescription = New StringValuePropertyInfo
        With vpiReceiptTypeDescription
          .Name = "ReceiptTypeDescription"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Value
          .Caption = "Card Type"
          .Description = "ReceiptTypeDescription"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Public
        End With
        lo_schema.Add(vpiReceiptTypeDescription)
#End Region
        ' The schema is registered only after every property info has been added to it.
        Schemas.Add(lo_schema)
      End Sub
#End Region

      ''' <summary>
      ''' Provides a strong-typed Property Descriptor Collection for this class
      ''' </summary>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Returns the item type's property descriptors. It resolves the concrete item type through
        ' App, then looks for a public static PropertyDescriptors method on it, including
        ' inherited ones because of FlattenHierarchy. If there is one, it is called; otherwise the
        ' standard TypeDescriptor properties of that type are returned.
        Dim refType As System.Type
        Dim mi As System.Reflection.MethodInfo
        ' Resolved again here because a Shared function cannot read the _ItemType field set in
        ' InitializeClass.
        refType = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView))
        mi = refType.GetMethod("PropertyDescriptors",
                               System.Reflection.BindingFlags.Static Or
                               System.Reflection.BindingFlags.Public Or
                               System.Reflection.BindingFlags.FlattenHierarchy)
        ' With no such method found, descriptors come from TypeDescriptor.GetProperties on the
        ' resolved type.
        If mi Is Nothing Then
          Return System.ComponentModel.TypeDescriptor.GetProperties(refType)
        Else
          ' The method is static, so Invoke gets Nothing as the target and no arguments;
          ' DirectCast throws if the result is not a PropertyDescriptorCollection.
          Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
      End Function
    End Class
#End Region

End Namespace
