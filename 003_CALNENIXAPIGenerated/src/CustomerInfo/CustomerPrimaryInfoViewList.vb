' Holds a typed, bindable list of customer primary info view records and describes how each record
' maps to the CUS_PRIMARY_INFO_VW database view. InitializeClass ties the list to
' ICustomerPrimaryInfoViewList and ICustomerPrimaryInfoView and gets the concrete types from
' App.GetAPITypeForInterface. InitializeSchema reads _ListInterface, set there, to name one Schema
' whose entries map item properties to view columns; MasterCustomerId, SubCustomerId and
' CustomerAddressId hold key positions 1 to 3. The keyed Fill overload puts those same three
' values into Filter and then runs the parameterless Fill. The item, add and remove members cast
' base results to ICustomerPrimaryInfoView.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.API.CustomerInfo
Imports System.Reflection
Imports CALNENIX.Enumerations

Namespace CustomerInfo

  ''' <summary>
  ''' A collection of Customer Primary Info View objects
  ''' </summary>
  <Serializable(), _
     ListBindable(True), _
     Bindable(True), _
     Description("A collection of Customer Primary Info View objects")> _
  Public Class CustomerPrimaryInfoViewList
    Inherits BusinessObjectCollection
    Implements ICustomerPrimaryInfoViewList



#Region " Constructors "
    ''' <summary>
    ''' Initializes a new empty instance of this class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of this class with the specified 
    ''' organization Id and organization unit Id
    ''' </summary>
    ''' <param name="OrgId">Organization Id</param>
    ''' <param name="OrgUnitId">Organization Unit Id</param>
    Public Sub New(ByVal OrgId As String, _
                   ByVal OrgUnitId As String)

      ' Both organization values go straight to the base constructor; nothing in this class reads
      ' OrgId or OrgUnitId again, so any scoping by organization is handled outside this file.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Initializes a new instance of this class with a given name and parent object.
    ''' </summary>
    ''' <param name="Name">Collection name</param>
    ''' <param name="ParentObject">Parent object</param>
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As IBusinessObject)

      ' A non-empty Name passed here is kept if InitializeClass later sees it, because
      ' InitializeClass only replaces an empty name with the class name.
      MyBase.New(Name, ParentObject)
    End Sub
    '' Deserialization constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
      ' With the Serializable attribute, a formatter rebuilds a type whose base implements
      ' ISerializable by calling a constructor of exactly this signature through reflection, so
      ' removing or changing it would break deserialization of the list.
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Override this method to initialize additional class level information
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Name.Length is read without a Nothing check, so Name must already be a string when this
      ' runs; Nothing would raise NullReferenceException, while an empty string is replaced by the
      ' class name.
      If Name.Length = 0 Then Name = "CustomerPrimaryInfoViewList"

      ' Places the list in the CustomerInfo group of NamespaceEnum, matching the CustomerInfo
      ' namespace the class is declared in.
      CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
      ' The list interface is stored before the lookup on the next line, which resolves through
      ' it, and InitializeSchema later uses its FullName as the schema name.
      _ListInterface = GetType(ICustomerPrimaryInfoViewList)
      ' The concrete list type comes from App's interface-to-type mapping rather than being fixed
      ' to this class, so a different registered implementation of ICustomerPrimaryInfoViewList is
      ' what gets recorded here.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ICustomerPrimaryInfoView)
      ' The item type is resolved the same way, which is why AddNew, CreateNew and the indexer
      ' cast to the interface instead of to a concrete class.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region " Overridden Properties "

    ''' <summary>
    ''' Typed item property for this list
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerPrimaryInfoView
      Get
        ' With Items.Count at 3, indexes 0, 1 and 2 return an item, while -1 or 3 fall to the Else
        ' branch and give Nothing instead of raising an out-of-range exception; VB's And evaluates
        ' both sides here, which is harmless because both are plain comparisons.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' The CType raises InvalidCastException if the base collection ever holds an object that
          ' does not implement ICustomerPrimaryInfoView.
          Return CType(MyBase.Item(nIndex), ICustomerPrimaryInfoView)
        Else
          ' Callers must check for Nothing, since an invalid index is reported this way rather
          ' than by an exception.
          Return Nothing
        End If
      End Get
    End Property
#End Region

