' Describes and gives typed access to a bindable list of AR e-check request answer records, each
' row of the FAR_ECHECK_REQ_ANS table becoming an IAREcheckReqAnswer item. InitializeClass names
' the list, tags its namespace and resolves the concrete list and item types from their interfaces
' through App.GetAPITypeForInterface. InitializeSchema then uses the list interface's full name to
' build the one schema that maps every property to its column, with its limits, key and casing
' rules. The typed members wrap the base collection and cast to the item interface.
' PropertyDescriptors takes binding metadata from the item type rather than from this list.
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

  
Namespace AccountingInfo

  ''' <summary>
  ''' Serializable lets the list pass through .NET serialization, paired with the SerializationInfo
  ''' constructor below. Bindable and ListBindable mark the class as a data-binding source for
  ''' designers and grids.
  ''' </summary>
  <Serializable()> _
  <Description("A collection of AR Echeck Req Answer objects")> _
  <Bindable(True), ListBindable(True)> _
  Public Class AREcheckReqAnswers
    Inherits BusinessObjectCollection
    Implements IAREcheckReqAnswers
  
    Public Sub New()
      MyBase.New()
    End Sub
  
    ''' <summary>
    ''' Builds an empty list scoped to an organization and an organization unit. Both values go
    ''' straight to the base collection, which decides how they are used.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
  
    ''' <summary>
    ''' Creates the list as a named member of a parent business object. A non-empty Name passed here
    ''' is kept, because InitializeClass only fills in a default when the name is empty.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
  
    ''' <summary>
    ''' This is the deserialization constructor, with the signature the .NET runtime looks for when
    ''' it rebuilds an ISerializable object. The base class restores the state from info.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal Context As Runtime.Serialization.StreamingContext)
      MyBase.new(info, Context)
    End Sub
  
    ''' <summary>
    ''' Sets class-level identity: a default name, the namespace tag, and the interface-to-type
    ''' pairs the base collection uses to create and cast items. InitializeSchema reads
    ''' _ListInterface, so this setup must happen before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced, so a name given through the Name/ParentObject constructor
      ' survives. For example, a list created with "Answers" keeps "Answers", while one created
      ' with no name becomes "AREcheckReqAnswers".
      If Me.Name.Length = 0 Then
        Me.Name = "AREcheckReqAnswers"
      End If
      CALNENIXNamespace = NamespaceEnum.AccountingInfo
  
      ' Each interface is stored next to the concrete type App maps it to. New items and the list
      ' itself therefore come from whatever class is registered for the interface, not from a type
      ' written here.
      _ListInterface = GetType(CALNENIX.API.AccountingInfo.IAREcheckReqAnswers)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IAREcheckReqAnswer)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
  
    ''' <summary>
    ''' Typed indexer. Shadows hides the base Item instead of overriding it, so code that holds the
    ''' list as a BusinessObjectCollection reaches the base property instead. That path returns the
    ''' untyped item and uses the base handling of bad indexes.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAREcheckReqAnswer
      Get
        ' Out-of-range indexes return Nothing instead of raising an exception, so callers must
        ' check the result. With three items, indexes 0 to 2 return items, while -1 or 3 return
        ' Nothing. VB's And evaluates both comparisons, which is harmless here because neither has
        ' side effects.
        If nIndex >= 0 And _
           nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IAREcheckReqAnswer)
        End If
  
        Return Nothing
      End Get
    End Property
  
    ''' <summary>
    ''' Loads the list by primary key. It replaces any existing filter with a single
    ''' EcheckReqAnswerId criterion, then runs the inherited parameterless Fill with only that
    ''' criterion in place.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal EcheckReqAnswerId As Long)
      ' Clearing first means the id is the only criterion this call relies on, so criteria set by
      ' an earlier Fill on the same list are not combined with it.
      Filter.Reset()
      ' The filter takes text, so the id is converted with CStr: 42 becomes "42" and -5 becomes
      ' "-5". The schema, however, limits the key to values of 0 or more.
      Filter.Add("EcheckReqAnswerId", CStr(EcheckReqAnswerId))
      Fill()
    End Sub
  
    ''' <summary>
    ''' The result is Count - 1, read after the base Add, which is the position of the last item.
    ''' Adding to a list that already holds two items returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As IAREcheckReqAnswer) As Integer
      MyBase.Add(Item)
  
      Return Count - 1
    End Function
  
    ''' <summary>
    ''' Shadows the base AddNew only to cast its result to the item interface. The base method still
    ''' does the creating and adding.
    ''' </summary>
    Public Shadows Function AddNew() As IAREcheckReqAnswer
      Return CType(MyBase.AddNew, IAREcheckReqAnswer)
    End Function
  
    ''' <summary>
    ''' Builds an item through the base BaseCreateNew and sets IsNewObjectFlag on it before casting
    ''' it to the item interface. This method makes no Add call of its own, unlike AddNew, which
    ''' goes through the base AddNew.
    ''' </summary>
    Public Function CreateNew() As IAREcheckReqAnswer
      Dim item As IBusinessObject
      item = MyBase.BaseCreateNew
      item.IsNewObjectFlag = True
      Return CType(item, IAREcheckReqAnswer)
    End Function
  
    Public Sub Remove(ByVal Item As IAREcheckReqAnswer)
      MyBase.Remove(Item)
    End Sub
  
    ''' <summary>
    ''' Builds the single schema for this list: a Schema tied to FAR_ECHECK_REQ_ANS as a table, then
    ''' one property-info object per column, configured in a With block and added in turn, and
    ''' finally registration in Schemas. In each entry, Name is the property name and ColumnName is
    ''' the column it maps to. Every entry uses PropertyTypeEnum.DataProperty and
    ''' AccessModifiers.Read.
    ''' </summary>
    Protected Overrides Sub InitializeSchema() 
      Dim schema As ISchema
  
      schema = New Schema
      ' The schema is keyed by the list interface's full name. This relies on InitializeClass
      ' having already set _ListInterface; if it were still Nothing, FullName would raise a
      ' NullReferenceException.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "AR Echeck Req Answer"
      schema.TableName = "FAR_ECHECK_REQ_ANS"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
  
      ' This is the primary key and the only entry given a KeyPosition. It is auto-numbered with
      ' the number generated up front, it is required, and it is read-only on update, so code
      ' should not try to change the id of a stored row.
      Dim EcheckReqAnswerId As New LongValuePropertyInfo
      With EcheckReqAnswerId
        .Name = "EcheckReqAnswerId"
        .ColumnName = "ECHECK_REQ_ANS_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Echeck Req Answer Id"
        .Description = "This value property displays the Accounts Receiveable Required Answer ID this is a system-generated ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        ' The key range is 0 to 999999999999 (twelve nines), which fits comfortably in Long. A
        ' negative id falls outside this range.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(EcheckReqAnswerId)
  
      ' The organization id and the unit id below are both required, capped at 8 characters,
      ' upper-cased, and share the ORG type reference.
      Dim OrganizationId As New StringValuePropertyInfo
      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ORG"
      End With
      schema.Add(OrganizationId)
  
      Dim OrganizationUnitId As New StringValuePropertyInfo
      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the organization unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ORG"
      End With
      schema.Add(OrganizationUnitId)
  
      ' The customer id length is not fixed here. MaxLength is read from
      ' App.ApplicationRuntimeParameters when the schema is built, so the limit follows that
      ' runtime setting.
      Dim MasterCustomerId As New StringValuePropertyInfo
      With MasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "This value property displays the Master Customer ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.UpperCase
        ' Left padding with the character "0" and an empty prefix means a short id such as 123 is
        ' stored with zeros in front of it rather than as typed.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CUSTOMER_ID"
      End With
      schema.Add(MasterCustomerId)
  
      ' Sub customer ids are Integer values limited to -999 through 999, so negative values are
      ' allowed.
      Dim SubCustomerId As New IntegerValuePropertyInfo
      With SubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "SUB_SEQUENCE"
      End With
      schema.Add(SubCustomerId)
  
      Dim Batch As New StringValuePropertyInfo
      With Batch
        .Name = "Batch"
        .ColumnName = "BATCH"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Batch"
        .Description = "This value property displays the FAR batch to which the receipt/authorization belongs to."
        .IsValueType = True
        .IsRequired = True
        ' Batch and requester are upper-cased with limits of 10 and 20 characters. The application
        ' entry below is also required but keeps its casing and allows up to 120 characters.
        .MaxLength = 10
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "BATCH_ID"
      End With
      schema.Add(Batch)
  
      Dim Requester As New StringValuePropertyInfo
      With Requester
        .Name = "Requester"
        .ColumnName = "REQUESTER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Requester"
        .Description = "This value property displays the user ID of the user requestiong the authorization."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      schema.Add(Requester)
  
      Dim Application As New StringValuePropertyInfo
      With Application
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Application"
        .Description = "This value property displays the enterprise or web application requesting the authorization."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 120
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With
      schema.Add(Application)
  
      ' ApprovedFlag is the only Boolean entry, and unlike most entries in this schema it is not
      ' marked required.
      Dim ApprovedFlag As New BooleanValuePropertyInfo
      With ApprovedFlag
        .Name = "ApprovedFlag"
        .ColumnName = "APPROVED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Approved Flag"
        .Description = "This value property displays whether the authorization has been approved."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      schema.Add(ApprovedFlag)
  
      ' Receipt numbers may be negative: the range runs from -999999999999 to 999999999999,
      ' whereas the key starts at 0.
      Dim ReceiptNumber As New LongValuePropertyInfo
      With ReceiptNumber
        .Name = "ReceiptNumber"
        .ColumnName = "RECEIPT_NO"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Receipt Number"
        .Description = "This value property displays the receipt number of the associated FAR receipt. "
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(ReceiptNumber)
  
      ' This amount and the base amount below are Decimal, required, and bounded from 0 to
      ' 9999999999999.99, which is thirteen digits before the point and two after. A negative
      ' amount falls outside the range.
      Dim ActualAmount As New DecimalValuePropertyInfo
      With ActualAmount
        .Name = "ActualAmount"
        .ColumnName = "ACTUAL_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Actual Amount"
        .Description = "This value property displays the actual amount for which an authorization was requested."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      schema.Add(ActualAmount)
  
      Dim BaseAmount As New DecimalValuePropertyInfo
      With BaseAmount
        .Name = "BaseAmount"
        .ColumnName = "BASE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Base Amount"
        .Description = "This value property displays the base amount for which the authorization is being requested."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      schema.Add(BaseAmount)
  
      ' The local variable is spelled CurencyCode, but .Name publishes the property as
      ' CurrencyCode. Only the .Name and .ColumnName values reach the schema; the variable name
      ' does not.
      Dim CurencyCode As New StringValuePropertyInfo
      With CurencyCode
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Currency Code"
        .Description = "This value property displays the currency code of the amount for which an authorization is being requested."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 6
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CURRENCY"
      End With
      schema.Add(CurencyCode)
  
      Dim MerchantId As New StringValuePropertyInfo
      With MerchantId
        .Name = "MerchantId"
        .ColumnName = "MERCHANT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Merchant Id"
        .Description = "This value property displays the merchant ID being used to process the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(MerchantId)
  
      ' Merchant, routing and account numbers are kept as strings rather than numbers, with limits
      ' of 30, 9 and 19 characters, so leading zeros stay as entered.
      Dim BankRoutingNumber As New StringValuePropertyInfo
      With BankRoutingNumber
        .Name = "BankRoutingNumber"
        .ColumnName = "BANK_ROUTING_NUMBER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Routing Number"
        .Description = "This value property displays the account holder's bank routing number being used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 9
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(BankRoutingNumber)
  
      Dim BankAccountNumber As New StringValuePropertyInfo
      With BankAccountNumber
        .Name = "BankAccountNumber"
        .ColumnName = "BANK_ACCOUNT_NUMBER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Account Number"
        .Description = "This value property displays the account holder's bank account number being used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 19
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(BankAccountNumber)
  
      ' The account type and the two check fields that follow are optional, since none sets
      ' IsRequired. The account type is also capped at a single upper-cased character.
      Dim BankAccountTypeCode As New StringValuePropertyInfo
      With BankAccountTypeCode
        .Name = "BankAccountTypeCode"
        .ColumnName = "BANK_ACCOUNT_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Account Type"
        .Description = "This value property displays the account holder's bank account type. "
        .IsValueType = True
        .MaxLength = 1
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(BankAccountTypeCode)
  
      Dim CheckNumber As New StringValuePropertyInfo
      With CheckNumber
        .Name = "CheckNumber"
        .ColumnName = "CHECK_NUMBER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Check Number"
        .Description = "This value property displays the account holder's next unused or available check number."
        .IsValueType = True
        .MaxLength = 7
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(CheckNumber)
  
      Dim CheckTypeCode As New StringValuePropertyInfo
      With CheckTypeCode
        .Name = "CheckTypeCode"
        .ColumnName = "CHECK_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Check Type"
        .Description = "This value property displays the check type code."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(CheckTypeCode)
  
      ' Once declared, this local Name hides the collection's own Name property for the rest of
      ' the method. Any later use of Name here refers to this property-info object, not to the
      ' list's name.
      Dim Name As New StringValuePropertyInfo
      With Name
        .Name = "Name"
        .ColumnName = "NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Name"
        .Description = "This value property displays the account holder's name used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "FULL_NAME"
      End With
      schema.Add(Name)
  
      Dim Address1 As New StringValuePropertyInfo
      With Address1
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Address 1"
        .Description = "This value property displays the account holder's address used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ADDRESS_LINE"
        ' Address line, city, state and postal code are the only entries flagged
        ' IsAvailableforAdvancedSearch.
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(Address1)
  
      Dim City As New StringValuePropertyInfo
      With City
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "City"
        .Description = "This value property displays the account holder's city used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 40
        ' City uses FirstLetterUpperCase, while state, like most code-style fields here, is fully
        ' upper-cased.
        .Capitalization = CapitalizationRuleEnum.FirstLetterUpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ADDRESS_CITY"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(City)
  
      Dim State As New StringValuePropertyInfo
      With State
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "State"
        .Description = "This value property displays the account holder's state used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "STATE_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(State)
  
      Dim PostalCode As New StringValuePropertyInfo
      With PostalCode
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Postal Code"
        .Description = "This value property displays the account holder's ziip code used in the authorization request."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "POSTAL_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(PostalCode)
  
      ' Country code is optional, upper-cased and at most 5 characters, unlike the required
      ' address fields above it.
      Dim CountryCode As New StringValuePropertyInfo
      With CountryCode
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Country Code"
        .Description = "This value property displays the account holder's country code used in the authorization request."
        .IsValueType = True
        .MaxLength = 5
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "COUNTRY_CODE"
      End With
      schema.Add(CountryCode)
  
      Dim EmailAddress As New StringValuePropertyInfo
      With EmailAddress
        .Name = "EmailAddress"
        .ColumnName = "EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Email Address"
        .Description = "This value property displays the account holder's email address used in the authorization request."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "EMAIL_ADDRESS"
      End With
      schema.Add(EmailAddress)
  
      Dim PhoneNumber As New StringValuePropertyInfo
      With PhoneNumber
        .Name = "PhoneNumber"
        .ColumnName = "PHONE_NUMBER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Phone Number"
        .Description = "This value property displays the account holder's phone number used in the authorization request."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(PhoneNumber)
  
      ' Birth date is optional, as are the driver's license, tax id, requester IP address and
      ' comments entries that follow it.
      Dim BirthDate As New DateValuePropertyInfo
      With BirthDate
        .Name = "BirthDate"
        .ColumnName = "BIRTH_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Date of Birth"
        .Description = "This value property displays the account holder's birth date used in the authorization request."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(BirthDate)
  
      Dim DriversLicenseNumber As New StringValuePropertyInfo
      With DriversLicenseNumber
        .Name = "DriversLicenseNumber"
        .ColumnName = "DRIVERS_LICENSE_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Drivers License Number"
        .Description = "This value property displays the account holder's drivers license number."
        .IsValueType = True
        .MaxLength = 20
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(DriversLicenseNumber)
  
      Dim DriversLicenseStateCode As New StringValuePropertyInfo
      With DriversLicenseStateCode
        .Name = "DriversLicenseStateCode"
        .ColumnName = "DRIVERS_LICENSE_STATE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "State Issued"
        .Description = "This value property displays the account holder's drivers license sate code."
        .IsValueType = True
        .MaxLength = 2
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(DriversLicenseStateCode)
  
      Dim FederalTaxId As New StringValuePropertyInfo
      With FederalTaxId
        .Name = "FederalTaxId"
        .ColumnName = "FEDERAL_TAX_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Federal Tax Id"
        .Description = "This value property displays the account holder's  Federal Tax ID."
        .IsValueType = True
        .MaxLength = 11
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(FederalTaxId)
  
      Dim RequesterIpAddress As New StringValuePropertyInfo
      With RequesterIpAddress
        .Name = "RequesterIpAddress"
        .ColumnName = "REQUESTER_IP_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Requester Ip Address"
        .Description = "This value property displays the IP address of the requester."
        .IsValueType = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(RequesterIpAddress)
  
      Dim Comments As New StringValuePropertyInfo
      With Comments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "This value property displays the comments passed to the Payment Gateway."
        .IsValueType = True
        .MaxLength = 21
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(Comments)
  
      ' ReqTimestamp is required and has a default, while AnswerTimestamp below has neither.
      Dim ReqTimestamp As New DateValuePropertyInfo
      With ReqTimestamp
        .Name = "ReqTimestamp"
        .ColumnName = "REQ_TIMESTAMP"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Req Timestamp"
        .Description = "This value property displays the timestamp of when the authorization request was submitted."
        .IsValueType = True
        .IsRequired = True
        ' Date.Today is read when this method runs, so the default is midnight of the day the
        ' schema was built, not of the day a row is created. A schema built on one day and still
        ' in use after midnight supplies the earlier date unless the schema is built again.
        .DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(ReqTimestamp)
  
      Dim AnswerTimestamp As New DateValuePropertyInfo
      With AnswerTimestamp
        .Name = "AnswerTimestamp"
        .ColumnName = "ANS_TIMESTAMP"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Answer Timestamp"
        .Description = "This value property displays the timestamp of when the authiorization request was answered."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(AnswerTimestamp)
  
      Dim AuthReference As New StringValuePropertyInfo
      With AuthReference
        .Name = "AuthReference"
        .ColumnName = "AUTH_REFERENCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Auth Reference"
        .Description = "This value property displays the authorization reference returned from the Payment Gateway."
        .IsValueType = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "RECEIPT_REFERENCE"
      End With
      schema.Add(AuthReference)
  
      ' ResponseMessage and RejectReason allow 650 characters and LogMessage allows 2000, the
      ' longest limits in the schema. The response and error codes are short strings of at most 20
      ' and 10 characters.
      Dim ResponseCode As New StringValuePropertyInfo
      With ResponseCode
        .Name = "ResponseCode"
        .ColumnName = "RESPONSE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Response Code"
        .Description = "This value property displays the authorization response code or host code returned from the Payment Handler."
        .IsValueType = True
        .MaxLength = 20
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(ResponseCode)
  
      Dim ResponseMessage As New StringValuePropertyInfo
      With ResponseMessage
        .Name = "ResponseMessage"
        .ColumnName = "RESPONSE_MESSAGE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Response Message"
        .Description = "This value property displays the authorization response message returned from the Payment Gateway."
        .IsValueType = True
        .MaxLength = 650
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(ResponseMessage)
  
      Dim LogMessage As New StringValuePropertyInfo
      With LogMessage
        .Name = "LogMessage"
        .ColumnName = "LOG_MESSAGE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Log Message"
        .Description = "This value property displays the log message that contains the various responses returned from the Payment Gateway."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(LogMessage)
  
      Dim ErrorCode As New StringValuePropertyInfo
      With ErrorCode
        .Name = "ErrorCode"
        .ColumnName = "ERROR_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Error Code"
        .Description = "This value property displays the error code of rejected authorization requests from the Payment Gateway."
        .IsValueType = True
        .MaxLength = 10
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(ErrorCode)
  
      Dim RejectReason As New StringValuePropertyInfo
      With RejectReason
        .Name = "RejectReason"
        .ColumnName = "REJECT_REASON"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Reject Reason"
        .Description = "This value property displays the reason why the authorization request was rejected from the Payment Gateway."
        .IsValueType = True
        .MaxLength = 650
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(RejectReason)
  
      ' The settlement number is required and shares the receipt number's signed twelve-digit
      ' range, so negative values can be stored.
      Dim SettlementNumber As New LongValuePropertyInfo
      With SettlementNumber
        .Name = "SettlementNumber"
        .ColumnName = "SETTLEMENT_NO"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Settlement Number"
        .Description = "This value property displays the settlement number updated by the ECP610 process in the format of 'MMDDYYYY' for authorized transactions and negative 'MMDDYYYY' for erred requests."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(SettlementNumber)
  
      ' The four audit entries record who added and who last changed the row, and when. Only the
      ' adding user and date are required, and AddedOn defaults to the build-day date in the same
      ' way as ReqTimestamp.
      Dim AddedBy As New StringValuePropertyInfo
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      schema.Add(AddedBy)
  
      Dim AddedOn As New DateValuePropertyInfo
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(AddedOn)
  
      Dim ChangedBy As New StringValuePropertyInfo
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      schema.Add(ChangedBy)
  
      Dim ChangedOn As New DateValuePropertyInfo
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(ChangedOn)
  
      ' ConcurrencyId is required but defaults to 0, so a new record starts at 0 without the
      ' caller setting it. Its range is the same signed twelve-digit range as the receipt
      ' number's.
      Dim ConcurrencyId As New LongValuePropertyInfo
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(ConcurrencyId)
  
      ' The last three code entries are required and upper-cased, but unlike every other string
      ' entry in this schema they set no MaxLength.
      Dim PaymentHandler As New StringValuePropertyInfo
      With PaymentHandler
        .Name = "PaymentHandler"
        .ColumnName = "PAYMENT_HANDLER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Payment Handler"
        .Description = "This value property displays the payment handler processing the authorization request."
        .IsValueType = True
        .IsRequired = True
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(PaymentHandler)
  
      Dim ReqStatusCode As New StringValuePropertyInfo
      With ReqStatusCode
        .Name = "ReqStatusCode"
        .ColumnName = "REQ_STATUS_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = ""
        .Description = "This value property displays the authorization request status code."
        .IsValueType = True
        .IsRequired = True
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(ReqStatusCode)
  
      Dim ReqTypeCode As New StringValuePropertyInfo
      With ReqTypeCode
        .Name = "ReqTypeCode"
        .ColumnName = "REQ_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Req Type Code"
        .Description = "This value property displays the authorization request type code."
        .IsValueType = True
        .IsRequired = True
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(ReqTypeCode)
  
      ' The schema is added to Schemas only after every property has been added to it, so it is
      ' registered complete.
      Schemas.Add(schema)
    End Sub
  
    ''' <summary>
    ''' Returns binding metadata for the item type rather than for the list. It resolves the
    ''' concrete item class through App and uses that class's public static PropertyDescriptors when
    ''' one exists; otherwise it falls back to TypeDescriptor.GetProperties for that type. Because
    ''' it is Shared and Shadows, the call is bound by the declared type used at the call site.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection 
      Dim APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IAREcheckReqAnswer))
      ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on a
      ' base class of the item type. Looking up by name alone raises AmbiguousMatchException if
      ' more than one public static overload with that name exists.
      Dim method As MethodInfo = APIType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      If (method Is Nothing) Then
        Return TypeDescriptor.GetProperties(APIType)
      Else
        ' The method found is invoked with no target and no arguments, so it must be a
        ' parameterless Shared method. One that takes parameters would make Invoke throw
        ' TargetParameterCountException.
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  
  End Class

End Namespace
