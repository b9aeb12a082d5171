' Builds the metadata schema for the Customer entity and registers it with the framework. It
' creates one schema object bound to the CUSTOMER table and named after the list interface. Each
' mapped column then gets a descriptor holding its column name, .NET type, caption, length or
' numeric range, default and TypeRef; code-typed columns also carry Subsystem and Type parameters
' that pick their code list. Each related collection gets a ListPropertyInfo whose
' RelationshipPair entries map this customer's properties onto the target's, most often the
' MasterCustomerId and SubCustomerId pair. The schema is published to Me.Schemas only in the last
' statement, after every descriptor has been added.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

Partial Public Class Customers

	''' <summary>
	''' Builds the schema of the CUSTOMER table: the mapped properties of Customer, keyed by MasterCustomerId and SubCustomerId, and
	''' the child and lookup lists related to it through those keys.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		' A new Schema is built on each call. Nothing here reads Me.Schemas or merges an earlier
		' definition, so each run starts from an empty set of properties.
		Dim objSchema As ISchema = New Schema
		' The schema name comes from the full type name of the interface held in _ListInterface,
		' not from a fixed string. If that field were Nothing, reading FullName would throw a
		' NullReferenceException before any property is added.
		objSchema.Name = Me._ListInterface.FullName
		objSchema.ItemCaption = "Customer"
		' TableName and DatabaseObjectType mark the schema as backed by the CUSTOMER table. Every
		' ColumnName on the value properties below names a column of that table; list properties
		' carry no ColumnName.
		objSchema.TableName = "CUSTOMER"
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " MasterCustomerId Property Definition "
		' First half of the two-part key. KeyPosition 1 here and KeyPosition 2 on SubCustomerId
		' make the pair identify one CUSTOMER row, and most list properties below join on exactly
		' this pair.
		Dim objMasterCustomerId As New StringValuePropertyInfo
		With objMasterCustomerId
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Master Customer Id"
			.Description = "Master Customer Id"
			.IsValueType = True
			' One of six required properties in this schema; the others are SubCustomerId,
			' RecordType, LabelName, LastName and AddedBy.
			.IsRequired = True
			.KeyPosition = 1
			' Only this property sets IsAutoNumbered and IsNumberGeneratedUpfront. SubCustomerId,
			' the other key part, sets neither.
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			' The length limit is read from App.ApplicationRuntimeParameters.CustomerIDLength each
			' time the schema is built, so changing that parameter changes the limit without
			' editing this file. MergedToMasterCustomer, PrimaryContactMasterCustomerId and
			' ProspectId read the same parameter, which keeps all four customer-id columns the
			' same width.
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			' The UpperCase rule means an id entered as ab12 and one entered as AB12 end up as the
			' same upper-case value once the rule is applied.
			.Capitalization = CapitalizationRuleEnum.UpperCase
			' The padding settings ask for left padding with the character 0 and an empty prefix.
			' Worked example, assuming padding fills up to MaxLength: with CustomerIDLength set to
			' 8, an entered id of 4217 becomes 00004217.
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objMasterCustomerId)
#End Region

#Region " SubCustomerId Property Definition "
		' Second half of the key. It is an Integer with no MinValue or MaxValue set here, unlike
		' MergedToSubCustomer and PrimaryContactSubCustomerId, which bound the same TypeRef
		' SUB_SEQUENCE to -999 through 999.
		Dim objSubCustomerId As New IntegerValuePropertyInfo
		With objSubCustomerId
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Sub Customer Id"
			.Description = "Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 2 orders this after MasterCustomerId in the composite key. Two rows with
			' master 000123 and subs 0 and 1 are therefore distinct customers.
			.KeyPosition = 2
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objSubCustomerId)
#End Region

#Region " OrganizationId Property Definition "
		' OrganizationId and OrganizationUnitId are both optional eight-character upper-case
		' values with TypeRef ORG. Seven one-to-one lists below use them as extra join pairs:
		' APVendor, FundRaisingCustomer, Volunteers, CustomerAuditDefaultInfo, Alert,
		' CustomerBalance and WebBillMeUser.
		Dim objOrganizationId As New StringValuePropertyInfo
		With objOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationId)
#End Region

#Region " OrganizationUnitId Property Definition "
		' In the four-pair relationships, this property and OrganizationId are compared as
		' separate pairs. A target row matches only when both agree, so organization ORG1 with
		' unit A does not match ORG1 with unit B.
		Dim objOrganizationUnitId As New StringValuePropertyInfo
		With objOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		objSchema.Add(objOrganizationUnitId)
#End Region

#Region " RecordType Property Definition "
		' Required one-character value (MaxLength 1, TypeRef char). The schema lists no allowed
		' characters, so only the length rule applies here.
		Dim objRecordType As New StringValuePropertyInfo
		With objRecordType
			.Name = "RecordType"
			.ColumnName = "RECORD_TYPE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Record Type"
			.Description = "Record Type"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 1
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "char"
		End With
		objSchema.Add(objRecordType)
#End Region

#Region " SearchName Property Definition "
		' Optional free text up to 80 characters with no capitalization rule. LabelName below has
		' the same length but is required.
		Dim objSearchName As New StringValuePropertyInfo
		With objSearchName
			.Name = "SearchName"
			.ColumnName = "SEARCH_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Search Name"
			.Description = "Search Name"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objSearchName)
#End Region

#Region " LabelName Property Definition "
		' Required and limited to 80 characters, so a customer record cannot meet this schema with
		' an empty label name.
		Dim objLabelName As New StringValuePropertyInfo
		With objLabelName
			.Name = "LabelName"
			.ColumnName = "LABEL_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Label Name"
			.Description = "Label Name"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objLabelName)
#End Region

#Region " CanPlaceOrderFlag Property Definition "
		' The only Boolean in this schema whose DefaultValue is True. Every other flag defaults to
		' False, so a new record starts with this flag on and all others off.
		Dim objCanPlaceOrderFlag As New BooleanValuePropertyInfo
		With objCanPlaceOrderFlag
			.Name = "CanPlaceOrderFlag"
			.ColumnName = "CAN_PLACE_ORDER_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Can Place Order Flag"
			.Description = "Can Place Order Flag"
			.IsValueType = True
			.DefaultValue = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objCanPlaceOrderFlag)
#End Region

#Region " BillPrimaryAccountFlag Property Definition "
		' Boolean flags with TypeRef YES_NO map a .NET Boolean onto a column typed by that name.
		' Many flags added later in this method set no TypeRef at all.
		Dim objBillPrimaryAccountFlag As New BooleanValuePropertyInfo
		With objBillPrimaryAccountFlag
			.Name = "BillPrimaryAccountFlag"
			.ColumnName = "BILL_PRIMARY_ACCOUNT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Primary Account Flag"
			.Description = "This value property allows setting the Bill Primary Account flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objBillPrimaryAccountFlag)
#End Region

#Region " FirstName Property Definition "
		' FirstName and MiddleName are optional 40-character fields with no capitalization rule.
		' LastName is required, allows 60 characters and uses the Capitalized rule.
		Dim objFirstName As New StringValuePropertyInfo
		With objFirstName
			.Name = "FirstName"
			.ColumnName = "FIRST_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "First Name"
			.Description = "First Name"
			.IsValueType = True
			.MaxLength = 40
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objFirstName)
#End Region

#Region " MiddleName Property Definition "
		' Same limits as FirstName. Nothing in the schema combines the name parts; LastFirstName
		' further down is a separate stored column.
		Dim objMiddleName As New StringValuePropertyInfo
		With objMiddleName
			.Name = "MiddleName"
			.ColumnName = "MIDDLE_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Middle Name"
			.Description = "Middle Name"
			.IsValueType = True
			.MaxLength = 40
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objMiddleName)
#End Region

#Region " LastName Property Definition "
		' The only name part that is required, the only one with its own TypeRef LAST_NAME, and
		' the only one with a capitalization rule.
		Dim objLastName As New StringValuePropertyInfo
		With objLastName
			.Name = "LastName"
			.ColumnName = "LAST_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Last Name"
			.Description = "This value property displays the customer's last name."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 60
			' Capitalized is a different CapitalizationRuleEnum member from the UpperCase used on
			' the id columns.
			.Capitalization = CapitalizationRuleEnum.Capitalized
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "LAST_NAME"
		End With
		objSchema.Add(objLastName)
#End Region

#Region " NameCredentials Property Definition "
		' Free text up to 80 characters. NameCredentialsDesc, added later, is a separate column
		' with no MaxLength set.
		Dim objNameCredentials As New StringValuePropertyInfo
		With objNameCredentials
			.Name = "NameCredentials"
			.ColumnName = "NAME_CREDENTIALS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Name Credentials"
			.Description = "Name Credentials"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objNameCredentials)
#End Region

#Region " Nickname Property Definition "
		' Same 40-character limit and varchar TypeRef as FirstName and MiddleName.
		Dim objNickname As New StringValuePropertyInfo
		With objNickname
			.Name = "Nickname"
			.ColumnName = "NICKNAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Nickname"
			.Description = "Nickname"
			.IsValueType = True
			.MaxLength = 40
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objNickname)
#End Region

#Region " FormalSalutation Property Definition "
		' FormalSalutation and InformalSalutation share TypeRef FULL_NAME and an 80-character
		' limit with LastFirstName. The Salutations list further down is a separate one-to-many
		' collection.
		Dim objFormalSalutation As New StringValuePropertyInfo
		With objFormalSalutation
			.Name = "FormalSalutation"
			.ColumnName = "FORMAL_SALUTATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Formal Salutation"
			.Description = "This value property displays the formal customer salutation."
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "FULL_NAME"
		End With
		objSchema.Add(objFormalSalutation)
#End Region

#Region " InformalSalutation Property Definition "
		' Defined the same way as FormalSalutation apart from name, column and text. The schema
		' does not derive either salutation from the name fields.
		Dim objInformalSalutation As New StringValuePropertyInfo
		With objInformalSalutation
			.Name = "InformalSalutation"
			.ColumnName = "INFORMAL_SALUTATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Informal Salutation"
			.Description = "This value property displays the author's informal salutation."
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "FULL_NAME"
		End With
		objSchema.Add(objInformalSalutation)
#End Region

#Region " CustomerClassCode Property Definition "
		' Code properties follow a different pattern from value properties: Type is AppCode,
		' PropertyType is AppCodeType, and no MaxLength or TypeRef is set. Instead, two
		' CodeParameter entries name the code list, here Subsystem CUS and Type CUSTOMER_CLASS.
		Dim objCustomerClassCode As New CodePropertyInfo
		With objCustomerClassCode
			.Name = "CustomerClassCode"
			.ColumnName = "CUSTOMER_CLASS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Customer Class"
			.Description = "This code property displays the Customer Class code."
			.AccessModifier = AccessModifiers.ReadWrite
			' Each CodeParameter in this file takes a parameter name, its value, and False as the
			' third argument.
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
		End With
		objSchema.Add(objCustomerClassCode)
#End Region

#Region " CustomerStatusCode Property Definition "
		' Uses the CUSTOMER_STATUS code list. CustomerStatusDate, added next, is a separate
		' column, and nothing in this schema links the two.
		Dim objCustomerStatusCode As New CodePropertyInfo
		With objCustomerStatusCode
			.Name = "CustomerStatusCode"
			.ColumnName = "CUSTOMER_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Customer Status"
			.Description = "This code property displays the Customer Status code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
		End With
		objSchema.Add(objCustomerStatusCode)
#End Region

#Region " CustomerStatusDate Property Definition "
		' Date properties use DateValuePropertyInfo with Type DateTime and TypeRef datetime. No
		' MinValue or MaxValue is set, so the schema places no range on the date.
		Dim objCustomerStatusDate As New DateValuePropertyInfo
		With objCustomerStatusDate
			.Name = "CustomerStatusDate"
			.ColumnName = "CUSTOMER_STATUS_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Customer Status Date"
			.Description = "This value property displays the customer status date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objCustomerStatusDate)
#End Region

#Region " AllowFaxFlag Property Definition "
		' First of six contact-permission flags (fax, email, phone, label sales, solicitation,
		' internal mail). All six have identical settings apart from name, column and text, and
		' each defaults to False.
		Dim objAllowFaxFlag As New BooleanValuePropertyInfo
		With objAllowFaxFlag
			.Name = "AllowFaxFlag"
			.ColumnName = "ALLOW_FAX_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Fax Flag"
			.Description = "This value property allows setting the Allow Fax flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowFaxFlag)
#End Region

#Region " AllowEmailFlag Property Definition "
		' Same settings as AllowFaxFlag. Description and caption are plain text, and neither
		' affects validation.
		Dim objAllowEmailFlag As New BooleanValuePropertyInfo
		With objAllowEmailFlag
			.Name = "AllowEmailFlag"
			.ColumnName = "ALLOW_EMAIL_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Email Flag"
			.Description = "Allow Email Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowEmailFlag)
#End Region

#Region " AllowPhoneFlag Property Definition "
		' Defaults to False like the other permission flags. The phone columns further down are
		' stored separately and are not linked to this flag by the schema.
		Dim objAllowPhoneFlag As New BooleanValuePropertyInfo
		With objAllowPhoneFlag
			.Name = "AllowPhoneFlag"
			.ColumnName = "ALLOW_PHONE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Phone Flag"
			.Description = "This value property allows setting the Allow Phone flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowPhoneFlag)
#End Region

#Region " AllowLabelSalesFlag Property Definition "
		' Another YES_NO permission flag that defaults to False.
		Dim objAllowLabelSalesFlag As New BooleanValuePropertyInfo
		With objAllowLabelSalesFlag
			.Name = "AllowLabelSalesFlag"
			.ColumnName = "ALLOW_LABEL_SALES_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Label Sales Flag"
			.Description = "This value property allows setting the Allow Label Sales flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowLabelSalesFlag)
#End Region

#Region " AllowSolicitationFlag Property Definition "
		' SolicitationRemovalDate, added shortly after, is a separate optional date. The schema
		' does not tie its value to this flag.
		Dim objAllowSolicitationFlag As New BooleanValuePropertyInfo
		With objAllowSolicitationFlag
			.Name = "AllowSolicitationFlag"
			.ColumnName = "ALLOW_SOLICITATION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Solicitation Flag"
			.Description = "This value property allows setting the Allow Solicitation flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowSolicitationFlag)
#End Region

#Region " AllowInternalMailFlag Property Definition "
		' Last of the six permission flags, with the same False default.
		Dim objAllowInternalMailFlag As New BooleanValuePropertyInfo
		With objAllowInternalMailFlag
			.Name = "AllowInternalMailFlag"
			.ColumnName = "ALLOW_INTERNAL_MAIL_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Internal Mail Flag"
			.Description = "This value property allows setting the Allow Internal Mail flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objAllowInternalMailFlag)
#End Region

#Region " SolicitationRemovalDate Property Definition "
		' Optional DateTime with no range, stored independently of AllowSolicitationFlag.
		Dim objSolicitationRemovalDate As New DateValuePropertyInfo
		With objSolicitationRemovalDate
			.Name = "SolicitationRemovalDate"
			.ColumnName = "SOLICITATION_REMOVAL_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Solicitation Removal Date"
			.Description = "This value property displays the solicitation removal date."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objSolicitationRemovalDate)
#End Region

#Region " TaxableFlag Property Definition "
		' Its Caption is the shorter "Taxable". FederalTaxId, VATId and TaxExemptId follow as
		' free-text ids with limits of 11, 8000 and 100 characters.
		Dim objTaxableFlag As New BooleanValuePropertyInfo
		With objTaxableFlag
			.Name = "TaxableFlag"
			.ColumnName = "TAXABLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Taxable"
			.Description = "Taxable"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objTaxableFlag)
#End Region

#Region " FederalTaxId Property Definition "
		' An 11-character varchar. Only the length is set, not a pattern.
		Dim objFederalTaxId As New StringValuePropertyInfo
		With objFederalTaxId
			.Name = "FederalTaxId"
			.ColumnName = "FEDERAL_TAX_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Federal Tax Id"
			.Description = "This value property displays the account holder's  Federal Tax ID."
			.IsValueType = True
			.MaxLength = 11
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objFederalTaxId)
#End Region

#Region " VATId Property Definition "
		' 8000 is the largest MaxLength in this schema, eighty times the 100 allowed for
		' TaxExemptId.
		Dim objVATId As New StringValuePropertyInfo
		With objVATId
			.Name = "VATId"
			.ColumnName = "VAT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "VAT Id"
			.Description = "This value property displays the VAT ID."
			.IsValueType = True
			.MaxLength = 8000
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objVATId)
#End Region

#Region " TaxExemptId Property Definition "
		' Free text up to 100 characters. It is a stored column, separate from the
		' TaxExemptInfoList collection further down.
		Dim objTaxExemptId As New StringValuePropertyInfo
		With objTaxExemptId
			.Name = "TaxExemptId"
			.ColumnName = "TAX_EXEMPT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Tax Exempt Id"
			.Description = "Tax Exempt Id"
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objTaxExemptId)
#End Region

#Region " Ssn Property Definition "
		' The 11-character limit fits nine digits plus two separators, for example 123-45-6789.
		' The schema sets only the length, so other layouts of up to 11 characters also fit.
		Dim objSsn As New StringValuePropertyInfo
		With objSsn
			.Name = "Ssn"
			.ColumnName = "SSN"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "SSN"
			.Description = "This value property displays the social security number."
			.IsValueType = True
			.MaxLength = 11
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objSsn)
#End Region

#Region " GenderCode Property Definition "
		' Code property drawing from Subsystem CUS and Type GENDER.
		Dim objGenderCode As New CodePropertyInfo
		With objGenderCode
			.Name = "GenderCode"
			.ColumnName = "GENDER_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Gender Code"
			.Description = "This code property displays the Gender code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "GENDER", False))
		End With
		objSchema.Add(objGenderCode)
#End Region

#Region " BirthDate Property Definition "
		' The Caption "Date of Birth" is the display text; the property name stays BirthDate. No
		' date range is set.
		Dim objBirthDate As New DateValuePropertyInfo
		With objBirthDate
			.Name = "BirthDate"
			.ColumnName = "BIRTH_DATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Date of Birth"
			.Description = "This value property displays the account holder's birth date used in the authorization request."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objBirthDate)
#End Region

#Region " EthnicityCode Property Definition "
		' Code property using the ETHNICITY list in the CUS subsystem.
		Dim objEthnicityCode As New CodePropertyInfo
		With objEthnicityCode
			.Name = "EthnicityCode"
			.ColumnName = "ETHNICITY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Ethnicity Code"
			.Description = "This code property displays the Ethnicity code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "ETHNICITY", False))
		End With
		objSchema.Add(objEthnicityCode)
#End Region

#Region " AnnualIncomeRangeCode Property Definition "
		' Takes its codes from the ANNUAL_INCOME_RANGE list. The range itself lives in the code
		' list, not in a numeric MinValue or MaxValue.
		Dim objAnnualIncomeRangeCode As New CodePropertyInfo
		With objAnnualIncomeRangeCode
			.Name = "AnnualIncomeRangeCode"
			.ColumnName = "ANNUAL_INCOME_RANGE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Annual Income Range Code"
			.Description = "This code property displays the Annual Income Range code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "ANNUAL_INCOME_RANGE", False))
		End With
		objSchema.Add(objAnnualIncomeRangeCode)
#End Region

#Region " JobFunctionCode Property Definition "
		' Code property using the JOB_FUNCTION list. Its Description simply repeats the caption.
		Dim objJobFunctionCode As New CodePropertyInfo
		With objJobFunctionCode
			.Name = "JobFunctionCode"
			.ColumnName = "JOB_FUNCTION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Job Function Code"
			.Description = "Job Function Code"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "JOB_FUNCTION", False))
		End With
		objSchema.Add(objJobFunctionCode)
#End Region

#Region " RevenueRangeCode Property Definition "
		' Like AnnualIncomeRangeCode, stores a code from the REVENUE_RANGE list rather than a
		' number.
		Dim objRevenueRangeCode As New CodePropertyInfo
		With objRevenueRangeCode
			.Name = "RevenueRangeCode"
			.ColumnName = "REVENUE_RANGE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Revenue Range Code"
			.Description = "This code property displays the Revenue Range code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "REVENUE_RANGE", False))
		End With
		objSchema.Add(objRevenueRangeCode)
#End Region

#Region " StaffRangeCode Property Definition "
		' Stores a code from the STAFF_RANGE list.
		Dim objStaffRangeCode As New CodePropertyInfo
		With objStaffRangeCode
			.Name = "StaffRangeCode"
			.ColumnName = "STAFF_RANGE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Staff Range Code"
			.Description = "This code property displays the Staff Range code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "STAFF_RANGE", False))
		End With
		objSchema.Add(objStaffRangeCode)
#End Region

#Region " FoundationFlag Property Definition "
		' Defaults to False and is stored with TypeRef YES_NO.
		Dim objFoundationFlag As New BooleanValuePropertyInfo
		With objFoundationFlag
			.Name = "FoundationFlag"
			.ColumnName = "FOUNDATION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Foundation"
			.Description = "This value property allows for the setting of the Foundation flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objFoundationFlag)
#End Region

#Region " FundRaisingMatchingFlag Property Definition "
		' The column is abbreviated as FND_MATCHING_FLAG and the caption reads "Match Fund".
		' FundRaisingMatchingPercent and FundRaisingMatchingLimit follow as separate columns.
		Dim objFundRaisingMatchingFlag As New BooleanValuePropertyInfo
		With objFundRaisingMatchingFlag
			.Name = "FundRaisingMatchingFlag"
			.ColumnName = "FND_MATCHING_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Match Fund"
			.Description = "This value property allows for the setting of the Fundraising Matching flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objFundRaisingMatchingFlag)
#End Region

#Region " FundRaisingMatchingPercent Property Definition "
		' MinValue 0 and MaxValue 100 bound the percent. Because the type is Decimal, 12.5 fits
		' inside the range, while 150 or -1 fall outside it.
		Dim objFundRaisingMatchingPercent As New DecimalValuePropertyInfo
		With objFundRaisingMatchingPercent
			.Name = "FundRaisingMatchingPercent"
			.ColumnName = "FND_MATCHING_PERCENT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Matching Percent"
			.Description = "This value property displays the fundraising matching percent."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "PERCENTAGE"
		End With
		objSchema.Add(objFundRaisingMatchingPercent)
#End Region

#Region " FundRaisingMatchingLimit Property Definition "
		' A Long, so only whole amounts can be held (250.75 cannot). No MinValue or MaxValue is
		' set, unlike the matching percent.
		Dim objFundRaisingMatchingLimit As New LongValuePropertyInfo
		With objFundRaisingMatchingLimit
			.Name = "FundRaisingMatchingLimit"
			.ColumnName = "FND_MATCHING_LIMIT"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Matching Limit"
			.Description = "This value property displays the fundraising matching limit."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "AMOUNT"
		End With
		objSchema.Add(objFundRaisingMatchingLimit)
#End Region

#Region " EnforceCommitteeStructureFlag Property Definition "
		' Defaults to False. It is stored separately from the CommitteeMembers and
		' CommitteeStructureMasters lists.
		Dim objEnforceCommitteeStructureFlag As New BooleanValuePropertyInfo
		With objEnforceCommitteeStructureFlag
			.Name = "EnforceCommitteeStructureFlag"
			.ColumnName = "ENFORCE_COM_STRUCT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Enforce Committee Structure Flag"
			.Description = "This value property allows setting the Enforce Committee Structure flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objEnforceCommitteeStructureFlag)
#End Region

#Region " NotADuplicateFlag Property Definition "
		' Defaults to False. PotentialDuplicateReviewFlag, DuplicateReason and
		' DuplicateMatchProbability are separate columns, and the schema does not link them to
		' this flag.
		Dim objNotADuplicateFlag As New BooleanValuePropertyInfo
		With objNotADuplicateFlag
			.Name = "NotADuplicateFlag"
			.ColumnName = "NOT_A_DUPLICATE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Not A Duplicate Flag"
			.Description = "This value property allows setting a Not A Duplicate flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objNotADuplicateFlag)
#End Region

#Region " MergedToMasterCustomer Property Definition "
		' Uses the same width, upper-casing and zero left padding as MasterCustomerId, but is
		' neither required nor auto-numbered, so it may be left empty.
		Dim objMergedToMasterCustomer As New StringValuePropertyInfo
		With objMergedToMasterCustomer
			.Name = "MergedToMasterCustomer"
			.ColumnName = "MERGED_TO_MAST_CUST"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Merged To Master Customer"
			.Description = "This value property displays the merged to master customer."
			.IsValueType = True
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objMergedToMasterCustomer)
#End Region

#Region " MergedToSubCustomer Property Definition "
		' Bounded to -999 through 999: 5 and -1 fit, while 1000 does not. SubCustomerId, which it
		' pairs with, sets no range here.
		Dim objMergedToSubCustomer As New IntegerValuePropertyInfo
		With objMergedToSubCustomer
			.Name = "MergedToSubCustomer"
			.ColumnName = "MERGED_TO_SUB_CUST"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Merged To Sub Customer"
			.Description = "This value property displays the merged to sub customer."
			.IsValueType = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objMergedToSubCustomer)
#End Region

#Region " ExhibitorFlag Property Definition "
		' Defaults to False. The ExhibitionCustomer and ExhibitionBoothRequests lists are defined
		' independently of it.
		Dim objExhibitorFlag As New BooleanValuePropertyInfo
		With objExhibitorFlag
			.Name = "ExhibitorFlag"
			.ColumnName = "EXHIBITOR_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Exhibitor Flag"
			.Description = "This value property allows setting the Exhibitor flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objExhibitorFlag)
#End Region

#Region " VipCommitteePriority Property Definition "
		' Bounded to plus or minus 99,999,999 (eight digits), well inside Integer's range of about
		' plus or minus 2.1 billion. It shares TypeRef SUB_SEQUENCE with the sub-customer ids.
		Dim objVipCommitteePriority As New IntegerValuePropertyInfo
		With objVipCommitteePriority
			.Name = "VipCommitteePriority"
			.ColumnName = "VIP_COMMITTEE_PRIORITY"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Vip Committee Priority"
			.Description = "This value property displays the VIP committee priority."
			.IsValueType = True
			.MinValue = -99999999
			.MaxValue = 99999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objVipCommitteePriority)
#End Region

#Region " HomePhone Property Definition "
		' Up to 100 characters, the same limit as WorkPhone, PrimaryPhone, PrimaryFax,
		' PrimaryEmailAddress and PrimaryUrl.
		Dim objHomePhone As New StringValuePropertyInfo
		With objHomePhone
			.Name = "HomePhone"
			.ColumnName = "HOME_PHONE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Home Phone"
			.Description = "This value property displays the home phone number."
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objHomePhone)
#End Region

#Region " WorkPhone Property Definition "
		' Same limits as HomePhone. Its publish setting is the separate PublishWorkPhoneFlag.
		Dim objWorkPhone As New StringValuePropertyInfo
		With objWorkPhone
			.Name = "WorkPhone"
			.ColumnName = "WORK_PHONE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Work Phone"
			.Description = "This value property displays the work phone."
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objWorkPhone)
#End Region

#Region " PrimaryPhone Property Definition "
		' A stored text column. PrimaryPhoneRecord further down is a separate one-to-one list, and
		' the schema does not link this text to that record.
		Dim objPrimaryPhone As New StringValuePropertyInfo
		With objPrimaryPhone
			.Name = "PrimaryPhone"
			.ColumnName = "PRIMARY_PHONE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Phone"
			.Description = "Primary Phone"
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objPrimaryPhone)
#End Region

#Region " PrimaryFax Property Definition "
		' A stored text column, separate from the PrimaryFaxRecord list and from
		' PrimaryFaxLocationCode.
		Dim objPrimaryFax As New StringValuePropertyInfo
		With objPrimaryFax
			.Name = "PrimaryFax"
			.ColumnName = "PRIMARY_FAX"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Fax"
			.Description = "Primary Fax"
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objPrimaryFax)
#End Region

#Region " PrimaryEmailAddress Property Definition "
		' The Caption "Contact Email" is what is displayed; the property and column keep the
		' PrimaryEmailAddress name.
		Dim objPrimaryEmailAddress As New StringValuePropertyInfo
		With objPrimaryEmailAddress
			.Name = "PrimaryEmailAddress"
			.ColumnName = "PRIMARY_EMAIL_ADDRESS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Contact Email"
			.Description = "Primary Email Address"
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objPrimaryEmailAddress)
#End Region

#Region " PrimaryUrl Property Definition "
		' A stored 100-character text column. PrimaryWebRecord further down is a separate list.
		Dim objPrimaryUrl As New StringValuePropertyInfo
		With objPrimaryUrl
			.Name = "PrimaryUrl"
			.ColumnName = "PRIMARY_URL"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Url"
			.Description = "Primary Url"
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "EMAIL_ADDRESS"
		End With
		objSchema.Add(objPrimaryUrl)
#End Region

#Region " PrimaryJobTitle Property Definition "
		' Up to 80 characters with TypeRef ADDRESS_LINE.
		Dim objPrimaryJobTitle As New StringValuePropertyInfo
		With objPrimaryJobTitle
			.Name = "PrimaryJobTitle"
			.ColumnName = "PRIMARY_JOB_TITLE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Job Title"
			.Description = "Primary Job Title"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ADDRESS_LINE"
		End With
		objSchema.Add(objPrimaryJobTitle)
#End Region

#Region " PrimaryPhoneLocationCode Property Definition "
		' Code from the PRIMARY_PHONE_LOCATION list, stored apart from the PrimaryPhone text.
		Dim objPrimaryPhoneLocationCode As New CodePropertyInfo
		With objPrimaryPhoneLocationCode
			.Name = "PrimaryPhoneLocationCode"
			.ColumnName = "PRIMARY_PHONE_LOCATION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Primary Phone Location Code"
			.Description = "This code property displays the Primary Phone Location code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "PRIMARY_PHONE_LOCATION", False))
		End With
		objSchema.Add(objPrimaryPhoneLocationCode)
#End Region

#Region " PrimaryEmailLocationCode Property Definition "
		' Code from the PRIMARY_EMAIL_LOCATION list.
		Dim objPrimaryEmailLocationCode As New CodePropertyInfo
		With objPrimaryEmailLocationCode
			.Name = "PrimaryEmailLocationCode"
			.ColumnName = "PRIMARY_EMAIL_LOCATION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Primary Email Location Code"
			.Description = "This code property displays the Primary Email Location code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "PRIMARY_EMAIL_LOCATION", False))
		End With
		objSchema.Add(objPrimaryEmailLocationCode)
#End Region

#Region " PrimaryFaxLocationCode Property Definition "
		' Code from the PRIMARY_FAX_LOCATION list. The three location codes use the same CUS
		' subsystem and differ only in Type.
		Dim objPrimaryFaxLocationCode As New CodePropertyInfo
		With objPrimaryFaxLocationCode
			.Name = "PrimaryFaxLocationCode"
			.ColumnName = "PRIMARY_FAX_LOCATION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Primary Fax Location Code"
			.Description = "This code property displays the Primary Fax Location code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "PRIMARY_FAX_LOCATION", False))
		End With
		objSchema.Add(objPrimaryFaxLocationCode)
#End Region

#Region " PublishPrimaryFaxFlag Property Definition "
		' First of five publish flags (primary fax, primary phone, primary email, home phone, work
		' phone). Each defaults to False.
		Dim objPublishPrimaryFaxFlag As New BooleanValuePropertyInfo
		With objPublishPrimaryFaxFlag
			.Name = "PublishPrimaryFaxFlag"
			.ColumnName = "PUBLISH_PRIMARY_FAX_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Publish Primary Fax Flag"
			.Description = "This value property allows setting Publish Primary Fax flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPublishPrimaryFaxFlag)
#End Region

#Region " PublishPrimaryPhoneFlag Property Definition "
		' Same pattern as PublishPrimaryFaxFlag, defaulting to False.
		Dim objPublishPrimaryPhoneFlag As New BooleanValuePropertyInfo
		With objPublishPrimaryPhoneFlag
			.Name = "PublishPrimaryPhoneFlag"
			.ColumnName = "PUBLISH_PRIMARY_PHONE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Publish Primary Phone Flag"
			.Description = "This value property allows setting the Publish Primary Phone flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPublishPrimaryPhoneFlag)
#End Region

#Region " PublishPrimaryEmailFlag Property Definition "
		' Its Description repeats the caption; otherwise it matches the other publish flags.
		Dim objPublishPrimaryEmailFlag As New BooleanValuePropertyInfo
		With objPublishPrimaryEmailFlag
			.Name = "PublishPrimaryEmailFlag"
			.ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Publish Primary Email Flag"
			.Description = "Publish Primary Email Flag"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPublishPrimaryEmailFlag)
#End Region

#Region " PublishHomePhoneFlag Property Definition "
		' Publish flag for the HomePhone column. It defaults to False.
		Dim objPublishHomePhoneFlag As New BooleanValuePropertyInfo
		With objPublishHomePhoneFlag
			.Name = "PublishHomePhoneFlag"
			.ColumnName = "PUBLISH_HOME_PHONE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Publish Home Phone Flag"
			.Description = "This value property allows setting the Publish Home Phone flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPublishHomePhoneFlag)
#End Region

#Region " PublishWorkPhoneFlag Property Definition "
		' Last of the five publish flags, with the same False default.
		Dim objPublishWorkPhoneFlag As New BooleanValuePropertyInfo
		With objPublishWorkPhoneFlag
			.Name = "PublishWorkPhoneFlag"
			.ColumnName = "PUBLISH_WORK_PHONE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Publish Work Phone Flag"
			.Description = "This value property allows setting the Publish Work Phone flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objPublishWorkPhoneFlag)
#End Region

#Region " DefaultLanguageCode Property Definition "
		' A plain string of up to six upper-case characters, not a code property, so it has no
		' Subsystem or Type parameters.
		Dim objDefaultLanguageCode As New StringValuePropertyInfo
		With objDefaultLanguageCode
			.Name = "DefaultLanguageCode"
			.ColumnName = "DEFAULT_LANGUAGE_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Default Language Code"
			.Description = "This value property displays the default language code."
			.IsValueType = True
			.MaxLength = 6
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "LANGUAGE_CODE"
		End With
		objSchema.Add(objDefaultLanguageCode)
#End Region

#Region " AddedBy Property Definition "
		' Required user id of up to 20 characters. ChangedBy has the same limits but is optional.
		Dim objAddedBy As New StringValuePropertyInfo
		With objAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objAddedBy)
#End Region

#Region " AddedOn Property Definition "
		' Optional DateTime even though AddedBy is required.
		Dim objAddedOn As New DateValuePropertyInfo
		With objAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objAddedOn)
#End Region

#Region " ChangedBy Property Definition "
		' Same as AddedBy without IsRequired, so a record never changed can leave it empty.
		Dim objChangedBy As New StringValuePropertyInfo
		With objChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objChangedBy)
#End Region

#Region " ChangedOn Property Definition "
		' Optional DateTime paired with ChangedBy.
		Dim objChangedOn As New DateValuePropertyInfo
		With objChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		objSchema.Add(objChangedOn)
#End Region

#Region " ConcurrencyId Property Definition "
		' A Long bounded from 0 to 999,999,999,999 (twelve nines). That upper bound exceeds
		' Integer's maximum of 2,147,483,647, so Long is needed. A new record starts at
		' DefaultValue 0.
		Dim objConcurrencyId As New LongValuePropertyInfo
		With objConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Concurrency ID"
			.Description = "Concurrency Id"
			.IsValueType = True
			.DefaultValue = 0
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(objConcurrencyId)
#End Region

#Region " ImageId Property Definition "
		' Same 0 to 999,999,999,999 range as ConcurrencyId. It is the single join key of the
		' ApplicationImage list further down.
		Dim objImageId As New LongValuePropertyInfo
		With objImageId
			.Name = "ImageId"
			.ColumnName = "IMAGE_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Image ID"
			.Description = "This value property displays the image ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objImageId)
#End Region

#Region " BillPrimaryEmployerFlag Property Definition "
		' Defaults to False, alongside BillPrimaryAccountFlag defined earlier.
		Dim objBillPrimaryEmployerFlag As New BooleanValuePropertyInfo
		With objBillPrimaryEmployerFlag
			.Name = "BillPrimaryEmployerFlag"
			.ColumnName = "BILL_PRIMARY_EMPLOYER_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bill Primary Employer Flag"
			.Description = "This value property allows setting the Bill Primary Employer flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(objBillPrimaryEmployerFlag)
#End Region

#Region " LastFirstName Property Definition "
		' An 80-character column with TypeRef FULL_NAME. The schema does not build it from
		' LastName and FirstName.
		Dim objLastFirstName As New StringValuePropertyInfo
		With objLastFirstName
			.Name = "LastFirstName"
			.ColumnName = "LAST_FIRST_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Last First Name"
			.Description = "Last First Name"
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "FULL_NAME"
		End With
		objSchema.Add(objLastFirstName)
#End Region

#Region " TranscriptCountryCode Property Definition "
		' One of only two code properties with no Subsystem or Type parameters (the other is
		' CurrencyCode). Its Type is CountryCode rather than AppCode.
		Dim objTranscriptCountryCode As New CodePropertyInfo
		With objTranscriptCountryCode
			.Name = "TranscriptCountryCode"
			.ColumnName = "TRANSCRIPT_COUNTRY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(CountryCode)
			.Caption = "Transcript Country Code"
			.Description = "This code property displays the Transcript Country Code code."
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTranscriptCountryCode)
#End Region

#Region " OriginalCustomerAddressId Property Definition "
		' A Long with no range and no TypeRef.
		Dim objOriginalCustomerAddressId As New LongValuePropertyInfo
		With objOriginalCustomerAddressId
			.Name = "OriginalCustomerAddressId"
			.ColumnName = "ORIGINAL_CUSTOMER_ADDRESS_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Customer Address ID"
			.Description = "This value property displays the original customer address id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOriginalCustomerAddressId)
#End Region

#Region " OriginalCustomerAddressTypeCode Property Definition "
		' Code from the ADDRESS_TYPE list in the CUS subsystem.
		Dim objOriginalCustomerAddressTypeCode As New CodePropertyInfo
		With objOriginalCustomerAddressTypeCode
			.Name = "OriginalCustomerAddressTypeCode"
			.ColumnName = "ORIGINAL_CUSTOMER_ADDRESS_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Original Customer Address Type Code"
			.Description = "This code property displays the Original Customer Address Type Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
		End With
		objSchema.Add(objOriginalCustomerAddressTypeCode)
#End Region

#Region " WebSegmentCreationFlag Property Definition "
		' Defaults to False. From here on, several flags set no TypeRef, unlike the YES_NO flags
		' above.
		Dim objWebSegmentCreationFlag As New BooleanValuePropertyInfo
		With objWebSegmentCreationFlag
			.Name = "WebSegmentCreationFlag"
			.ColumnName = "WEB_SEGMENT_CREATION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Web Segment Creation Flag"
			.Description = "This value property displays the web segment creation flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objWebSegmentCreationFlag)
#End Region

#Region " SegmentRuleCode Property Definition "
		' Code from the SEGMENT_RULE list.
		Dim objSegmentRuleCode As New CodePropertyInfo
		With objSegmentRuleCode
			.Name = "SegmentRuleCode"
			.ColumnName = "SEGMENT_RULE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Segment Rule Code"
			.Description = "Segment Rule Code"
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "SEGMENT_RULE", False))
		End With
		objSchema.Add(objSegmentRuleCode)
#End Region

#Region " SegmentQualifier1 Property Definition "
		' Up to 50 characters with TypeRef MEDIUM_DESCRIPTION. SegmentQualifier2 has identical
		' limits.
		Dim objSegmentQualifier1 As New StringValuePropertyInfo
		With objSegmentQualifier1
			.Name = "SegmentQualifier1"
			.ColumnName = "SEGMENT_QUALIFIER1"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Segment Qualifier1"
			.Description = "Segment Qualifier1"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objSegmentQualifier1)
#End Region

#Region " SegmentQualifier2 Property Definition "
		' Same definition as SegmentQualifier1 apart from name and column.
		Dim objSegmentQualifier2 As New StringValuePropertyInfo
		With objSegmentQualifier2
			.Name = "SegmentQualifier2"
			.ColumnName = "SEGMENT_QUALIFIER2"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Segment Qualifier2"
			.Description = "Segment Qualifier2"
			.IsValueType = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(objSegmentQualifier2)
#End Region

#Region " PreferredCommMethodCode Property Definition "
		' Despite the Code suffix, a plain string with no code-list parameters and no MaxLength.
		Dim objPreferredCommMethodCode As New StringValuePropertyInfo
		With objPreferredCommMethodCode
			.Name = "PreferredCommMethodCode"
			.ColumnName = "PREFERRED_COMM_METHOD_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Preferred Comm Method Code"
			.Description = "This value property displays the preferred comm method code."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPreferredCommMethodCode)
#End Region

#Region " SegmentDescription Property Definition "
		' Up to 255 characters with TypeRef LONG_DESCRIPTION. Its Caption is just "Description".
		Dim objSegmentDescription As New StringValuePropertyInfo
		With objSegmentDescription
			.Name = "SegmentDescription"
			.ColumnName = "SEGMENT_DESCR"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			.MaxLength = 255
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "LONG_DESCRIPTION"
		End With
		objSchema.Add(objSegmentDescription)
#End Region

#Region " NamePrefix Property Definition "
		' A code property, although the name has no Code suffix; its codes come from the
		' NAME_PREFIX list.
		Dim objNamePrefix As New CodePropertyInfo
		With objNamePrefix
			.Name = "NamePrefix"
			.ColumnName = "NAME_PREFIX"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Name Prefix"
			.Description = "This code property displays the prefixes available to add to the customer's record."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "NAME_PREFIX", False))
		End With
		objSchema.Add(objNamePrefix)
#End Region

#Region " NameSuffix Property Definition "
		' Code from the NAME_SUFFIX list, defined like NamePrefix.
		Dim objNameSuffix As New CodePropertyInfo
		With objNameSuffix
			.Name = "NameSuffix"
			.ColumnName = "NAME_SUFFIX"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Name Suffix"
			.Description = "This code property displays the suffixes available to add to the customer's record."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "NAME_SUFFIX", False))
		End With
		objSchema.Add(objNameSuffix)
#End Region

#Region " PrimaryContactMasterCustomerId Property Definition "
		' Uses the same width and zero left padding as MasterCustomerId but Capitalization None,
		' so entered case is kept. It is the source key of the PrimaryContactCustomer list.
		Dim objPrimaryContactMasterCustomerId As New StringValuePropertyInfo
		With objPrimaryContactMasterCustomerId
			.Name = "PrimaryContactMasterCustomerId"
			.ColumnName = "PRIMARY_CONTACT_MAST_CUST_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Contact Master Customer Id"
			.Description = "Primary Contact Master Customer Id"
			.IsValueType = True
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.None
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objPrimaryContactMasterCustomerId)
#End Region

#Region " PrimaryContactSubCustomerId Property Definition "
		' Bounded to -999 through 999. Paired with PrimaryContactMasterCustomerId, it points
		' PrimaryContactCustomer at another customer row.
		Dim objPrimaryContactSubCustomerId As New IntegerValuePropertyInfo
		With objPrimaryContactSubCustomerId
			.Name = "PrimaryContactSubCustomerId"
			.ColumnName = "PRIMARY_CONTACT_SUB_CUST_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Contact Sub Customer Id"
			.Description = "Primary Contact Sub Customer Id"
			.IsValueType = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objPrimaryContactSubCustomerId)
#End Region

#Region " ShortNameCode Property Definition "
		' Maps to the SHORT_NAME column with no length or TypeRef set.
		Dim objShortNameCode As New StringValuePropertyInfo
		With objShortNameCode
			.Name = "ShortNameCode"
			.ColumnName = "SHORT_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Short Name Code"
			.Description = "This value property displays the short name code."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objShortNameCode)
#End Region

#Region " OfficialCommitteeFlag Property Definition "
		' Defaults to False and sets no TypeRef.
		Dim objOfficialCommitteeFlag As New BooleanValuePropertyInfo
		With objOfficialCommitteeFlag
			.Name = "OfficialCommitteeFlag"
			.ColumnName = "OFFICIAL_COMMITTEE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Official Committee Flag"
			.Description = "This value property displays the official committee flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOfficialCommitteeFlag)
#End Region

#Region " TranscriptStateCode Property Definition "
		' A plain string, whereas TranscriptCountryCode above is a CountryCode property.
		Dim objTranscriptStateCode As New StringValuePropertyInfo
		With objTranscriptStateCode
			.Name = "TranscriptStateCode"
			.ColumnName = "TRANSCRIPT_STATE_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Transcript State Code"
			.Description = "This value property displays the transcript state code."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objTranscriptStateCode)
#End Region

#Region " CanCreateSegmentsFlag Property Definition "
		' Defaults to False.
		Dim objCanCreateSegmentsFlag As New BooleanValuePropertyInfo
		With objCanCreateSegmentsFlag
			.Name = "CanCreateSegmentsFlag"
			.ColumnName = "CAN_CREATE_SEGMENTS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Can Create Segments Flag"
			.Description = "This value property displays the can create segments flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCanCreateSegmentsFlag)
#End Region

#Region " IncludeInDirectoryFlag Property Definition "
		' Stored apart from IncludeInWebMobileDirectoryFlag and from the Directory list.
		Dim objIncludeInDirectoryFlag As New BooleanValuePropertyInfo
		With objIncludeInDirectoryFlag
			.Name = "IncludeInDirectoryFlag"
			.ColumnName = "INCLUDE_IN_DIRECTORY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Include In Directory Flag"
			.Description = "This value property displays the include in directory flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objIncludeInDirectoryFlag)
#End Region

#Region " COMSubgroupMasterID Property Definition "
		' Source key for the COMSubgroupInfo list. No width or padding is set here, unlike
		' MasterCustomerId, which it is compared against.
		Dim objCOMSubgroupMasterID As New StringValuePropertyInfo
		With objCOMSubgroupMasterID
			.Name = "COMSubgroupMasterID"
			.ColumnName = "COM_SUBGROUP_MAST_CUST_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "COM Subgroup Master ID"
			.Description = "This value property displays the com subgroup master id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCOMSubgroupMasterID)
#End Region

#Region " COMSubgroupSubID Property Definition "
		' Pairs with COMSubgroupMasterID in the COMSubgroupInfo join. No range is set.
		Dim objCOMSubgroupSubID As New IntegerValuePropertyInfo
		With objCOMSubgroupSubID
			.Name = "COMSubgroupSubID"
			.ColumnName = "COM_SUBGROUP_SUB_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "COM Subgroup Sub ID"
			.Description = "This value property displays the com subgroup sub id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCOMSubgroupSubID)
#End Region

#Region " VolunteerFlag Property Definition "
		' Defaults to False. The one-to-one Volunteers list further down is defined separately.
		Dim objVolunteerFlag As New BooleanValuePropertyInfo
		With objVolunteerFlag
			.Name = "VolunteerFlag"
			.ColumnName = "VOLUNTEER_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Volunteer Flag"
			.Description = "This value property displays the volunteer flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objVolunteerFlag)
#End Region

#Region " AdvertiserFlag Property Definition "
		' Defaults to False. The AdvertisingCustomer and AdvertisingCustomers lists are defined
		' separately.
		Dim objAdvertiserFlag As New BooleanValuePropertyInfo
		With objAdvertiserFlag
			.Name = "AdvertiserFlag"
			.ColumnName = "ADVERTISER_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Advertiser Flag"
			.Description = "This value property displays the advertiser flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAdvertiserFlag)
#End Region

#Region " AdvertisingAgencyFlag Property Definition "
		' Defaults to False.
		Dim objAdvertisingAgencyFlag As New BooleanValuePropertyInfo
		With objAdvertisingAgencyFlag
			.Name = "AdvertisingAgencyFlag"
			.ColumnName = "ADVERTISING_AGENCY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Advertising Agency Flag"
			.Description = "This value property displays the advertising agency flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAdvertisingAgencyFlag)
#End Region

#Region " BpaTitleOnlyFlag Property Definition "
		' Defaults to False.
		Dim objBpaTitleOnlyFlag As New BooleanValuePropertyInfo
		With objBpaTitleOnlyFlag
			.Name = "BpaTitleOnlyFlag"
			.ColumnName = "BPA_TITLE_ONLY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Bpa Title Only Flag"
			.Description = "This value property displays the bpa title only flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objBpaTitleOnlyFlag)
#End Region

#Region " ProspectId Property Definition "
		' Formatted like MasterCustomerId (width from CustomerIDLength, upper case, zero left
		' padding) but not a key and not required.
		Dim objProspectId As New StringValuePropertyInfo
		With objProspectId
			.Name = "ProspectId"
			.ColumnName = "PROSPECT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Prospect ID"
			.Description = "This value property displays the prospect ID."
			.IsValueType = True
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(objProspectId)
#End Region

#Region " ListCode Property Definition "
		' Up to 24 upper-case characters with TypeRef CODE_CODE. It is a plain string, not a code
		' property.
		Dim objListCode As New StringValuePropertyInfo
		With objListCode
			.Name = "ListCode"
			.ColumnName = "LIST_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "List Code"
			.Description = "This value property displays the list code."
			.IsValueType = True
			.MaxLength = 24
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CODE_CODE"
		End With
		objSchema.Add(objListCode)
#End Region

#Region " PotentialDuplicateReviewFlag Property Definition "
		' Defaults to False. It is stored alongside DuplicateReason and DuplicateMatchProbability.
		Dim objPotentialDuplicateReviewFlag As New BooleanValuePropertyInfo
		With objPotentialDuplicateReviewFlag
			.Name = "PotentialDuplicateReviewFlag"
			.ColumnName = "POTENTIAL_DUPLICATE_REVIEW_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Potential Duplicate Review Flag"
			.Description = "This value property displays the potential duplicate review flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPotentialDuplicateReviewFlag)
#End Region

#Region " DuplicateReason Property Definition "
		' Free text with no MaxLength set here.
		Dim objDuplicateReason As New StringValuePropertyInfo
		With objDuplicateReason
			.Name = "DuplicateReason"
			.ColumnName = "DUPLICATE_REASON"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Duplicate Reason"
			.Description = "This value property displays the duplicate reason."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDuplicateReason)
#End Region

#Region " DuplicateMatchProbability Property Definition "
		' A Decimal with no MinValue or MaxValue, unlike FundRaisingMatchingPercent, which is
		' bounded to 0 through 100.
		Dim objDuplicateMatchProbability As New DecimalValuePropertyInfo
		With objDuplicateMatchProbability
			.Name = "DuplicateMatchProbability"
			.ColumnName = "DUPLICATE_MATCH_PROBABILITY"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Duplicate Match Probability"
			.Description = "This value property displays the duplicate match probability."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objDuplicateMatchProbability)
#End Region

#Region " OriginalOrganizationId Property Definition "
		' No length is set, unlike OrganizationId's eight characters.
		Dim objOriginalOrganizationId As New StringValuePropertyInfo
		With objOriginalOrganizationId
			.Name = "OriginalOrganizationId"
			.ColumnName = "ORIGINAL_ORGANIZATION_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Organization ID"
			.Description = "This value property displays the original organization id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOriginalOrganizationId)
#End Region

#Region " OriginalOrganizationUnitId Property Definition "
		' Companion to OriginalOrganizationId, also with no length set.
		Dim objOriginalOrganizationUnitId As New StringValuePropertyInfo
		With objOriginalOrganizationUnitId
			.Name = "OriginalOrganizationUnitId"
			.ColumnName = "ORIGINAL_ORGANIZATION_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Original Organization Unit ID"
			.Description = "This value property displays the original organization unit id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objOriginalOrganizationUnitId)
#End Region

#Region " OriginalSourceCode Property Definition "
		' The only code property here whose Subsystem is MKT instead of CUS.
		Dim objOriginalSourceCode As New CodePropertyInfo
		With objOriginalSourceCode
			.Name = "OriginalSourceCode"
			.ColumnName = "ORIGINAL_SOURCE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Source Code"
			.Description = "This codeproperty displays the Original Source Code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
			.Parameters.Add(New CodeParameter("Type", "SOURCE_CODE", False))
		End With
		objSchema.Add(objOriginalSourceCode)
#End Region

#Region " AllowSystemNotificationFlag Property Definition "
		' Defaults to False.
		Dim objAllowSystemNotificationFlag As New BooleanValuePropertyInfo
		With objAllowSystemNotificationFlag
			.Name = "AllowSystemNotificationFlag"
			.ColumnName = "ALLOW_SYSTEM_NOTIFICATION_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow System Notification Flag"
			.Description = "This value property displays the allow system notification flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAllowSystemNotificationFlag)
#End Region

#Region " MaritalStatusCode Property Definition "
		' Code from the MARITAL_STATUS list.
		Dim objMaritalStatusCode As New CodePropertyInfo
		With objMaritalStatusCode
			.Name = "MaritalStatusCode"
			.ColumnName = "MARITAL_STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(AppCode)
			.Caption = "Marital Status Code"
			.Description = "This code property displays the Marital Status Code code."
			.AccessModifier = AccessModifiers.ReadWrite
			.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
			.Parameters.Add(New CodeParameter("Type", "MARITAL_STATUS", False))
		End With
		objSchema.Add(objMaritalStatusCode)
#End Region

#Region " SpouseFirstName Property Definition "
		' No MaxLength is set, unlike FirstName's 40 characters.
		Dim objSpouseFirstName As New StringValuePropertyInfo
		With objSpouseFirstName
			.Name = "SpouseFirstName"
			.ColumnName = "SPOUSE_FIRST_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Spouse First Name"
			.Description = "This value property displays the spouse first name."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objSpouseFirstName)
#End Region

#Region " AllowAdvocacyFlag Property Definition "
		' Defaults to False.
		Dim objAllowAdvocacyFlag As New BooleanValuePropertyInfo
		With objAllowAdvocacyFlag
			.Name = "AllowAdvocacyFlag"
			.ColumnName = "ALLOW_ADVOCACY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Allow Advocacy Flag"
			.Description = "This value property displays the allow advocacy flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objAllowAdvocacyFlag)
#End Region

#Region " CurrencyCode Property Definition "
		' The second code property without parameters; its Type is CurrencyCode instead of
		' AppCode.
		Dim objCurrencyCode As New CodePropertyInfo
		With objCurrencyCode
			.Name = "CurrencyCode"
			.ColumnName = "CURRENCY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.AppCodeType
			.Type = GetType(CurrencyCode)
			.Caption = "Currency"
			.Description = "Currency Code"
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objCurrencyCode)
#End Region

#Region " PrimarySearchGroup Property Definition "
		' Up to 12 characters. PrimarySearchGroupOverrideFlag follows as a separate Boolean.
		Dim objPrimarySearchGroup As New StringValuePropertyInfo
		With objPrimarySearchGroup
			.Name = "PrimarySearchGroup"
			.ColumnName = "PRIMARY_SEARCH_GROUP"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Search Group"
			.Description = "This value property disaplsy the primary search group."
			.IsValueType = True
			.MaxLength = 12
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
		End With
		objSchema.Add(objPrimarySearchGroup)
#End Region

#Region " PrimarySearchGroupOverrideFlag Property Definition "
		' Defaults to False.
		Dim objPrimarySearchGroupOverrideFlag As New BooleanValuePropertyInfo
		With objPrimarySearchGroupOverrideFlag
			.Name = "PrimarySearchGroupOverrideFlag"
			.ColumnName = "PRIMARY_SEARCH_GROUP_OVERRIDE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Search Group Override Flag"
			.Description = "This value property displays the primary search group override flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPrimarySearchGroupOverrideFlag)
#End Region

#Region " FamilyFlag Property Definition "
		' Defaults to False. The PrimaryFamilyContact ids below are stored independently of it.
		Dim objFamilyFlag As New BooleanValuePropertyInfo
		With objFamilyFlag
			.Name = "FamilyFlag"
			.ColumnName = "FAMILY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Family Flag"
			.Description = "This value property displays the family flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objFamilyFlag)
#End Region

#Region " NameCredentialsDesc Property Definition "
		' Free text with no length set, separate from NameCredentials.
		Dim objNameCredentialsDesc As New StringValuePropertyInfo
		With objNameCredentialsDesc
			.Name = "NameCredentialsDesc"
			.ColumnName = "NAME_CREDENTIALS_DESC"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Name Credentials Desc"
			.Description = "This value property displays the name credentials desc."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objNameCredentialsDesc)
#End Region

#Region " PrimaryFamilyContactMasterCustomerId Property Definition "
		' Source key of the PrimaryFamilyContactInfo list. No width, case or padding rule is set
		' here.
		Dim objPrimaryFamilyContactMasterCustomerId As New StringValuePropertyInfo
		With objPrimaryFamilyContactMasterCustomerId
			.Name = "PrimaryFamilyContactMasterCustomerId"
			.ColumnName = "PRIMARY_FAMILY_CONTACT_MAST_CUST_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Family Contact Master Customer ID"
			.Description = "This value property displays the primary family contact master customer id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPrimaryFamilyContactMasterCustomerId)
#End Region

#Region " PrimaryFamilyContactSubCustomerId Property Definition "
		' Pairs with PrimaryFamilyContactMasterCustomerId to select one customer row. No range is
		' set.
		Dim objPrimaryFamilyContactSubCustomerId As New IntegerValuePropertyInfo
		With objPrimaryFamilyContactSubCustomerId
			.Name = "PrimaryFamilyContactSubCustomerId"
			.ColumnName = "PRIMARY_FAMILY_CONTACT_SUB_CUST_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Primary Family Contact Sub Customer ID"
			.Description = "This value property displays the primary family contact sub customer id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objPrimaryFamilyContactSubCustomerId)
#End Region

#Region " IncludeInWebMobileDirectoryFlag Property Definition "
		' Defaults to False and is separate from IncludeInDirectoryFlag.
		Dim objIncludeInWebMobileDirectoryFlag As New BooleanValuePropertyInfo
		With objIncludeInWebMobileDirectoryFlag
			.Name = "IncludeInWebMobileDirectoryFlag"
			.ColumnName = "INCLUDE_IN_WEB_MOBILE_DIRECTORY_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Include In Web Mobile Directory Flag"
			.Description = "This value property displays the include in web mobile directory flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objIncludeInWebMobileDirectoryFlag)
#End Region

#Region " GuestCheckoutFlag Property Definition "
		' Defaults to False.
		Dim objGuestCheckoutFlag As New BooleanValuePropertyInfo
		With objGuestCheckoutFlag
			.Name = "GuestCheckoutFlag"
			.ColumnName = "GUEST_CHECKOUT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Guest Checkout Flag"
			.Description = "This value property displays the guest checkout flag."
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objGuestCheckoutFlag)
#End Region

#Region " SalesforceExternalId Property Definition "
		' The last value property. Every entry after it is a ListPropertyInfo describing a related
		' collection rather than a column.
		Dim objSalesforceExternalId As New StringValuePropertyInfo
		With objSalesforceExternalId
			.Name = "SalesforceExternalId"
			.ColumnName = "SALESFORCE_EXTERNAL_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.ValueType
			.Caption = "Salesforce External ID"
			.Description = "This value property displays the salesforce external id."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(objSalesforceExternalId)
#End Region

#Region " ApplicationEventCustomers List Property Definition "
		' List properties carry no ColumnName. Type names the interface the property exposes, and
		' TargetCollectionInterface names the collection that is loaded. MinOccurs 0 lets the list
		' be empty. Throughout this file, MaxOccurs 0 appears on every OneToMany and Lookup list
		' and MaxOccurs 1 on every OneToOne list.
		Dim lstApplicationEventCustomers As New ListPropertyInfo
		With lstApplicationEventCustomers
			.Name = "ApplicationEventCustomers"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Event Customers"
			.Description = "This list property displays the application event customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Each RelationshipPair maps a Customer property (first argument) to a target property
			' (second). With the SubCustomerId pair, a child belongs to 000123/0 only if both
			' values match, so rows for 000123/1 are excluded. Every pair in this file passes True
			' and ValuePropogationFlags.None.
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationEventCustomers)
#End Region

#Region " ApplicationOrganizationUnits List Property Definition "
		' One of four Lookup lists; the others are SubCustomerList, OrdersWithBalances and
		' OrderDetailCCInfoList. It joins on the same two key pairs as the one-to-many children.
		Dim lstApplicationOrganizationUnits As New ListPropertyInfo
		With lstApplicationOrganizationUnits
			.Name = "ApplicationOrganizationUnits"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Organization Units"
			.Description = "This list property displays the application organization units."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationOrganizationUnits)
#End Region

#Region " Activities List Property Definition "
		' First of four lists typed ICustomerActivities (with AllRelatedActivities,
		' FundRaisingAppealActivityDetails and AllEmpActivities). All four use identical key
		' pairs.
		Dim lstActivities As New ListPropertyInfo
		With lstActivities
			.Name = "Activities"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Activities"
			.Description = "This list property displays the activities."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstActivities)
#End Region

#Region " AllRelatedActivities List Property Definition "
		' Its definition matches Activities in type, cardinality and pairs. The schema alone gives
		' no difference in which rows it holds.
		Dim lstAllRelatedActivities As New ListPropertyInfo
		With lstAllRelatedActivities
			.Name = "AllRelatedActivities"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "All Related Activities"
			.Description = "This list property displays the all related activities."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAllRelatedActivities)
#End Region

#Region " CustomerStatusList List Property Definition "
		' A view-list target keyed on the customer pair. It is separate from the
		' CustomerStatusCode column.
		Dim lstCustomerStatusList As New ListPropertyInfo
		With lstCustomerStatusList
			.Name = "CustomerStatusList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerStatusViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Status List"
			.Description = "This list property displays the customer status list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerStatusViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerStatusList)
#End Region

#Region " Addresses List Property Definition "
		' One-to-many addresses keyed on the customer pair. AddressDetails and CustomerAddressView
		' are further lists over related address data.
		Dim lstAddresses As New ListPropertyInfo
		With lstAddresses
			.Name = "Addresses"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Addresses"
			.Description = "This list property displays the addresses."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAddresses)
#End Region

#Region " AddressDetails List Property Definition "
		' Its target collection, ICustomerAddressDetails, is also the collection behind the
		' one-to-one PrimaryAddress list, with the same two pairs.
		Dim lstAddressDetails As New ListPropertyInfo
		With lstAddressDetails
			.Name = "AddressDetails"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Address Details"
			.Description = "This list property displays the address details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAddressDetails)
#End Region

#Region " Aliases List Property Definition "
		' One-to-many, keyed on MasterCustomerId and SubCustomerId.
		Dim lstAliases As New ListPropertyInfo
		With lstAliases
			.Name = "Aliases"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAliases)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Aliases"
			.Description = "This list property displays the aliases."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAliases)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAliases)
#End Region

#Region " APVendor List Property Definition "
		' A one-to-one list: Type is the single-item ICustomerAPVendor and the target is the
		' ICustomerAPVendors collection. Four pairs must all match, including OrganizationId and
		' OrganizationUnitId.
		Dim lstAPVendor As New ListPropertyInfo
		With lstAPVendor
			.Name = "APVendor"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAPVendor)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "AP Vendor"
			.Description = "This list property displays the ap vendor."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAPVendors)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			' OneToOne with MaxOccurs 1 means at most one vendor row per customer and organization
			' unit.
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAPVendor)
#End Region

#Region " AuditHistories List Property Definition "
		' One-to-many history rows for this customer pair.
		Dim lstAuditHistories As New ListPropertyInfo
		With lstAuditHistories
			.Name = "AuditHistories"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAuditHistories)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Audit Histories"
			.Description = "This list property displays the audit histories."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAuditHistories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAuditHistories)
#End Region

#Region " BasisHistories List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstBasisHistories As New ListPropertyInfo
		With lstBasisHistories
			.Name = "BasisHistories"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerBasisHistories)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Basis Histories"
			.Description = "This list property displays the basis histories."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerBasisHistories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBasisHistories)
#End Region

#Region " CEs List Property Definition "
		' The caption "C Es" and its description are plain text; the join uses the usual two
		' pairs.
		Dim lstCEs As New ListPropertyInfo
		With lstCEs
			.Name = "CEs"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCEs)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "C Es"
			.Description = "This list property displays the c es."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCEs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCEs)
#End Region

#Region " Certifications List Property Definition "
		' The target lives in the CertificationInfo namespace, not CustomerInfo, but joins on the
		' same key names.
		Dim lstCertifications As New ListPropertyInfo
		With lstCertifications
			.Name = "Certifications"
			.Type = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Certifications"
			.Description = "This list property displays the certifications."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCertifications)
#End Region

#Region " Communications List Property Definition "
		' The full one-to-many set of communication rows. Five one-to-one lists later in this
		' method draw single items from the same collection with the same pairs.
		Dim lstCommunications As New ListPropertyInfo
		With lstCommunications
			.Name = "Communications"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Communications"
			.Description = "This list property displays the communications."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCommunications)
#End Region

#Region " CreditCards List Property Definition "
		' One-to-many card rows. SavedCreditCards and CustomerCreditCardProfiles further down
		' target different collections.
		Dim lstCreditCards As New ListPropertyInfo
		With lstCreditCards
			.Name = "CreditCards"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditCards)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Credit Cards"
			.Description = "This list property displays the credit cards."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditCards)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCreditCards)
#End Region

#Region " CreditInfoList List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstCreditInfoList As New ListPropertyInfo
		With lstCreditInfoList
			.Name = "CreditInfoList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Credit Info List"
			.Description = "This list property displays the credit info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCreditInfoList)
#End Region

#Region " CurrentMembershipInfoList List Property Definition "
		' One-to-many membership information keyed on the customer pair.
		Dim lstCurrentMembershipInfoList As New ListPropertyInfo
		With lstCurrentMembershipInfoList
			.Name = "CurrentMembershipInfoList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Current Membership Info List"
			.Description = "This list property displays the current membership info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCurrentMembershipInfoList)
#End Region

#Region " Demographics List Property Definition "
		' One-to-many demographics keyed on the customer pair.
		Dim lstDemographics As New ListPropertyInfo
		With lstDemographics
			.Name = "Demographics"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDemographics)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Demographics"
			.Description = "This list property displays the demographics."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDemographics)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDemographics)
#End Region

#Region " Directory List Property Definition "
		' One-to-one: Type ICustomerDirectory, target collection ICustomerDirectories, MaxOccurs
		' 1. It joins on the two customer keys only, not on organization.
		Dim lstDirectory As New ListPropertyInfo
		With lstDirectory
			.Name = "Directory"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDirectory)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Directory"
			.Description = "This list property displays the directory."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDirectories)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDirectory)
#End Region

#Region " DuplicateCustomerGroupDetails List Property Definition "
		' One-to-many, keyed on the customer pair. The duplicate-related columns above are stored
		' separately.
		Dim lstDuplicateCustomerGroupDetails As New ListPropertyInfo
		With lstDuplicateCustomerGroupDetails
			.Name = "DuplicateCustomerGroupDetails"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Duplicate Customer Group Details"
			.Description = "This list property displays the duplicate customer group details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDuplicateCustomerGroupDetails)
#End Region

#Region " EducationList List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstEducationList As New ListPropertyInfo
		With lstEducationList
			.Name = "EducationList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerEducationList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Education List"
			.Description = "This list property displays the education list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerEducationList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstEducationList)
#End Region

#Region " Products List Property Definition "
		' One-to-many, keyed on the customer pair. ProductRelationships further down targets a
		' view list instead.
		Dim lstProducts As New ListPropertyInfo
		With lstProducts
			.Name = "Products"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerProducts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Products"
			.Description = "This list property displays the products."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProducts)
#End Region

#Region " RelatedDocuments List Property Definition "
		' One-to-many documents keyed on the customer pair.
		Dim lstRelatedDocuments As New ListPropertyInfo
		With lstRelatedDocuments
			.Name = "RelatedDocuments"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelatedDocuments)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Related Documents"
			.Description = "This list property displays the related documents."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelatedDocuments)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRelatedDocuments)
#End Region

#Region " Relationships List Property Definition "
		' Shares its collection and pairs with SavedRelationships further down, so the two entries
		' are defined identically apart from name and text.
		Dim lstRelationships As New ListPropertyInfo
		With lstRelationships
			.Name = "Relationships"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelationships)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Relationships"
			.Description = "This list property displays the relationships."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelationships)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstRelationships)
#End Region

#Region " SpecialNeeds List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstSpecialNeeds As New ListPropertyInfo
		With lstSpecialNeeds
			.Name = "SpecialNeeds"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSpecialNeeds)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Special Needs"
			.Description = "This list property displays the special needs."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSpecialNeeds)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSpecialNeeds)
#End Region

#Region " Specialties List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstSpecialties As New ListPropertyInfo
		With lstSpecialties
			.Name = "Specialties"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSpecialties)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Specialties"
			.Description = "This list property displays the specialties."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSpecialties)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSpecialties)
#End Region

#Region " CertificationCustomerRequirements List Property Definition "
		' Like Certifications, targets a CertificationInfo collection using the customer pair.
		Dim lstCertificationCustomerRequirements As New ListPropertyInfo
		With lstCertificationCustomerRequirements
			.Name = "CertificationCustomerRequirements"
			.Type = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Certification Customer Requirements"
			.Description = "This list property displays the certification customer requirements."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCertificationCustomerRequirements)
#End Region

#Region " ARReceipts List Property Definition "
		' Its collection and pairs match OrderTransactionAnalysisReceipts further down.
		Dim lstARReceipts As New ListPropertyInfo
		With lstARReceipts
			.Name = "ARReceipts"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARReceipts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "AR Receipts"
			.Description = "This list property displays the ar receipts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARReceipts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstARReceipts)
#End Region

#Region " ARVouchers List Property Definition "
		' One-to-many voucher rows keyed on the customer pair.
		Dim lstARVouchers As New ListPropertyInfo
		With lstARVouchers
			.Name = "ARVouchers"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARVouchers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "AR Vouchers"
			.Description = "This list property displays the ar vouchers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARVouchers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstARVouchers)
#End Region

#Region " FundRaisingAppealActivityDetails List Property Definition "
		' The third ICustomerActivities list, with the same pairs as Activities.
		Dim lstFundRaisingAppealActivityDetails As New ListPropertyInfo
		With lstFundRaisingAppealActivityDetails
			.Name = "FundRaisingAppealActivityDetails"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Appeal Activity Details"
			.Description = "This list property displays the fund raising appeal activity details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingAppealActivityDetails)
#End Region

#Region " FundRaisingCredits List Property Definition "
		' One-to-many credits from the FundRaisingInfo namespace.
		Dim lstFundRaisingCredits As New ListPropertyInfo
		With lstFundRaisingCredits
			.Name = "FundRaisingCredits"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Credits"
			.Description = "This list property displays the fund raising credits."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingCredits)
#End Region

#Region " FundRaisingCustomer List Property Definition "
		' One-to-one over four pairs, like APVendor. The organization pairs come first here, but
		' the same four properties are used.
		Dim lstFundRaisingCustomer As New ListPropertyInfo
		With lstFundRaisingCustomer
			.Name = "FundRaisingCustomer"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Customer"
			.Description = "This list property displays the fund raising customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingCustomer)
#End Region

#Region " FundRaisingCustomerRecognitions List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstFundRaisingCustomerRecognitions As New ListPropertyInfo
		With lstFundRaisingCustomerRecognitions
			.Name = "FundRaisingCustomerRecognitions"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Customer Recognitions"
			.Description = "This list property displays the fund raising customer recognitions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingCustomerRecognitions)
#End Region

#Region " FundRaisingPlannedGivings List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstFundRaisingPlannedGivings As New ListPropertyInfo
		With lstFundRaisingPlannedGivings
			.Name = "FundRaisingPlannedGivings"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Planned Givings"
			.Description = "This list property displays the fund raising planned givings."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingPlannedGivings)
#End Region

#Region " FundRaisingProposals List Property Definition "
		' One-to-many proposals keyed on the customer pair.
		Dim lstFundRaisingProposals As New ListPropertyInfo
		With lstFundRaisingProposals
			.Name = "FundRaisingProposals"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Proposals"
			.Description = "This list property displays the fund raising proposals."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingProposals)
#End Region

#Region " HotelReservations List Property Definition "
		' Target from the MiscellaneousInfo namespace, keyed on the customer pair.
		Dim lstHotelReservations As New ListPropertyInfo
		With lstHotelReservations
			.Name = "HotelReservations"
			.Type = GetType(Global.CALNENIX.API.MiscellaneousInfo.IHotelReservations)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Hotel Reservations"
			.Description = "This list property displays the hotel reservations."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MiscellaneousInfo.IHotelReservations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstHotelReservations)
#End Region

#Region " OrderPurchasingGroupDetails List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstOrderPurchasingGroupDetails As New ListPropertyInfo
		With lstOrderPurchasingGroupDetails
			.Name = "OrderPurchasingGroupDetails"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Purchasing Group Details"
			.Description = "This list property displays the order purchasing group details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderPurchasingGroupDetails)
#End Region

#Region " SpeakerAppearances List Property Definition "
		' One-to-many appearances. SpeakerCustomer next is the one-to-one counterpart over a
		' different collection.
		Dim lstSpeakerAppearances As New ListPropertyInfo
		With lstSpeakerAppearances
			.Name = "SpeakerAppearances"
			.Type = GetType(Global.CALNENIX.API.SpeakerInfo.ISpeakerAppearances)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Speaker Appearances"
			.Description = "This list property displays the speaker appearances."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SpeakerInfo.ISpeakerAppearances)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSpeakerAppearances)
#End Region

#Region " SpeakerCustomer List Property Definition "
		' One-to-one: Type ISpeakerCustomer, target ISpeakerCustomers, MaxOccurs 1, joined on the
		' two customer keys.
		Dim lstSpeakerCustomer As New ListPropertyInfo
		With lstSpeakerCustomer
			.Name = "SpeakerCustomer"
			.Type = GetType(Global.CALNENIX.API.SpeakerInfo.ISpeakerCustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Speaker Customer"
			.Description = "This list property displays the speaker customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SpeakerInfo.ISpeakerCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSpeakerCustomer)
#End Region

#Region " SubscriptionQualMasters List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstSubscriptionQualMasters As New ListPropertyInfo
		With lstSubscriptionQualMasters
			.Name = "SubscriptionQualMasters"
			.Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscription Qual Masters"
			.Description = "This list property displays the subscription qual masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubscriptionQualMasters)
#End Region

#Region " WebUsers List Property Definition "
		' One-to-many web users keyed on the customer pair. WebBillMeUser further down is
		' one-to-one and also matches on organization.
		Dim lstWebUsers As New ListPropertyInfo
		With lstWebUsers
			.Name = "WebUsers"
			.Type = GetType(Global.CALNENIX.API.WebInfo.IWebUsers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Users"
			.Description = "This list property displays the web users."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.WebInfo.IWebUsers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebUsers)
#End Region

#Region " ExhibitionBoothRequests List Property Definition "
		' One-to-many booth requests. ExhibitionCustomer next holds at most one row.
		Dim lstExhibitionBoothRequests As New ListPropertyInfo
		With lstExhibitionBoothRequests
			.Name = "ExhibitionBoothRequests"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Booth Requests"
			.Description = "This list property displays the exhibition booth requests."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionBoothRequests)
#End Region

#Region " ExhibitionCustomer List Property Definition "
		' One-to-one with MaxOccurs 1 over the two customer keys.
		Dim lstExhibitionCustomer As New ListPropertyInfo
		With lstExhibitionCustomer
			.Name = "ExhibitionCustomer"
			.Type = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Exhibition Customer"
			.Description = "This list property displays the exhibition customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ExhibitionInfo.IExhibitionCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstExhibitionCustomer)
#End Region

#Region " BillToTransactions List Property Definition "
		' Maps the customer keys onto the target's BillMasterCustomerId and BillSubCustomerId
		' instead of its own key names, so this list holds transactions billed to this customer.
		Dim lstBillToTransactions As New ListPropertyInfo
		With lstBillToTransactions
			.Name = "BillToTransactions"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Bill To Transactions"
			.Description = "This list property displays the bill to transactions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Because the second argument names the target property, a transaction billed to
			' customer A and shipped to customer B appears in A's BillToTransactions and B's
			' ShipToTransactions.
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "BillMasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "BillSubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBillToTransactions)
#End Region

#Region " ShipToTransactions List Property Definition "
		' Same collection as BillToTransactions, but joined through ShipMasterCustomerId and
		' ShipSubCustomerId.
		Dim lstShipToTransactions As New ListPropertyInfo
		With lstShipToTransactions
			.Name = "ShipToTransactions"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship To Transactions"
			.Description = "This list property displays the ship to transactions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARTransactions)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "ShipMasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "ShipSubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipToTransactions)
#End Region

#Region " BillToOrders List Property Definition "
		' Orders whose BillMasterCustomerId and BillSubCustomerId equal this customer's keys.
		' OrdersWithBalances further down uses the same pairs as a Lookup.
		Dim lstBillToOrders As New ListPropertyInfo
		With lstBillToOrders
			.Name = "BillToOrders"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Bill To Orders"
			.Description = "This list property displays the bill to orders."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "BillMasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "BillSubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBillToOrders)
#End Region

#Region " ShipToOrders List Property Definition "
		' Orders shipped to this customer, matched through ShipMasterCustomerId and
		' ShipSubCustomerId.
		Dim lstShipToOrders As New ListPropertyInfo
		With lstShipToOrders
			.Name = "ShipToOrders"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship To Orders"
			.Description = "This list property displays the ship to orders."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "ShipMasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "ShipSubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipToOrders)
#End Region

#Region " AdvertisingAgencyCustomer List Property Definition "
		' One-to-one over IAdvertisingAgencyCustomers. AdvertisingAgencyCustomers further down
		' uses the same collection and pairs as a one-to-many list.
		Dim lstAdvertisingAgencyCustomer As New ListPropertyInfo
		With lstAdvertisingAgencyCustomer
			.Name = "AdvertisingAgencyCustomer"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Agency Customer"
			.Description = "This list property displays the advertising agency customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingAgencyCustomer)
#End Region

#Region " AdvertisingCustomer List Property Definition "
		' One-to-one counterpart of the one-to-many AdvertisingCustomers list defined later, with
		' the same collection and pairs.
		Dim lstAdvertisingCustomer As New ListPropertyInfo
		With lstAdvertisingCustomer
			.Name = "AdvertisingCustomer"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Customer"
			.Description = "This list property displays the advertising customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingCustomer)
#End Region

#Region " AdvertisingCustomerCompetitorAds List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstAdvertisingCustomerCompetitorAds As New ListPropertyInfo
		With lstAdvertisingCustomerCompetitorAds
			.Name = "AdvertisingCustomerCompetitorAds"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Customer Competitor Ads"
			.Description = "This list property displays the advertising customer competitor ads."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingCustomerCompetitorAds)
#End Region

#Region " SegmentControls List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstSegmentControls As New ListPropertyInfo
		With lstSegmentControls
			.Name = "SegmentControls"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Segment Controls"
			.Description = "This list property displays the segment controls."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentControls)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSegmentControls)
#End Region

#Region " SegmentMembers List Property Definition "
		' Its collection and pairs match OrgUnitCustomerSegmentMembers further down.
		Dim lstSegmentMembers As New ListPropertyInfo
		With lstSegmentMembers
			.Name = "SegmentMembers"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Segment Members"
			.Description = "This list property displays the segment members."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSegmentMembers)
#End Region

#Region " MeetingProductLocations List Property Definition "
		' Target from the MeetingInfo namespace, keyed on the customer pair.
		Dim lstMeetingProductLocations As New ListPropertyInfo
		With lstMeetingProductLocations
			.Name = "MeetingProductLocations"
			.Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingProductLocations)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Meeting Product Locations"
			.Description = "This list property displays the meeting product locations."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingProductLocations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMeetingProductLocations)
#End Region

#Region " OrderSalesRepCustomers List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstOrderSalesRepCustomers As New ListPropertyInfo
		With lstOrderSalesRepCustomers
			.Name = "OrderSalesRepCustomers"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Sales Rep Customers"
			.Description = "This list property displays the order sales rep customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderSalesRepCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderSalesRepCustomers)
#End Region

#Region " Transcripts List Property Definition "
		' Target from the TranscriptInfo namespace, keyed on the customer pair.
		Dim lstTranscripts As New ListPropertyInfo
		With lstTranscripts
			.Name = "Transcripts"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcripts"
			.Description = "This list property displays the transcripts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscripts)
#End Region

#Region " ProductRelationships List Property Definition "
		' A view-list target, separate from Relationships.
		Dim lstProductRelationships As New ListPropertyInfo
		With lstProductRelationships
			.Name = "ProductRelationships"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Product Relationships"
			.Description = "This list property displays the product relationships."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstProductRelationships)
#End Region

#Region " SegmentMemberViewList List Property Definition "
		' Its collection and pairs match NonOrgUnitCustomerSegmentMembers further down.
		Dim lstSegmentMemberViewList As New ListPropertyInfo
		With lstSegmentMemberViewList
			.Name = "SegmentMemberViewList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Segment Member View List"
			.Description = "This list property displays the segment member view list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSegmentMemberViewList)
#End Region

#Region " Coupons List Property Definition "
		' Its collection and pairs match UtilizedCoupons.
		Dim lstCoupons As New ListPropertyInfo
		With lstCoupons
			.Name = "Coupons"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCoupons)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Coupons"
			.Description = "This list property displays the coupons."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCoupons)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCoupons)
#End Region

#Region " PrimaryContactCustomer List Property Definition "
		' Points back at the customer collection itself. PrimaryContactMasterCustomerId and
		' PrimaryContactSubCustomerId on this record select the one customer row whose keys equal
		' them.
		Dim lstPrimaryContactCustomer As New ListPropertyInfo
		With lstPrimaryContactCustomer
			.Name = "PrimaryContactCustomer"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Contact Customer"
			.Description = "This list property displays the primary contact customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' Here the first argument is not this record's key but its stored pointer. If
			' PrimaryContactMasterCustomerId holds 000500 and the sub id holds 0, the list
			' resolves to customer 000500/0.
			.Relationship.Add(New RelationshipPair("PrimaryContactMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("PrimaryContactSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryContactCustomer)
#End Region

#Region " UtilizedCoupons List Property Definition "
		' Defined identically to Coupons apart from name and text.
		Dim lstUtilizedCoupons As New ListPropertyInfo
		With lstUtilizedCoupons
			.Name = "UtilizedCoupons"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCoupons)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Utilized Coupons"
			.Description = "This list property displays the utilized coupons."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCoupons)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstUtilizedCoupons)
#End Region

#Region " SubCustomerList List Property Definition "
		' Only the MasterCustomerId pair is given, so it matches every customer sharing this
		' master id whatever the sub id. Record 000123/0 would see 000123/0, 000123/1 and so on.
		Dim lstSubCustomerList As New ListPropertyInfo
		With lstSubCustomerList
			.Name = "SubCustomerList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Sub Customer List"
			.Description = "This list property displays the sub customer list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubCustomerList)
#End Region

#Region " SubscriptionIssuesFulfillment List Property Definition "
		' Target from the SubscriptionInfo namespace, keyed on the customer pair.
		Dim lstSubscriptionIssuesFulfillment As New ListPropertyInfo
		With lstSubscriptionIssuesFulfillment
			.Name = "SubscriptionIssuesFulfillment"
			.Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Subscription Issues Fulfillment"
			.Description = "This list property displays the subscription issues fulfillment."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSubscriptionIssuesFulfillment)
#End Region

#Region " OrderTransactionAnalysisReceipts List Property Definition "
		' Same collection and pairs as ARReceipts.
		Dim lstOrderTransactionAnalysisReceipts As New ListPropertyInfo
		With lstOrderTransactionAnalysisReceipts
			.Name = "OrderTransactionAnalysisReceipts"
			.Type = GetType(Global.CALNENIX.API.AccountingInfo.IARReceipts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Transaction Analysis Receipts"
			.Description = "This list property displays the order transaction analysis receipts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AccountingInfo.IARReceipts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderTransactionAnalysisReceipts)
#End Region

#Region " CustomerAddressView List Property Definition "
		' A view list of addresses keyed on the customer pair.
		Dim lstCustomerAddressView As New ListPropertyInfo
		With lstCustomerAddressView
			.Name = "CustomerAddressView"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Address View"
			.Description = "This list property displays the customer address view."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerAddressView)
#End Region

#Region " ShipToOrderDetailsHistory List Property Definition "
		' Joins through ShipMasterCustomerId and ShipSubCustomerId, like ShipToOrders, but into an
		' order history view list.
		Dim lstShipToOrderDetailsHistory As New ListPropertyInfo
		With lstShipToOrderDetailsHistory
			.Name = "ShipToOrderDetailsHistory"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderHistoryViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Ship To Order Details History"
			.Description = "This list property displays the ship to order details history."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderHistoryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "ShipMasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "ShipSubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstShipToOrderDetailsHistory)
#End Region

#Region " NonOrgUnitCustomerSegmentMembers List Property Definition "
		' Same collection and pairs as SegmentMemberViewList.
		Dim lstNonOrgUnitCustomerSegmentMembers As New ListPropertyInfo
		With lstNonOrgUnitCustomerSegmentMembers
			.Name = "NonOrgUnitCustomerSegmentMembers"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Non Org Unit Customer Segment Members"
			.Description = "This list property displays the non org unit customer segment members."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstNonOrgUnitCustomerSegmentMembers)
#End Region

#Region " OrgUnitCustomerSegmentMembers List Property Definition "
		' Same collection and pairs as SegmentMembers.
		Dim lstOrgUnitCustomerSegmentMembers As New ListPropertyInfo
		With lstOrgUnitCustomerSegmentMembers
			.Name = "OrgUnitCustomerSegmentMembers"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Org Unit Customer Segment Members"
			.Description = "This list property displays the org unit customer segment members."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrgUnitCustomerSegmentMembers)
#End Region

#Region " COMSubgroupInfo List Property Definition "
		' Another self-reference into the customer collection, driven by the COMSubgroupMasterID
		' and COMSubgroupSubID columns rather than this record's key.
		Dim lstCOMSubgroupInfo As New ListPropertyInfo
		With lstCOMSubgroupInfo
			.Name = "COMSubgroupInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "COM Subgroup Info"
			.Description = "This list property displays the com subgroup info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("COMSubgroupMasterID", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("COMSubgroupSubID", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCOMSubgroupInfo)
#End Region

#Region " Volunteers List Property Definition "
		' Despite the plural name, a one-to-one list: Type ICustomerVolunteer, MaxOccurs 1, and
		' four pairs including organization.
		Dim lstVolunteers As New ListPropertyInfo
		With lstVolunteers
			.Name = "Volunteers"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerVolunteer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Volunteers"
			.Description = "This list property displays the volunteers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerVolunteers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstVolunteers)
#End Region

#Region " TranscriptCustomerCECreditSummary List Property Definition "
		' One-to-many summary rows from a TranscriptInfo view list.
		Dim lstTranscriptCustomerCECreditSummary As New ListPropertyInfo
		With lstTranscriptCustomerCECreditSummary
			.Name = "TranscriptCustomerCECreditSummary"
			.Type = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Transcript Customer CE Credit Summary"
			.Description = "This list property displays the transcript customer ce credit summary."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTranscriptCustomerCECreditSummary)
#End Region

#Region " ApplicationImage List Property Definition "
		' Joined on ImageId alone, so two customers holding the same ImageId resolve to the same
		' image row.
		Dim lstApplicationImage As New ListPropertyInfo
		With lstApplicationImage
			.Name = "ApplicationImage"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationImage)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Application Image"
			.Description = "This list property displays the application image."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationImages)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("ImageId", "ImageId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstApplicationImage)
#End Region

#Region " FundRaisingProspectsAppealViewList List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstFundRaisingProspectsAppealViewList As New ListPropertyInfo
		With lstFundRaisingProspectsAppealViewList
			.Name = "FundRaisingProspectsAppealViewList"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Raising Prospects Appeal View List"
			.Description = "This list property displays the fund raising prospects appeal view list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundRaisingProspectsAppealViewList)
#End Region

#Region " CusMatchingGiftPlanInfo List Property Definition "
		' One-to-many matching gift plans. They are stored apart from the FundRaisingMatching
		' columns above.
		Dim lstCusMatchingGiftPlanInfo As New ListPropertyInfo
		With lstCusMatchingGiftPlanInfo
			.Name = "CusMatchingGiftPlanInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Cus Matching Gift Plan Info"
			.Description = "This list property displays the cus matching gift plan info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCusMatchingGiftPlanInfo)
#End Region

#Region " AdvertisingAgencyCustomers List Property Definition "
		' The one-to-many form of AdvertisingAgencyCustomer, over the same collection and pairs.
		Dim lstAdvertisingAgencyCustomers As New ListPropertyInfo
		With lstAdvertisingAgencyCustomers
			.Name = "AdvertisingAgencyCustomers"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Agency Customers"
			.Description = "This list property displays the advertising agency customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingAgencyCustomers)
#End Region

#Region " AdvertisingCustomers List Property Definition "
		' The one-to-many form of AdvertisingCustomer, over the same collection and pairs.
		Dim lstAdvertisingCustomers As New ListPropertyInfo
		With lstAdvertisingCustomers
			.Name = "AdvertisingCustomers"
			.Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Advertising Customers"
			.Description = "This list property displays the advertising customers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAdvertisingCustomers)
#End Region

#Region " CustomerCreditCardProfiles List Property Definition "
		' One-to-many card profiles, a different collection from CreditCards and SavedCreditCards.
		Dim lstCustomerCreditCardProfiles As New ListPropertyInfo
		With lstCustomerCreditCardProfiles
			.Name = "CustomerCreditCardProfiles"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Credit Card Profiles"
			.Description = "This list property displays the customer credit card profiles."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerCreditCardProfiles)
#End Region

#Region " DCDSendLogs List Property Definition "
		' Target from the DigitalContentDeliveryInfo namespace, keyed on the customer pair.
		Dim lstDCDSendLogs As New ListPropertyInfo
		With lstDCDSendLogs
			.Name = "DCDSendLogs"
			.Type = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "DCD Send Logs"
			.Description = "This list property displays the dcd send logs."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstDCDSendLogs)
#End Region

#Region " CustomerAuditDefaultInfo List Property Definition "
		' One-to-one over four pairs, so at most one audit-default row per customer and
		' organization unit.
		Dim lstCustomerAuditDefaultInfo As New ListPropertyInfo
		With lstCustomerAuditDefaultInfo
			.Name = "CustomerAuditDefaultInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAuditDefault)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Audit Default Info"
			.Description = "This list property displays the customer audit default info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAuditDefaults)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerAuditDefaultInfo)
#End Region

#Region " CustomerPotentialOneClickDuplicates List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstCustomerPotentialOneClickDuplicates As New ListPropertyInfo
		With lstCustomerPotentialOneClickDuplicates
			.Name = "CustomerPotentialOneClickDuplicates"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerPotentialOneclickDuplicates)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Potential One Click Duplicates"
			.Description = "This list property displays the customer potential one click duplicates."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerPotentialOneclickDuplicates)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerPotentialOneClickDuplicates)
#End Region

#Region " CustomerOptIns List Property Definition "
		' One-to-many opt-in rows, separate from the Allow flags above and from
		' GDPRConsentOptInOptOut.
		Dim lstCustomerOptIns As New ListPropertyInfo
		With lstCustomerOptIns
			.Name = "CustomerOptIns"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerOptIns)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Opt Ins"
			.Description = "This list property displays the customer opt ins."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerOptIns)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerOptIns)
#End Region

#Region " Salutations List Property Definition "
		' One-to-many salutation rows, stored apart from the FormalSalutation and
		' InformalSalutation columns.
		Dim lstSalutations As New ListPropertyInfo
		With lstSalutations
			.Name = "Salutations"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSalutations)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Salutations"
			.Description = "This list property displays the salutations."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSalutations)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSalutations)
#End Region

#Region " SavedRelationships List Property Definition "
		' Same collection and pairs as Relationships.
		Dim lstSavedRelationships As New ListPropertyInfo
		With lstSavedRelationships
			.Name = "SavedRelationships"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelationships)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Saved Relationships"
			.Description = "This list property displays the saved relationships."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelationships)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSavedRelationships)
#End Region

#Region " CustomerDisclosures List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstCustomerDisclosures As New ListPropertyInfo
		With lstCustomerDisclosures
			.Name = "CustomerDisclosures"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDisclosures)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Disclosures"
			.Description = "This list property displays the customer disclosures."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerDisclosures)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerDisclosures)
#End Region

#Region " AbstractReviewers List Property Definition "
		' Target from the AbstractInfo namespace, keyed on the customer pair.
		Dim lstAbstractReviewers As New ListPropertyInfo
		With lstAbstractReviewers
			.Name = "AbstractReviewers"
			.Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Abstract Reviewers"
			.Description = "This list property displays the abstract reviewers."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAbstractReviewers)
#End Region

#Region " CommunicationEmergencyContacts List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstCommunicationEmergencyContacts As New ListPropertyInfo
		With lstCommunicationEmergencyContacts
			.Name = "CommunicationEmergencyContacts"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Communication Emergency Contacts"
			.Description = "This list property displays the communication emergency contacts."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCommunicationEmergencyContacts)
#End Region

#Region " CustomerSalesAssignments List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstCustomerSalesAssignments As New ListPropertyInfo
		With lstCustomerSalesAssignments
			.Name = "CustomerSalesAssignments"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSalesAssignments)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Sales Assignments"
			.Description = "This list property displays the customer sales assignments."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSalesAssignments)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerSalesAssignments)
#End Region

#Region " CustomerAbstractStaffRoles List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstCustomerAbstractStaffRoles As New ListPropertyInfo
		With lstCustomerAbstractStaffRoles
			.Name = "CustomerAbstractStaffRoles"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Abstract Staff Roles"
			.Description = "This list property displays the customer abstract staff roles."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerAbstractStaffRoles)
#End Region

#Region " FundEventRegistrants List Property Definition "
		' One-to-many registrants from the FundRaisingInfo namespace.
		Dim lstFundEventRegistrants As New ListPropertyInfo
		With lstFundEventRegistrants
			.Name = "FundEventRegistrants"
			.Type = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Fund Event Registrants"
			.Description = "This list property displays the fund event registrants."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstFundEventRegistrants)
#End Region

#Region " PrimarySearchPostalMap List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstPrimarySearchPostalMap As New ListPropertyInfo
		With lstPrimarySearchPostalMap
			.Name = "PrimarySearchPostalMap"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerPostalMaps)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Search Postal Map"
			.Description = "This list property displays the primary search postal map."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerPostalMaps)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimarySearchPostalMap)
#End Region

#Region " AwardHistory List Property Definition "
		' Target from the AwardInfo namespace, keyed on the customer pair.
		Dim lstAwardHistory As New ListPropertyInfo
		With lstAwardHistory
			.Name = "AwardHistory"
			.Type = GetType(Global.CALNENIX.API.AwardInfo.IAwardCustomerHistoryViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Award History"
			.Description = "This list property displays the award history."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AwardInfo.IAwardCustomerHistoryViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAwardHistory)
#End Region

#Region " Comments List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstComments As New ListPropertyInfo
		With lstComments
			.Name = "Comments"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerComments)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Comments"
			.Description = "This list property displays the comments."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerComments)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstComments)
#End Region

#Region " PrimaryAddress List Property Definition "
		' One-to-one into the same ICustomerAddressDetails collection as AddressDetails, using the
		' same two pairs. Any narrowing to a single row is not expressed in this schema.
		Dim lstPrimaryAddress As New ListPropertyInfo
		With lstPrimaryAddress
			.Name = "PrimaryAddress"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Address"
			.Description = "This list property displays the primary address."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryAddress)
#End Region

#Region " PrimaryPhoneRecord List Property Definition "
		' First of five one-to-one lists typed ICustomerCommunication over ICustomerCommunications
		' (phone, fax, email, web, mobile). All five use only the two customer pairs.
		Dim lstPrimaryPhoneRecord As New ListPropertyInfo
		With lstPrimaryPhoneRecord
			.Name = "PrimaryPhoneRecord"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunication)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Phone Record"
			.Description = "This list property displays the primary phone record."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryPhoneRecord)
#End Region

#Region " PrimaryFaxRecord List Property Definition "
		' Same definition as PrimaryPhoneRecord apart from name and text.
		Dim lstPrimaryFaxRecord As New ListPropertyInfo
		With lstPrimaryFaxRecord
			.Name = "PrimaryFaxRecord"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunication)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Fax Record"
			.Description = "This list property displays the primary fax record."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryFaxRecord)
#End Region

#Region " PrimaryEmailRecord List Property Definition "
		' Defined like the other single communication records. It is separate from the
		' PrimaryEmailAddress text column.
		Dim lstPrimaryEmailRecord As New ListPropertyInfo
		With lstPrimaryEmailRecord
			.Name = "PrimaryEmailRecord"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunication)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Email Record"
			.Description = "This list property displays the primary email record."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryEmailRecord)
#End Region

#Region " PrimaryWebRecord List Property Definition "
		' Same pairs and collection as the other communication records.
		Dim lstPrimaryWebRecord As New ListPropertyInfo
		With lstPrimaryWebRecord
			.Name = "PrimaryWebRecord"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunication)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Web Record"
			.Description = "This list property displays the primary web record."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryWebRecord)
#End Region

#Region " MobilePhoneRecord List Property Definition "
		' The fifth ICustomerCommunication one-to-one list.
		Dim lstMobilePhoneRecord As New ListPropertyInfo
		With lstMobilePhoneRecord
			.Name = "MobilePhoneRecord"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunication)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Mobile Phone Record"
			.Description = "This list property displays the mobile phone record."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCommunications)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstMobilePhoneRecord)
#End Region

#Region " ConstituentRoles List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstConstituentRoles As New ListPropertyInfo
		With lstConstituentRoles
			.Name = "ConstituentRoles"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerConstituentRoles)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Constituent Roles"
			.Description = "This list property displays the constituent roles."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerConstituentRoles)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstConstituentRoles)
#End Region

#Region " PrimaryFamilyContactInfo List Property Definition "
		' A self-reference driven by PrimaryFamilyContactMasterCustomerId and
		' PrimaryFamilyContactSubCustomerId. It selects at most one customer row.
		Dim lstPrimaryFamilyContactInfo As New ListPropertyInfo
		With lstPrimaryFamilyContactInfo
			.Name = "PrimaryFamilyContactInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Primary Family Contact Info"
			.Description = "This list property displays the primary family contact info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("PrimaryFamilyContactMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("PrimaryFamilyContactSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstPrimaryFamilyContactInfo)
#End Region

#Region " Alert List Property Definition "
		' One-to-one over four pairs, so at most one alert per customer and organization unit.
		Dim lstAlert As New ListPropertyInfo
		With lstAlert
			.Name = "Alert"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAlert)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Alert"
			.Description = "This list property displays the alert."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAlerts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAlert)
#End Region

#Region " AbstractSubmissions List Property Definition "
		' Target from the AbstractInfo namespace, keyed on the customer pair.
		Dim lstAbstractSubmissions As New ListPropertyInfo
		With lstAbstractSubmissions
			.Name = "AbstractSubmissions"
			.Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Abstract Submissions"
			.Description = "This list property displays the abstract submissions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAbstractSubmissions)
#End Region

#Region " AbstractReviewerSubmissions List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstAbstractReviewerSubmissions As New ListPropertyInfo
		With lstAbstractReviewerSubmissions
			.Name = "AbstractReviewerSubmissions"
			.Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewerSubmissionsViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Abstract Reviewer Submissions"
			.Description = "This list property displays the abstract reviewer submissions."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewerSubmissionsViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAbstractReviewerSubmissions)
#End Region

#Region " CustomerBalance List Property Definition "
		' One-to-one over four pairs, so the balance row is matched per organization unit as well
		' as per customer.
		Dim lstCustomerBalance As New ListPropertyInfo
		With lstCustomerBalance
			.Name = "CustomerBalance"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerBalanceInfo)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Balance"
			.Description = "This list property displays the customer balance."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerBalanceInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerBalance)
#End Region

#Region " CustomerScore List Property Definition "
		' One-to-one over the two customer keys only, unlike CustomerBalance.
		Dim lstCustomerScore As New ListPropertyInfo
		With lstCustomerScore
			.Name = "CustomerScore"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Score"
			.Description = "This list property displays the customer score."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerScoreInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerScore)
#End Region

#Region " WebBillMeUser List Property Definition "
		' One-to-one over four pairs into IWebUserBillmes, with the organization pairs listed
		' first.
		Dim lstWebBillMeUser As New ListPropertyInfo
		With lstWebBillMeUser
			.Name = "WebBillMeUser"
			.Type = GetType(Global.CALNENIX.API.WebInfo.IWebUserBillme)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Web Bill Me User"
			.Description = "This list property displays the web bill me user."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.WebInfo.IWebUserBillmes)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstWebBillMeUser)
#End Region

#Region " Biography List Property Definition "
		' One-to-one: Type ICustomerBiography, target ICustomerBiographies, MaxOccurs 1.
		Dim lstBiography As New ListPropertyInfo
		With lstBiography
			.Name = "Biography"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerBiography)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Biography"
			.Description = "This list property displays the biography."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerBiographies)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstBiography)
#End Region

#Region " SocialScoreList List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstSocialScoreList As New ListPropertyInfo
		With lstSocialScoreList
			.Name = "SocialScoreList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSocialScores)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Social Score List"
			.Description = "This list property displays the social score list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerSocialScores)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSocialScoreList)
#End Region

#Region " TaxExemptInfoList List Property Definition "
		' One-to-many rows, stored apart from the TaxExemptId column.
		Dim lstTaxExemptInfoList As New ListPropertyInfo
		With lstTaxExemptInfoList
			.Name = "TaxExemptInfoList"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Tax Exempt Info List"
			.Description = "This list property displays the tax exempt info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstTaxExemptInfoList)
#End Region

#Region " CustomerEFTInfo List Property Definition "
		' Type and target are the same list interface, as with the other one-to-many entries.
		Dim lstCustomerEFTInfo As New ListPropertyInfo
		With lstCustomerEFTInfo
			.Name = "CustomerEFTInfo"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerEftInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer EFT Info"
			.Description = "This list property displays the customer eft info."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerEftInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerEFTInfo)
#End Region

#Region " AllEmpActivities List Property Definition "
		' The fourth ICustomerActivities list, identical in pairs to Activities.
		Dim lstAllEmpActivities As New ListPropertyInfo
		With lstAllEmpActivities
			.Name = "AllEmpActivities"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "All Emp Activities"
			.Description = "This list property displays the all emp activities."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstAllEmpActivities)
#End Region

#Region " SavedCreditCards List Property Definition "
		' A view list of card details, different from the CreditCards collection.
		Dim lstSavedCreditCards As New ListPropertyInfo
		With lstSavedCreditCards
			.Name = "SavedCreditCards"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Saved Credit Cards"
			.Description = "This list property displays the saved credit cards."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstSavedCreditCards)
#End Region

#Region " CustomerScoreRollup List Property Definition "
		' One-to-one, joined on the two customer keys.
		Dim lstCustomerScoreRollup As New ListPropertyInfo
		With lstCustomerScoreRollup
			.Name = "CustomerScoreRollup"
			.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Customer Score Rollup"
			.Description = "This list property displays the customer score rollup."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCustomerScoreRollup)
#End Region

#Region " GDPRConsentOptInOptOut List Property Definition "
		' One-to-many, keyed on the customer pair.
		Dim lstGDPRConsentOptInOptOut As New ListPropertyInfo
		With lstGDPRConsentOptInOptOut
			.Name = "GDPRConsentOptInOptOut"
			.Type = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "GDPR Consent Opt In Opt Out"
			.Description = "This list property displays the gdpr consent opt in opt out."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstGDPRConsentOptInOptOut)
#End Region

#Region " OrdersWithBalances List Property Definition "
		' A Lookup using the same Bill pairs and collection as BillToOrders. The schema itself
		' states no balance condition.
		Dim lstOrdersWithBalances As New ListPropertyInfo
		With lstOrdersWithBalances
			.Name = "OrdersWithBalances"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Orders With Balances"
			.Description = "This list property displays the orders with balances."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "BillMasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "BillSubCustomerId", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrdersWithBalances)
#End Region

#Region " CommitteeMembers List Property Definition "
		' Maps this customer's keys onto CommitteeMasterCustomer and CommitteeSubCustomer in the
		' target, so it lists the members of the committee that this customer record represents.
		Dim lstCommitteeMembers As New ListPropertyInfo
		With lstCommitteeMembers
			.Name = "CommitteeMembers"
			.Type = GetType(Global.CALNENIX.API.CommitteeInfo.ICommitteeMembers)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Committee Members"
			.Description = "This list property displays the committee members."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CommitteeInfo.ICommitteeMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "CommitteeMasterCustomer", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "CommitteeSubCustomer", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCommitteeMembers)
#End Region

#Region " CommitteeStructureMasters List Property Definition "
		' Joined through CommitteeMasterCustomer and CommitteeSubCustomer, like CommitteeMembers.
		Dim lstCommitteeStructureMasters As New ListPropertyInfo
		With lstCommitteeStructureMasters
			.Name = "CommitteeStructureMasters"
			.Type = GetType(Global.CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Committee Structure Masters"
			.Description = "This list property displays the committee structure masters."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "CommitteeMasterCustomer", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "CommitteeSubCustomer", True, ValuePropogationFlags.None))
			.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstCommitteeStructureMasters)
#End Region

#Region " OrderDetailCCInfoList List Property Definition "
		Dim lstOrderDetailCCInfoList As New ListPropertyInfo
		With lstOrderDetailCCInfoList
			.Name = "OrderDetailCCInfoList"
			.Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailCCInfoList)
			.PropertyType = PropertyTypeEnum.ListProperty
			.Caption = "Order Detail CC Info List"
			.Description = "This list property displays the order detail cc info list."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderDetailCCInfoList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		objSchema.Add(lstOrderDetailCCInfoList)
#End Region

		' The finished schema is added only here, after every property and list has been attached,
		' so anything reading Me.Schemas afterwards sees the complete definition.
		Me.Schemas.Add(objSchema)
	End Sub

End Class

End Namespace