#Region " Overridden Methods "

    ''' <summary>
    ''' Fills the collection by calling the stored procedure with the specified
    ''' parameter values passed in to filter the list
    ''' </summary>
    ''' <param name="MasterCustomerId">Master Customer Id</param>
    ''' <param name="SubCustomerId">Sub Customer Id</param>
    ''' <param name="CustomerAddressId">Customer Address Id</param>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, _
                                          ByVal SubCustomerId As Integer, _
                                          ByVal CustomerAddressId As Long)
      ' Clearing the filter first keeps values from an earlier Fill call out of this query;
      ' without it, the three Add calls below would stack onto any leftover conditions.
      Filter.Reset()
      ' The filter names are the schema property names set in InitializeSchema for key positions
      ' 1, 2 and 3, so renaming one of those properties means changing the matching string here
      ' too.
      Filter.Add("MasterCustomerId", MasterCustomerId)
      ' SubCustomerId is an Integer here, matching the Int32 type of its schema entry, which
      ' allows the range -999 to 999.
      Filter.Add("SubCustomerId", SubCustomerId)
      ' CustomerAddressId is a Long, matching the Int64 schema entry with its twelve-digit range
      ' on either side of zero.
      Filter.Add("CustomerAddressId", CustomerAddressId)
      ' The parameterless Fill is called only after all three filter values are in place, so the
      ' load sees the complete key filter.
      Fill()
    End Sub

    ''' <summary>
    ''' Adds a item to the list
    ''' </summary>
    ''' <param name="Item">An instance of a Customer Primary Info View</param>
    Public Function Add(ByVal Item As ICustomerPrimaryInfoView) As Integer Implements ICustomerPrimaryInfoViewList.Add
      ' The item is passed to the base Add unchanged; the interface parameter means only
      ' ICustomerPrimaryInfoView instances reach it through this method.
      MyBase.Add(Item)
      ' Count - 1 is the index of the last position, which is the new item's index when the base
      ' Add appends: with 4 items before the call, Count becomes 5 and 4 is returned.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Creates a new Customer Primary Info View item and adds the item to the list.
    ''' </summary>
    Public Overloads Function AddNew() As ICustomerPrimaryInfoView Implements ICustomerPrimaryInfoViewList.AddNew
      ' AddNew creates and inserts through the base collection; the cast only narrows the result
      ' to the item interface for typed callers.
      Return CType(MyBase.AddNew(), ICustomerPrimaryInfoView)
    End Function

    ''' <summary>
    ''' Returns a new Customer Primary Info View item that's initialized to the default value.
    ''' </summary>
    Public Function CreateNew() As ICustomerPrimaryInfoView Implements ICustomerPrimaryInfoViewList.CreateNew
      ' BaseCreateNew builds the item, but unlike AddNew this method never adds it to the list; a
      ' caller who wants it kept must pass it to Add.
      Dim item As IBusinessObject = BaseCreateNew()
      ' The item is marked new before it is returned, so code that checks IsNewObjectFlag treats
      ' it as a record not yet in the view.
      item.IsNewObjectFlag = True
      Return CType(item, ICustomerPrimaryInfoView)
    End Function

    ''' <summary>
    ''' Removes the specified instance from this collection
    ''' </summary>
    ''' <param name="Item">An instance of a Customer Primary Info View</param>
    Public Shadows Sub Remove(ByVal Item As ICustomerPrimaryInfoView)
      ' Because this member Shadows the base Remove, it is used only when the list is referenced
      ' through this class; a call made through a base-class reference goes to the base Remove
      ' directly.
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Initializes the database schema collection.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      '' Normally generated code. DO NOT MODIFY
      '' Directly - MODIFICATIONS WILL BE LOST
      '' AT NEXT GENERATION
      Dim tmpSchema As ISchema = New Schema()
      ' The schema is named after the list interface's full name, so it reads _ListInterface,
      ' which InitializeClass assigns; if that field were still Nothing, FullName would throw.
      tmpSchema.Name = _ListInterface.FullName
      tmpSchema.ItemCaption = "Customer Primary Info View"

      ' Every ColumnName set below must name a column of CUS_PRIMARY_INFO_VW, since each property
      ' entry maps one item property to one column of that view.
      tmpSchema.TableName = "CUS_PRIMARY_INFO_VW"
      ' The object is marked as a view rather than a table, which tells schema consumers the
      ' source is a database view.
      tmpSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
      ''''''''''''''''''''''''''''''''''''
      ' Properties
      ''''''''''''''''''''''''''''''''''''

      ' Master Customer Id
      Dim MasterCustomerIdPropInfo As New StringValuePropertyInfo()
      With MasterCustomerIdPropInfo
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "This value property displays the master customer ID."
        .IsValueType = True
        .IsRequired = True
        ' Key positions 1, 2 and 3 on MasterCustomerId, SubCustomerId and CustomerAddressId form
        ' the composite key, the same three values the keyed Fill overload puts in the filter.
        .KeyPosition = 1
        ' The maximum length is not a fixed number but is read from
        ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built, and CInt
        ' converts it to Integer.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        ' Upper-case capitalization, left padding with the character '0' and the empty prefix
        ' together describe how master customer IDs are normalized up to the length set on the
        ' line above.
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.PadLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        ' CUSTOMER_ID is the shared type reference for this column; the other entries likewise
        ' name a type reference such as varchar, YES_NO or ADDRESS_LINE.
        .TypeRef = "CUSTOMER_ID"
      End With
      tmpSchema.Add(MasterCustomerIdPropInfo)

      ' Sub Customer Id
      Dim SubCustomerIdPropInfo As New IntegerValuePropertyInfo()
      With SubCustomerIdPropInfo
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        ' SubCustomerId is the second key part and, like MasterCustomerId, is marked required.
        .KeyPosition = 2
        ' The allowed range is -999 to 999 inclusive, so a value of 999 fits while 1000 lies
        ' outside the declared range.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      tmpSchema.Add(SubCustomerIdPropInfo)

      ' Cusmastsubid
      Dim CusmastsubidPropInfo As New StringValuePropertyInfo()
      With CusmastsubidPropInfo
        ' The property name Cusmastsubid is kept as written, and its column name CusMastSubID
        ' differs only in letter case.
        .Name = "Cusmastsubid"
        .ColumnName = "CusMastSubID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Cusmastsubid"
        .Description = "This value property displays the Cusmastsubid."
        .IsValueType = True
        ' A MaxLength of 8000 goes with the plain varchar and char type references throughout this
        ' schema, while domain types such as FULL_NAME or ADDRESS_LINE carry smaller limits such
        ' as 80.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(CusmastsubidPropInfo)

      ' RecordType
      Dim RecordTypePropInfo As New StringValuePropertyInfo()
      With RecordTypePropInfo
        .Name = "RecordType"
        .ColumnName = "RECORD_TYPE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Record Type"
        .Description = "This value property displays the record type."
        .IsValueType = True
        ' RecordType is required, unlike most name fields, and is the only entry here whose type
        ' reference is char.
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "char"
      End With
      tmpSchema.Add(RecordTypePropInfo)

      ' CustomerLabelName
      Dim CustomerLabelNamePropInfo As New StringValuePropertyInfo()
      With CustomerLabelNamePropInfo
        .Name = "CustomerLabelName"
        .ColumnName = "CUSTOMER_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Customer Label Name"
        .Description = "This value property displays the customer label name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(CustomerLabelNamePropInfo)

      ' SearchName
      Dim SearchNamePropInfo As New StringValuePropertyInfo()
      With SearchNamePropInfo
        .Name = "SearchName"
        .ColumnName = "SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Search Name"
        .Description = "This value property displays the search name."
        .IsValueType = True
        ' SearchName is required even though the other varchar name parts around it, such as
        ' NamePrefix and FirstName, are optional.
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(SearchNamePropInfo)

      ' NamePrefix
      Dim NamePrefixPropInfo As New StringValuePropertyInfo()
      With NamePrefixPropInfo
        .Name = "NamePrefix"
        .ColumnName = "NAME_PREFIX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Name Prefix"
        .Description = "This value property displays the name prefix."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(NamePrefixPropInfo)

      ' FirstName
      Dim FirstNamePropInfo As New StringValuePropertyInfo()
      With FirstNamePropInfo
        .Name = "FirstName"
        .ColumnName = "FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "First Name"
        .Description = "This value property displays the customer's first name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(FirstNamePropInfo)

      ' MiddleName
      Dim MiddleNamePropInfo As New StringValuePropertyInfo()
      With MiddleNamePropInfo
        .Name = "MiddleName"
        .ColumnName = "MIDDLE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Middle Name"
        .Description = "This value property displays the middle name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(MiddleNamePropInfo)

      ' LastName
      Dim LastNamePropInfo As New StringValuePropertyInfo()
      With LastNamePropInfo
        .Name = "LastName"
        .ColumnName = "LAST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Last Name"
        .Description = "This value property displays the last name."
        .IsValueType = True
        ' LastName has its own LAST_NAME type with a 60 character limit and mixed-case
        ' capitalization, while FirstName and MiddleName use plain varchar at 8000 with no
        ' capitalization rule.
        .MaxLength = 60
        .Capitalization = CapitalizationRuleEnum.MixedCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "LAST_NAME"
      End With
      tmpSchema.Add(LastNamePropInfo)

      ' NameSuffix
      Dim NameSuffixPropInfo As New StringValuePropertyInfo()
      With NameSuffixPropInfo
        .Name = "NameSuffix"
        .ColumnName = "NAME_SUFFIX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Name Suffix"
        .Description = "This value property displays the name suffix."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(NameSuffixPropInfo)

      ' NameCredentials
      Dim NameCredentialsPropInfo As New StringValuePropertyInfo()
      With NameCredentialsPropInfo
        .Name = "NameCredentials"
        .ColumnName = "NAME_CREDENTIALS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Name Credentials"
        .Description = "This value property displays the name credentials."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(NameCredentialsPropInfo)

      ' Nickname
      Dim NicknamePropInfo As New StringValuePropertyInfo()
      With NicknamePropInfo
        .Name = "Nickname"
        .ColumnName = "NICKNAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Nickname"
        .Description = "This value property displays the customer's nickname."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(NicknamePropInfo)

      ' FormalSalutation
      Dim FormalSalutationPropInfo As New StringValuePropertyInfo()
      With FormalSalutationPropInfo
        .Name = "FormalSalutation"
        .ColumnName = "FORMAL_SALUTATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Formal Salutation"
        .Description = "This value property displays the customer's formal salutation."
        .IsValueType = True
        ' FormalSalutation uses the FULL_NAME type with an 80 character limit, the same as
        ' LastFirstName and CompanyName, while InformalSalutation below stays plain varchar at
        ' 8000.
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      tmpSchema.Add(FormalSalutationPropInfo)

      ' InformalSalutation
      Dim InformalSalutationPropInfo As New StringValuePropertyInfo()
      With InformalSalutationPropInfo
        .Name = "InformalSalutation"
        .ColumnName = "INFORMAL_SALUTATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Informal Salutation"
        .Description = "This value property displays the information salutation."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(InformalSalutationPropInfo)

      ' AllowFaxFlag
      Dim AllowFaxFlagPropInfo As New BooleanValuePropertyInfo()
      With AllowFaxFlagPropInfo
        .Name = "AllowFaxFlag"
        .ColumnName = "ALLOW_FAX_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Fax Flag"
        .Description = "This value property allows setting the Allow Fax Flag."
        .IsValueType = True
        ' AllowFaxFlag defaults to True, as do AllowEmailFlag, AllowPhoneFlag,
        ' AllowLabelSalesFlag, AllowSolicitationFlag, AllowInternalMailFlag, TaxableFlag,
        ' CanPlaceOrderFlag, ShipToFlag and BillToFlag; every flag in this schema is a Boolean
        ' with the YES_NO type reference.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(AllowFaxFlagPropInfo)

      ' AllowEmailFlag
      Dim AllowEmailFlagPropInfo As New BooleanValuePropertyInfo()
      With AllowEmailFlagPropInfo
        .Name = "AllowEmailFlag"
        .ColumnName = "ALLOW_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Email Flag"
        .Description = "This value property allows setting the Allow Email Flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(AllowEmailFlagPropInfo)

      ' AllowPhoneFlag
      Dim AllowPhoneFlagPropInfo As New BooleanValuePropertyInfo()
      With AllowPhoneFlagPropInfo
        .Name = "AllowPhoneFlag"
        .ColumnName = "ALLOW_PHONE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Phone Flag"
        .Description = "This value property allows setting the Allow Phone Flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(AllowPhoneFlagPropInfo)

      ' AllowLabelSalesFlag
      Dim AllowLabelSalesFlagPropInfo As New BooleanValuePropertyInfo()
      With AllowLabelSalesFlagPropInfo
        .Name = "AllowLabelSalesFlag"
        .ColumnName = "ALLOW_LABEL_SALES_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Label Sales Flag"
        .Description = "This value property allows setting the Allow Label Sales Flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(AllowLabelSalesFlagPropInfo)

      ' AllowSolicitationFlag
      Dim AllowSolicitationFlagPropInfo As New BooleanValuePropertyInfo()
      With AllowSolicitationFlagPropInfo
        .Name = "AllowSolicitationFlag"
        .ColumnName = "ALLOW_SOLICITATION_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Solicitation Flag"
        .Description = "This value property allows setting the Allow Solicitation Flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(AllowSolicitationFlagPropInfo)

      ' AllowInternalMailFlag
      Dim AllowInternalMailFlagPropInfo As New BooleanValuePropertyInfo()
      With AllowInternalMailFlagPropInfo
        .Name = "AllowInternalMailFlag"
        .ColumnName = "ALLOW_INTERNAL_MAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Internal Mail Flag"
        .Description = "This value property allows setting the Allow Internal Mail Flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(AllowInternalMailFlagPropInfo)

      ' TaxableFlag
      Dim TaxableFlagPropInfo As New BooleanValuePropertyInfo()
      With TaxableFlagPropInfo
        .Name = "TaxableFlag"
        .ColumnName = "TAXABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Taxable Flag"
        .Description = "This value property allows setting the Taxable Flag."
        .IsValueType = True
        ' TaxableFlag defaults to True like the contact permission flags above it.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(TaxableFlagPropInfo)

      ' FederalTaxId
      Dim FederalTaxIdPropInfo As New StringValuePropertyInfo()
      With FederalTaxIdPropInfo
        .Name = "FederalTaxId"
        .ColumnName = "FEDERAL_TAX_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Federal Tax Id"
        .Description = "This value property displays the federal tax ID."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(FederalTaxIdPropInfo)

      ' VATId
      Dim VATIdPropInfo As New StringValuePropertyInfo()
      With VATIdPropInfo
        .Name = "VATId"
        .ColumnName = "VAT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "VAT Id"
        .Description = "This value property displays the VAT ID."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(VATIdPropInfo)

      ' TaxExemptId
      Dim TaxExemptIdPropInfo As New StringValuePropertyInfo()
      With TaxExemptIdPropInfo
        .Name = "TaxExemptId"
        .ColumnName = "TAX_EXEMPT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Tax Exempt Id"
        .Description = "This value property displays the tax exempt ID."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(TaxExemptIdPropInfo)

      ' SSN
      Dim SSNPropInfo As New StringValuePropertyInfo()
      With SSNPropInfo
        .Name = "SSN"
        .ColumnName = "SSN"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "SSN"
        .Description = "This value property displays the SSN."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(SSNPropInfo)

      ' BirthDate
      Dim BirthDatePropInfo As New DateValuePropertyInfo()
      With BirthDatePropInfo
        .Name = "BirthDate"
        .ColumnName = "BIRTH_DATE"
        ' BirthDate is a Date with a datetime type reference and sets no default, range or length.
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Birth Date"
        .Description = "This value property displays the birthdate."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      tmpSchema.Add(BirthDatePropInfo)

      ' FoundationFlag
      Dim FoundationFlagPropInfo As New BooleanValuePropertyInfo()
      With FoundationFlagPropInfo
        .Name = "FoundationFlag"
        .ColumnName = "FOUNDATION_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Foundation Flag"
        .Description = "This value property allows setting the Foundation Flag."
        .IsValueType = True
        ' FoundationFlag defaults to False, as do FundRaisingMatchingFlag,
        ' BillPrimaryEmployerFlag, ConfidentialFlag, OneTimeUseFlag and
        ' DisplayAddressDetailFirstFlag.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(FoundationFlagPropInfo)

      ' FundRaisingMatchingFlag
      Dim FundRaisingMatchingFlagPropInfo As New BooleanValuePropertyInfo()
      With FundRaisingMatchingFlagPropInfo
        .Name = "FundRaisingMatchingFlag"
        ' The column is named FND_MATCHING_FLAG while the property is FundRaisingMatchingFlag; the
        ' mapping goes only through ColumnName, so a property rename leaves the column binding
        ' intact.
        .ColumnName = "FND_MATCHING_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fundraising Matching Flag"
        .Description = "This value property allows setting Fundraising Matching Flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(FundRaisingMatchingFlagPropInfo)

      ' FundRaisingMatchingPercent
      Dim FundRaisingMatchingPercentPropInfo As New DecimalValuePropertyInfo()
      With FundRaisingMatchingPercentPropInfo
        .Name = "FundRaisingMatchingPercent"
        .ColumnName = "FND_MATCHING_PERCENT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fundraising Matching Percent"
        .Description = "This value property displays the fundraising matching percent."
        .IsValueType = True
        ' The percent is allowed from -999.999 to 999.999 with three decimal places, so 12.5 is in
        ' range while 1000 is not; the D suffix makes both bounds Decimal to match the property
        ' type.
        .MinValue = -999.999D
        .MaxValue = 999.999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PERCENTAGE"
      End With
      tmpSchema.Add(FundRaisingMatchingPercentPropInfo)

      ' FundRaisingMatchingLimit
      Dim FundRaisingMatchingLimitPropInfo As New DecimalValuePropertyInfo()
      With FundRaisingMatchingLimitPropInfo
        .Name = "FundRaisingMatchingLimit"
        .ColumnName = "FND_MATCHING_LIMIT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fundraising Matching Limit"
        .Description = "This value property displays the fundraising matching limit."
        .IsValueType = True
        ' The matching limit runs from minus to plus twelve nines, written as Decimal literals so
        ' no conversion from Double takes place.
        .MinValue = -999999999999D
        .MaxValue = 999999999999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      tmpSchema.Add(FundRaisingMatchingLimitPropInfo)

      ' CanPlaceOrderFlag
      Dim CanPlaceOrderFlagPropInfo As New BooleanValuePropertyInfo()
      With CanPlaceOrderFlagPropInfo
        .Name = "CanPlaceOrderFlag"
        .ColumnName = "CAN_PLACE_ORDER_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Can Place Order Flag"
        .Description = "This value property allows setting the Can Place Order Flag."
        .IsValueType = True
        ' CanPlaceOrderFlag defaults to True.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(CanPlaceOrderFlagPropInfo)

      ' HomePhone
      Dim HomePhonePropInfo As New StringValuePropertyInfo()
      With HomePhonePropInfo
        .Name = "HomePhone"
        .ColumnName = "HOME_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Home Phone"
        .Description = "This value property displays the home phone number."
        .IsValueType = True
        ' HomePhone, WorkPhone, PrimaryPhone, PrimaryFax and PrimaryUrl share a 100 character
        ' limit and an empty validation expression.
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(HomePhonePropInfo)

      ' WorkPhone
      Dim WorkPhonePropInfo As New StringValuePropertyInfo()
      With WorkPhonePropInfo
        .Name = "WorkPhone"
        .ColumnName = "WORK_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Work Phone"
        .Description = "This value property displays the work phone number."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(WorkPhonePropInfo)

      ' PrimaryPhone
      Dim PrimaryPhonePropInfo As New StringValuePropertyInfo()
      With PrimaryPhonePropInfo
        .Name = "PrimaryPhone"
        .ColumnName = "PRIMARY_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Phone"
        .Description = "This value property displays the primary phone number."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(PrimaryPhonePropInfo)

      ' PrimaryFax
      Dim PrimaryFaxPropInfo As New StringValuePropertyInfo()
      With PrimaryFaxPropInfo
        .Name = "PrimaryFax"
        .ColumnName = "PRIMARY_FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Fax"
        .Description = "This value property displays the primary fax number."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(PrimaryFaxPropInfo)

      ' PrimaryEmailAddress
      Dim PrimaryEmailAddressPropInfo As New StringValuePropertyInfo()
      With PrimaryEmailAddressPropInfo
        .Name = "PrimaryEmailAddress"
        .ColumnName = "PRIMARY_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Email Address"
        .Description = "This value property displays the primary e-mail address."
        .IsValueType = True
        .MaxLength = 100
        ' The pattern asks for at least one character, an @ sign, a run of word characters or
        ' hyphens, a dot, then word characters; with no closing $ anchor only that prefix must
        ' match, so text after it is allowed, while a value with no dot after the @ part fails.
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.Public
        ' PrimaryEmailAddress is the only entry with the EMAIL_ADDRESS type reference and the only
        ' one with a non-empty validation expression.
        .TypeRef = "EMAIL_ADDRESS"
      End With
      tmpSchema.Add(PrimaryEmailAddressPropInfo)

      ' PrimaryUrl
      Dim PrimaryUrlPropInfo As New StringValuePropertyInfo()
      With PrimaryUrlPropInfo
        .Name = "PrimaryUrl"
        .ColumnName = "PRIMARY_URL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Primary Url"
        .Description = "This value property displays the primary URL."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(PrimaryUrlPropInfo)

      ' BillPrimaryEmployerFlag
      Dim BillPrimaryEmployerFlagPropInfo As New BooleanValuePropertyInfo()
      With BillPrimaryEmployerFlagPropInfo
        .Name = "BillPrimaryEmployerFlag"
        .ColumnName = "BILL_PRIMARY_EMPLOYER_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Bill Primary Employer Flag"
        .Description = "This value property allows setting the Bill Primary Employer Flag."
        .IsValueType = True
        ' BillPrimaryEmployerFlag defaults to False.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(BillPrimaryEmployerFlagPropInfo)

      ' LastFirstName
      Dim LastFirstNamePropInfo As New StringValuePropertyInfo()
      With LastFirstNamePropInfo
        .Name = "LastFirstName"
        .ColumnName = "LAST_FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Last First Name"
        .Description = "This value property displays the last first name."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      tmpSchema.Add(LastFirstNamePropInfo)

      ' LabelName
      Dim LabelNamePropInfo As New StringValuePropertyInfo()
      With LabelNamePropInfo
        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Label Name"
        .Description = "This value property displays the label name."
        .IsValueType = True
        ' LabelName is required, unlike CustomerLabelName above, which uses the same varchar type
        ' and length.
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(LabelNamePropInfo)

      ' CustomerAddressId
      Dim CustomerAddressIdPropInfo As New LongValuePropertyInfo()
      With CustomerAddressIdPropInfo
        .Name = "CustomerAddressId"
        .ColumnName = "CUS_ADDRESS_ID"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Customer Address Id"
        .Description = "This value property displays the customer address ID."
        .IsValueType = True
        .IsRequired = True
        ' CustomerAddressId is the third and last key part and is also required.
        .KeyPosition = 3
        ' These bounds have no type suffix, and since they exceed the Integer range VB types them
        ' as Long, which matches the Int64 property.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      tmpSchema.Add(CustomerAddressIdPropInfo)

      ' FormattedDetail
      Dim FormattedDetailPropInfo As New StringValuePropertyInfo()
      With FormattedDetailPropInfo
        .Name = "FormattedDetail"
        .ColumnName = "FORMATTED_DETAIL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Formatted Detail"
        .Description = "This value property displays the formatted detail."
        .IsValueType = True
        ' FormattedDetail is required, whereas FormattedAddress and the address label fields below
        ' are optional.
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(FormattedDetailPropInfo)

      ' CompanyName
      Dim CompanyNamePropInfo As New StringValuePropertyInfo()
      With CompanyNamePropInfo
        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Company Name"
        .Description = "This value property displays the company name."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      tmpSchema.Add(CompanyNamePropInfo)

      ' JobTitle
      Dim JobTitlePropInfo As New StringValuePropertyInfo()
      With JobTitlePropInfo
        .Name = "JobTitle"
        .ColumnName = "JOB_TITLE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Job Title"
        .Description = "This value property displays the job title."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        ' JobTitle, MailStop, AttentionLine, PersonalLine and the four address lines all use the
        ' ADDRESS_LINE type with an 80 character limit.
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(JobTitlePropInfo)

      ' MailStop
      Dim MailStopPropInfo As New StringValuePropertyInfo()
      With MailStopPropInfo
        .Name = "MailStop"
        .ColumnName = "MAIL_STOP"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Mail Stop"
        .Description = "This value property displays the mail stop."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(MailStopPropInfo)

      ' AttentionLine
      Dim AttentionLinePropInfo As New StringValuePropertyInfo()
      With AttentionLinePropInfo
        .Name = "AttentionLine"
        .ColumnName = "ATTENTION_LINE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Attention Line"
        .Description = "This value property displays the attention line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(AttentionLinePropInfo)

      ' PersonalLine
      Dim PersonalLinePropInfo As New StringValuePropertyInfo()
      With PersonalLinePropInfo
        .Name = "PersonalLine"
        .ColumnName = "PERSONAL_LINE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Personal Line"
        .Description = "This value property displays the personal line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(PersonalLinePropInfo)

      ' ShipToFlag
      Dim ShipToFlagPropInfo As New BooleanValuePropertyInfo()
      With ShipToFlagPropInfo
        .Name = "ShipToFlag"
        .ColumnName = "SHIP_TO_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Ship To Flag"
        .Description = "This value property allows setting the Ship To Flag."
        .IsValueType = True
        ' ShipToFlag and BillToFlag both default to True.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(ShipToFlagPropInfo)

      ' BillToFlag
      Dim BillToFlagPropInfo As New BooleanValuePropertyInfo()
      With BillToFlagPropInfo
        .Name = "BillToFlag"
        .ColumnName = "BILL_TO_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Bill To Flag"
        .Description = "This value property allows setting the Bill To Flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(BillToFlagPropInfo)

      ' ConfidentialFlag
      Dim ConfidentialFlagPropInfo As New BooleanValuePropertyInfo()
      With ConfidentialFlagPropInfo
        .Name = "ConfidentialFlag"
        .ColumnName = "CONFIDENTIAL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Confidential Flag"
        .Description = "This value property allows setting the Confidential Flag."
        .IsValueType = True
        ' ConfidentialFlag and OneTimeUseFlag both default to False.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(ConfidentialFlagPropInfo)

      ' OneTimeUseFlag
      Dim OneTimeUseFlagPropInfo As New BooleanValuePropertyInfo()
      With OneTimeUseFlagPropInfo
        .Name = "OneTimeUseFlag"
        .ColumnName = "ONE_TIME_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "One Time Use Flag"
        .Description = "This value property allows setting the One Time Use Flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(OneTimeUseFlagPropInfo)

      ' Address1
      Dim Address1PropInfo As New StringValuePropertyInfo()
      With Address1PropInfo
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 1"
        .Description = "This value property displays the first line of the address."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(Address1PropInfo)

      ' Address2
      Dim Address2PropInfo As New StringValuePropertyInfo()
      With Address2PropInfo
        .Name = "Address2"
        .ColumnName = "ADDRESS_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 2"
        .Description = "This value property displays the second line of the address."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(Address2PropInfo)

      ' Address3
      Dim Address3PropInfo As New StringValuePropertyInfo()
      With Address3PropInfo
        .Name = "Address3"
        .ColumnName = "ADDRESS_3"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 3"
        .Description = "This value property displays the third line of the address."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(Address3PropInfo)

      ' Address4
      Dim Address4PropInfo As New StringValuePropertyInfo()
      With Address4PropInfo
        .Name = "Address4"
        .ColumnName = "ADDRESS_4"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 4"
        .Description = "This value property displays the fourth line of the address."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
      End With
      tmpSchema.Add(Address4PropInfo)

      ' City
      Dim CityPropInfo As New StringValuePropertyInfo()
      With CityPropInfo
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "City"
        .Description = "This value property displays the city."
        .IsValueType = True
        ' City, State and County share the ADDRESS_CITY type, a 40 character limit and mixed-case
        ' capitalization.
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.MixedCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      tmpSchema.Add(CityPropInfo)

      ' State
      Dim StatePropInfo As New StringValuePropertyInfo()
      With StatePropInfo
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "State"
        .Description = "This value property displays the state."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.MixedCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      tmpSchema.Add(StatePropInfo)

      ' PostalCode
      Dim PostalCodePropInfo As New StringValuePropertyInfo()
      With PostalCodePropInfo
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Postal Code"
        .Description = "This value property displays the postal code."
        .IsValueType = True
        ' PostalCode has its own POSTAL_CODE type with a 15 character limit and no capitalization
        ' rule.
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "POSTAL_CODE"
      End With
      tmpSchema.Add(PostalCodePropInfo)

      ' CountryCode
      Dim CountryCodePropInfo As New StringValuePropertyInfo()
      With CountryCodePropInfo
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Country Code"
        .Description = "This value property displays the country code."
        .IsValueType = True
        ' CountryCode is required, limited to 5 characters and upper-cased, while
        ' CountryDescription below is optional varchar at 8000.
        .IsRequired = True
        .MaxLength = 5
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COUNTRY_CODE"
      End With
      tmpSchema.Add(CountryCodePropInfo)

      ' CountryDescription
      Dim CountryDescriptionPropInfo As New StringValuePropertyInfo()
      With CountryDescriptionPropInfo
        .Name = "CountryDescription"
        .ColumnName = "COUNTRY_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Country Description"
        .Description = "This value property displays the country description."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(CountryDescriptionPropInfo)

      ' County
      Dim CountyPropInfo As New StringValuePropertyInfo()
      With CountyPropInfo
        .Name = "County"
        .ColumnName = "COUNTY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "County"
        .Description = "This value property displays the country."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.MixedCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      tmpSchema.Add(CountyPropInfo)

      ' FormattedAddress
      Dim FormattedAddressPropInfo As New StringValuePropertyInfo()
      With FormattedAddressPropInfo
        .Name = "FormattedAddress"
        .ColumnName = "FORMATTED_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Formatted Address"
        .Description = "This value property displays the customer's formatted address."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(FormattedAddressPropInfo)

      ' AddressLabel
      Dim AddressLabelPropInfo As New StringValuePropertyInfo()
      With AddressLabelPropInfo
        .Name = "AddressLabel"
        .ColumnName = "ADDRESS_LABEL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address Label"
        .Description = "This value property displays the address label."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(AddressLabelPropInfo)

      ' AddressLabelReversed
      Dim AddressLabelReversedPropInfo As New StringValuePropertyInfo()
      With AddressLabelReversedPropInfo
        .Name = "AddressLabelReversed"
        .ColumnName = "ADDRESS_LABEL_REVERSED"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address Label Reversed"
        .Description = "This value property displays the address label reversed."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      tmpSchema.Add(AddressLabelReversedPropInfo)

      ' DisplayAddressDetailFirstFlag
      Dim DisplayAddressDetailFirstFlagPropInfo As New BooleanValuePropertyInfo()
      With DisplayAddressDetailFirstFlagPropInfo
        .Name = "DisplayAddressDetailFirstFlag"
        ' This column name is mixed case, unlike the upper-case column names used elsewhere in the
        ' schema.
        .ColumnName = "Display_Address_Detail_First_Flag"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Display Address Detail First Flag"
        .Description = "This value property allows setting the Display Address Detail First Flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      tmpSchema.Add(DisplayAddressDetailFirstFlagPropInfo)

      ' OrganizationId
      Dim OrganizationIdPropInfo As New StringValuePropertyInfo()
      With OrganizationIdPropInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        ' OrganizationId and OrganizationUnitId both use the ORG type with an 8 character limit
        ' and upper-case capitalization, and neither is marked required.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      tmpSchema.Add(OrganizationIdPropInfo)

      ' OrganizationUnitId
      Dim OrganizationUnitIdPropInfo As New StringValuePropertyInfo()
      With OrganizationUnitIdPropInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the organization unit ID."
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      tmpSchema.Add(OrganizationUnitIdPropInfo)

      ' CustomerClassCode
      Dim CustomerClassCodePropInfo As New CodePropertyInfo()
      With CustomerClassCodePropInfo
        .Name = "CustomerClassCode"
        .ColumnName = "CUSTOMER_CLASS_CODE"
        .IsValueType = True
        ' Code entries use CodeProperty instead of DataProperty and the AppCode type instead of a
        ' primitive type, and they set no length, range or type reference.
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Customer Class Code"
        .Description = "This code property displays the Customer Class code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        ' The Type parameter names the code set this value is taken from, here CUSTOMER_CLASS;
        ' every code entry below follows the same pattern with its own set name.
        .Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
      End With
      tmpSchema.Add(CustomerClassCodePropInfo)

      ' CustomerStatusCode
      Dim CustomerStatusCodePropInfo As New CodePropertyInfo()
      With CustomerStatusCodePropInfo
        .Name = "CustomerStatusCode"
        .ColumnName = "CUSTOMER_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Customer Status Code"
        .Description = "This code property displays the Customer Status code."
        ' Only CustomerClassCode, CustomerStatusCode, AddressTypeCode and AddressStatusCode are
        ' required; Gender, Ethnicity, AnnualIncomeRange, JobFunction, RevenueRange, StaffRange
        ' and PrimaryPhoneLocation codes may be left empty.
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
      End With
      tmpSchema.Add(CustomerStatusCodePropInfo)

      ' GenderCode
      Dim GenderCodePropInfo As New CodePropertyInfo()
      With GenderCodePropInfo
        .Name = "GenderCode"
        .ColumnName = "GENDER_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Gender Code"
        .Description = "This code property displays the Gender code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "GENDER", False))
      End With
      tmpSchema.Add(GenderCodePropInfo)

      ' EthnicityCode
      Dim EthnicityCodePropInfo As New CodePropertyInfo()
      With EthnicityCodePropInfo
        .Name = "EthnicityCode"
        .ColumnName = "ETHNICITY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Ethnicity Code"
        .Description = "This code property displays the Ethnicity code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "ETHNICITY", False))
      End With
      tmpSchema.Add(EthnicityCodePropInfo)

      ' AnnualIncomeRangeCode
      Dim AnnualIncomeRangeCodePropInfo As New CodePropertyInfo()
      With AnnualIncomeRangeCodePropInfo
        .Name = "AnnualIncomeRangeCode"
        .ColumnName = "ANNUAL_INCOME_RANGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Annual Income Range Code"
        .Description = "This code property displays the Annual Income Range code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "ANNUAL_INCOME_RANGE", False))
      End With
      tmpSchema.Add(AnnualIncomeRangeCodePropInfo)

      ' JobFunctionCode
      Dim JobFunctionCodePropInfo As New CodePropertyInfo()
      With JobFunctionCodePropInfo
        .Name = "JobFunctionCode"
        .ColumnName = "JOB_FUNCTION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Job Function Code"
        .Description = "This code property displays the Job Function code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "JOB_FUNCTION", False))
      End With
      tmpSchema.Add(JobFunctionCodePropInfo)

      ' RevenueRangeCode
      Dim RevenueRangeCodePropInfo As New CodePropertyInfo()
      With RevenueRangeCodePropInfo
        .Name = "RevenueRangeCode"
        .ColumnName = "REVENUE_RANGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Revenue Range Code"
        .Description = "This code property displays the Revenue Range code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "REVENUE_RANGE", False))
      End With
      tmpSchema.Add(RevenueRangeCodePropInfo)

      ' StaffRangeCode
      Dim StaffRangeCodePropInfo As New CodePropertyInfo()
      With StaffRangeCodePropInfo
        .Name = "StaffRangeCode"
        .ColumnName = "STAFF_RANGE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Staff Range Code"
        .Description = "This code property displays the Staff Range code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "STAFF_RANGE", False))
      End With
      tmpSchema.Add(StaffRangeCodePropInfo)

      ' PrimaryPhoneLocationCode
      Dim PrimaryPhoneLocationCodePropInfo As New CodePropertyInfo()
      With PrimaryPhoneLocationCodePropInfo
        .Name = "PrimaryPhoneLocationCode"
        .ColumnName = "PRIMARY_PHONE_LOCATION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Primary Phone Location Code"
        .Description = "This code property displays the Primary Phone Location code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "PRIMARY_PHONE_LOCATION", False))
      End With
      tmpSchema.Add(PrimaryPhoneLocationCodePropInfo)

      ' AddressTypeCode
      Dim AddressTypeCodePropInfo As New CodePropertyInfo()
      With AddressTypeCodePropInfo
        .Name = "AddressTypeCode"
        .ColumnName = "ADDRESS_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Address Type Code"
        .Description = "This code property displays the Address Type code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
      End With
      tmpSchema.Add(AddressTypeCodePropInfo)

      ' AddressStatusCode
      Dim AddressStatusCodePropInfo As New CodePropertyInfo()
      With AddressStatusCodePropInfo
        .Name = "AddressStatusCode"
        .ColumnName = "ADDRESS_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Address Status Code"
        .Description = "This code property displays the Address Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "ADDRESS_STATUS", False))
      End With
      ' After the last entry, the completed schema is registered once in Schemas; entries added to
      ' tmpSchema after that call would still land in the same object, but none are added.
      tmpSchema.Add(AddressStatusCodePropInfo)
      '' End of normally generated code.
      Schemas.Add(tmpSchema)

    End Sub

    ''' <summary>
    ''' Being Shared and Shadows, this hides any base PropertyDescriptors of the same name and can
    ''' be called without a list instance, for example by binding code that needs item columns
    ''' before the list is filled.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      ' The descriptors describe the item type, not the list, resolved through the same App
      ' interface mapping that InitializeClass uses for _ItemType.
      Dim classtype As System.Type = App.GetAPITypeForInterface(GetType(ICustomerPrimaryInfoView))

#Region "Do not modify code below - code is genrated automatically"
      'Now look for a method.
      Dim mi As MethodInfo = classtype.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

      ' GetMethod searches public static members, inherited ones included because of
      ' FlattenHierarchy; when none is found, the standard TypeDescriptor properties of the item
      ' type are returned instead.
      If (mi Is Nothing) Then
        Return TypeDescriptor.GetProperties(classtype)
      Else
        ' Invoke gets Nothing for the target because the method is static and Nothing for the
        ' arguments, so the found method must take no parameters and return a
        ' PropertyDescriptorCollection, or the call or the cast fails.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
#End Region
    End Function
#End Region


  End Class  'CustomerPrimaryInfoViewList

End Namespace
