' Holds the rows of the WEB_CUS_MEMBERSHIP_INFO_VW database view as a typed list of
' IWebCustomerMembershipInfoView items on top of BusinessObjectCollection. InitializeClass records
' the list and item interfaces and resolves their concrete types through App, and InitializeSchema
' then uses the list interface to name a schema that maps each view column to a property. Fill
' narrows the base filter to one order number and order line before running the base Fill. The
' typed AddNew, CreateNew, Remove, Item and Add members wrap base calls so callers see the item
' interface instead of a plain business object. The shared PropertyDescriptors lets binding code
' get item properties without an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.WebInfo

Namespace WebInfo

  ''' <summary>
  ''' Serializable pairs with the four-argument SerializationInfo constructor below, and the
  ''' ListBindable and Bindable attributes let component-model data binding treat the list as a
  ''' bindable source.
  ''' </summary>
  <Serializable()> _
  <ComponentModel.Description("A collection of Web Customer Membership Info View objects")> _
  <ComponentModel.ListBindable(True)> _
  <ComponentModel.Bindable(True)> _
  Public Class WebCustomerMembershipInfoViewList
    Inherits BusinessObjectCollection
    Implements IWebCustomerMembershipInfoViewList

#Region "Constructors"

    ''' <summary>
    ''' Create a new collection.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Create a new collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' Passes the organization and organization unit identifiers straight to the base
      ' constructor, which stores or uses them.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Create a new collection.
    ''' </summary>
    ''' <param name="Name">The collection name.</param>
    ''' <param name="ParentObject">The parent business object for the collection.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

      ' A name given here reaches InitializeClass, which only fills in a default when the name is
      ' still empty.
      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Create a new collection.
    ''' </summary>
    ''' <param name="info">The serialization information for the collection.</param>
    ''' <param name="context">The serialization context for the collection.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      ' Has the standard serialization constructor signature, so a deserialized list is rebuilt
      ' through the base from the saved state.
      MyBase.New(info, context)

    End Sub

#End Region

#Region "BusinessObjectList Overrides"

    ''' <summary>
    ''' Sets the identity fields that the rest of the class reads. InitializeSchema uses
    ''' _ListInterface to name its schema, so those fields have to be set before the schema is
    ''' built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Keeps any name that is already set. Only a blank name is replaced with the class name.
      If Name.Length = 0 Then Name = "WebCustomerMembershipInfoViewList"
      CALNENIXNamespace = NamespaceEnum.WebInfo
      _ListInterface = GetType(IWebCustomerMembershipInfoViewList)
      ' The concrete list type comes from App's interface mapping and not from GetType(Me), so it
      ' follows whatever implementation App registers for IWebCustomerMembershipInfoViewList.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IWebCustomerMembershipInfoView)
      ' The item type is resolved the same way. The objects the base creates must implement
      ' IWebCustomerMembershipInfoView, or the typed returns in AddNew and CreateNew fail their
      ' conversion.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Collection Methods"

    ''' <summary>
    ''' Create a new Web Customer Membership Info View and add it to the collection.
    ''' </summary>
    Public Function AddNew() As IWebCustomerMembershipInfoView Implements IWebCustomerMembershipInfoViewList.AddNew

      ' The base result is converted to the item interface on return, so this typed AddNew depends
      ' on the item type resolved in InitializeClass.
      Return MyBase.AddNew()

    End Function

    ''' <summary>
    ''' Create a new Web Customer Membership Info View and add it to the collection.
    ''' </summary>
    Public Function CreateNew() As IWebCustomerMembershipInfoView Implements IWebCustomerMembershipInfoViewList.CreateNew

      ' The object comes from BaseCreateNew, and IsNewObjectFlag is set here explicitly before it
      ' is returned as the item interface.
      Dim o As IBusinessObject = MyBase.BaseCreateNew
      o.IsNewObjectFlag = True
      Return o

    End Function

    ''' <summary>
    ''' Remove the specified Web Customer Membership Info View from the list.
    ''' </summary>
    ''' <param name="Item">The Web Customer Membership Info View to remove.</param>
    Public Overloads Sub Remove(ByVal Item As IWebCustomerMembershipInfoView) Implements IWebCustomerMembershipInfoViewList.Remove

      ' Takes the typed item and hands it to the base Remove, so typed and untyped callers share
      ' one removal path.
      MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Represents the element at the specified index.
    ''' </summary>
    ''' <param name="nIndex">The index of the Web Customer Membership Info View to get.</param>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As IWebCustomerMembershipInfoView Implements IWebCustomerMembershipInfoViewList.Item
      Get

        ' Checks the index against the inner Items count, so an out-of-range index returns Nothing
        ' instead of throwing. With three items, index 3 or -1 gives Nothing, and callers must
        ' test for Nothing. Shadows hides the base indexer when the list is used through this
        ' type.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return MyBase.Item(nIndex)
        End If

        Return Nothing

      End Get
    End Property

    ''' <summary>
    ''' Add the specified Web Customer Membership Info View to the list.
    ''' </summary>
    ''' <param name="Item">The Web Customer Membership Info View to add.</param>
    Public Shadows Function Add(Item As IWebCustomerMembershipInfoView) As Integer Implements IWebCustomerMembershipInfoViewList.Add

      ' Reports the new item's position as the last index. With two items before the call, Count
      ' becomes 3 and 2 is returned.
      MyBase.Add(Item)
      Return Count - 1

    End Function

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Loads the view rows for one order line. Shadows hides the base Fill signature when the list
    ''' is used through this type, and Overridable lets a subclass replace the lookup.
    ''' </summary>
    Public Overridable Shadows Sub Fill(OrderNumber As String, OrderLineNumber As Decimal) Implements IWebCustomerMembershipInfoViewList.Fill

      ' Resetting first drops criteria from any earlier call, so repeated Fill calls on the same
      ' list do not add up their conditions.
      Filter.Reset()
      ' The filter names are property names, and they match the two key fields, OrderNumber
      ' (KeyPosition 1) and OrderLineNumber (KeyPosition 2), declared in InitializeSchema.
      Filter.Add("OrderNumber", OrderNumber)
      ' The filter takes a string, so the decimal line number is converted with CStr, which
      ' formats with the current culture. For example, 3D becomes "3".
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      ' Runs the base Fill with only the two criteria just added.
      MyBase.Fill()

    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds one schema that describes every column of the view in the order the properties are
    ''' added. It reads _ListInterface, so InitializeClass must already have run.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim mySchema As ISchema = New Schema

      ' The schema is keyed by the full name of the list interface, not by the table name.
      mySchema.Name = _ListInterface.FullName
      mySchema.ItemCaption = "Web Customer Membership Info View"
      mySchema.TableName = "WEB_CUS_MEMBERSHIP_INFO_VW"
      ' The source is marked as a view, not a table.
      mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      ' This variable is used twice, for MasterCustomerId and LabelName. A new instance is created
      ' before each With block, so the two schema entries are separate objects.
      Dim myPropertyInfo As StringValuePropertyInfo

      myPropertyInfo = New StringValuePropertyInfo
      With myPropertyInfo
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The maximum length comes from the runtime parameter CustomerIDLength instead of a
        ' constant, so it follows the application's configured customer ID length.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        ' The customer ID is set to upper case and left-padded with the character "0", with an
        ' empty padding prefix.
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      mySchema.Add(myPropertyInfo)

      Dim integerValuePropertyInfo As New IntegerValuePropertyInfo
      With integerValuePropertyInfo
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The sub customer ID is limited to the range -999 to 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      mySchema.Add(integerValuePropertyInfo)

      Dim organizationIdPropertyInfo As New StringValuePropertyInfo
      With organizationIdPropertyInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        ' Both organization fields allow at most 8 upper-case characters and, unlike the customer
        ' keys, are not marked required.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      mySchema.Add(organizationIdPropertyInfo)

      Dim organizationUnitIdPropertyInfo As New StringValuePropertyInfo
      With organizationUnitIdPropertyInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      mySchema.Add(organizationUnitIdPropertyInfo)

      myPropertyInfo = New StringValuePropertyInfo
      With myPropertyInfo
        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Label Name"
        .Description = "Label Name"
        .IsValueType = True
        .IsRequired = True
        ' LabelName, SearchName and FormattedAddress are all typed varchar with a limit of 8000
        ' characters, and only the first two are required.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"

      End With
      mySchema.Add(myPropertyInfo)

      Dim searchNamePropertyInfo As New StringValuePropertyInfo
      With searchNamePropertyInfo
        .Name = "SearchName"
        .ColumnName = "SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Search Name"
        .Description = "Search Name"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(searchNamePropertyInfo)

      Dim primaryPhonePropertyInfo As New StringValuePropertyInfo
      With primaryPhonePropertyInfo
        .Name = "PrimaryPhone"
        .ColumnName = "PRIMARY_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Phone"
        .Description = "Primary Phone"
        .IsValueType = True
        .MaxLength = 100
        ' Phone and fax have an empty validation expression, so only their 100-character limit is
        ' set for them.
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(primaryPhonePropertyInfo)

      Dim primaryFaxPropertyInfo As New StringValuePropertyInfo
      With primaryFaxPropertyInfo
        .Name = "PrimaryFax"
        .ColumnName = "PRIMARY_FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Fax"
        .Description = "Primary Fax"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(primaryFaxPropertyInfo)

      Dim primaryEmailAddressPropertyInfo As New StringValuePropertyInfo
      With primaryEmailAddressPropertyInfo
        .Name = "PrimaryEmailAddress"
        .ColumnName = "PRIMARY_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Email Address"
        .Description = "Primary Email Address"
        .IsValueType = True
        .MaxLength = 100
        ' The pattern needs at least one character, an "@", then word characters or hyphens, a
        ' dot, and more word characters. "a@b-c.org" matches but "a@b" does not. There is no end
        ' anchor, so text after the first domain part is still accepted.
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "EMAIL_ADDRESS"
      End With
      mySchema.Add(primaryEmailAddressPropertyInfo)

      Dim publishPrimaryEmailFlagPropertyInfo As New BooleanValuePropertyInfo
      With publishPrimaryEmailFlagPropertyInfo
        .Name = "PublishPrimaryEmailFlag"
        .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Publish Primary Email Flag"
        .Description = "Publish Primary Email Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(publishPrimaryEmailFlagPropertyInfo)

      Dim allowEmailFlagPropertyInfo As New BooleanValuePropertyInfo
      With allowEmailFlagPropertyInfo
        .Name = "AllowEmailFlag"
        .ColumnName = "ALLOW_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Email Flag"
        .Description = "Allow Email Flag"
        .IsValueType = True
        ' AllowEmailFlag defaults to True, while PublishPrimaryEmailFlag has no default value set.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(allowEmailFlagPropertyInfo)

      Dim companyNamePropertyInfo As New StringValuePropertyInfo
      With companyNamePropertyInfo
        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Company Name"
        .Description = "Company Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      mySchema.Add(companyNamePropertyInfo)

      Dim address1PropertyInfo As New StringValuePropertyInfo
      With address1PropertyInfo
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 1"
        .Description = "Address 1"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      mySchema.Add(address1PropertyInfo)

      Dim address2PropertyInfo As New StringValuePropertyInfo
      With address2PropertyInfo
        .Name = "Address2"
        .ColumnName = "ADDRESS_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 2"
        .Description = "Address 2"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      mySchema.Add(address2PropertyInfo)

      Dim address3PropertyInfo As New StringValuePropertyInfo
      With address3PropertyInfo
        .Name = "Address3"
        .ColumnName = "ADDRESS_3"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 3"
        .Description = "Address 3"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      mySchema.Add(address3PropertyInfo)

      Dim address4PropertyInfo As New StringValuePropertyInfo
      With address4PropertyInfo
        .Name = "Address4"
        .ColumnName = "ADDRESS_4"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 4"
        .Description = "Address 4"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      mySchema.Add(address4PropertyInfo)

      Dim cityPropertyInfo As New StringValuePropertyInfo
      With cityPropertyInfo
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "City"
        .Description = "City"
        .IsValueType = True
        .MaxLength = 40
        ' City and State are both set to proper case, limited to 40 characters, and share the
        ' ADDRESS_CITY type reference.
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      mySchema.Add(cityPropertyInfo)

      Dim statePropertyInfo As New StringValuePropertyInfo
      With statePropertyInfo
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "State"
        .Description = "State"
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      mySchema.Add(statePropertyInfo)

      Dim postalCodePropertyInfo As New StringValuePropertyInfo
      With postalCodePropertyInfo
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Postal Code"
        .Description = "Postal Code"
        .IsValueType = True
        ' The postal code is a free string of up to 15 characters, with no capitalization or
        ' validation rule set.
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "POSTAL_CODE"
      End With
      mySchema.Add(postalCodePropertyInfo)

      Dim formattedAddressPropertyInfo As New StringValuePropertyInfo
      With formattedAddressPropertyInfo
        .Name = "FormattedAddress"
        .ColumnName = "FORMATTED_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Formatted Address"
        .Description = "Formatted Address"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(formattedAddressPropertyInfo)

      Dim orderDatePropertyInfo As New DateValuePropertyInfo
      With orderDatePropertyInfo
        .Name = "OrderDate"
        .ColumnName = "ORDER_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Date"
        .Description = "Order Date"
        .IsValueType = True
        ' OrderDate is the only required date. The initial, cycle and grace dates below are
        ' optional.
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(orderDatePropertyInfo)

      Dim orderNumberPropertyInfo As New StringValuePropertyInfo
      With orderNumberPropertyInfo
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Number"
        .Description = "Order Number"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 makes the order number the first part of the row key, which is the same
        ' field Fill filters on first.
        .KeyPosition = 1
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        ' The order number is left-padded with "0", with the padding prefix set to "1" and a
        ' maximum of 10 characters.
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      mySchema.Add(orderNumberPropertyInfo)

      Dim orderLineNumberPropertyInfo As New DecimalValuePropertyInfo
      With orderLineNumberPropertyInfo
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Line Number"
        .Description = "Order Line Number"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 2 makes the order line number the second part of the key. It is stored as a
        ' decimal limited to -999 to 999.
        .KeyPosition = 2
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      mySchema.Add(orderLineNumberPropertyInfo)

      Dim InitialBeginDatePropertyInfo As New DateValuePropertyInfo
      With InitialBeginDatePropertyInfo
        .Name = "InitialBeginDate"
        .ColumnName = "INITIAL_BEGIN_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Initial Begin Date"
        .Description = "Initial Begin Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(InitialBeginDatePropertyInfo)

      Dim CycleBeginDatePropertyInfo As New DateValuePropertyInfo
      With CycleBeginDatePropertyInfo
        .Name = "CycleBeginDate"
        .ColumnName = "CYCLE_BEGIN_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Cycle Begin Date"
        .Description = "Cycle Begin Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(CycleBeginDatePropertyInfo)

      Dim CycleEndDatePropertyInfo As New DateValuePropertyInfo
      With CycleEndDatePropertyInfo
        .Name = "CycleEndDate"
        .ColumnName = "CYCLE_END_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Cycle End Date"
        .Description = "Cycle End Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(CycleEndDatePropertyInfo)

      Dim GraceDatePropertyInfo As New DateValuePropertyInfo
      With GraceDatePropertyInfo
        .Name = "GraceDate"
        .ColumnName = "GRACE_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Grace Date"
        .Description = "Grace Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(GraceDatePropertyInfo)

      Dim shortNamePropertyInfo As New StringValuePropertyInfo
      With shortNamePropertyInfo
        .Name = "ShortName"
        .ColumnName = "SHORT_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Short Name"
        .Description = "Short Name"
        .IsValueType = True
        ' ShortName is required and limited to 50 characters.
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      mySchema.Add(shortNamePropertyInfo)

      Dim productIdPropertyInfo As New LongValuePropertyInfo
      With productIdPropertyInfo
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product Id"
        .Description = "Product Id"
        .IsValueType = True
        .IsRequired = True
        ' The range of plus or minus 999,999,999,999 needs twelve digits, which exceeds the
        ' Integer range, so this property is declared Long.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      mySchema.Add(productIdPropertyInfo)

      Dim Level1PropertyInfo As New StringValuePropertyInfo
      With Level1PropertyInfo
        .Name = "Level1"
        .ColumnName = "LEVEL1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Level1"
        .Description = "Level1"
        .IsValueType = True
        ' Level1 is optional and limited to 12 characters, with the MBR_LEVEL type reference.
        .MaxLength = 12
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MBR_LEVEL"
      End With
      mySchema.Add(Level1PropertyInfo)

      ' This is a code-table property, so its type is AppCode instead of a plain string. The Type
      ' parameter FULFILL_STATUS selects which code list applies, and the field is required.
      Dim fulfillStatusCodePropertyInfo As New CodePropertyInfo
      With fulfillStatusCodePropertyInfo
        .Name = "FulfillStatusCode"
        .ColumnName = "FULFILL_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeTableProperty
        .Type = GetType(AppCode)
        .Caption = "Fulfill Status Code"
        .Description = "Fulfill Status Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
      End With
      mySchema.Add(fulfillStatusCodePropertyInfo)

      ' The country uses the dedicated CountryCode type with no code parameters and is not
      ' required.
      Dim countryCodePropertyInfo As New CodePropertyInfo
      With countryCodePropertyInfo
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeTableProperty
        .Type = GetType(CountryCode)
        .Caption = "Country"
        .Description = "Country"
        .AccessModifier = AccessModifiers.Public
      End With
      mySchema.Add(countryCodePropertyInfo)

      ' The schema is registered only after all of its properties have been added.
      Schemas.Add(mySchema)

    End Sub

#End Region

#Region "Static Methods"

    ''' <summary>
    ''' Lets binding code get item property descriptors without an item or list instance. Shared
    ''' Shadows hides any shared member of the same name on the base class.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

      ' The item type is resolved through App, as in InitializeClass, so the descriptors follow
      ' the registered implementation.
      Dim myType As Type = App.GetAPITypeForInterface(GetType(IWebCustomerMembershipInfoView))
      ' Looks for a public static PropertyDescriptors method on the item type. FlattenHierarchy
      ' also finds one declared on a base class of that type.
      Dim methodInfo As Reflection.MethodInfo = myType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      If methodInfo Is Nothing Then
        ' If the item type has no such method, the descriptors come from the standard
        ' TypeDescriptor view of its properties.
        Return ComponentModel.TypeDescriptor.GetProperties(myType)
      Else
        ' The static method is called with no instance and no arguments, and its result is
        ' returned as a PropertyDescriptorCollection.
        Return methodInfo.Invoke(Nothing, Nothing)
      End If

    End Function

#End Region

  End Class

End Namespace
