' Maps every column of the CUS_FORMATTED_ADDRESS_VW view onto a property of this list by building
' one ISchema inside the InitializeSchema override. Control runs straight through with no branches
' or loops: the schema header is set, then each property info is created, filled inside a With
' block and passed to newSchema.Add, and the finished schema goes to Schemas.Add last. The values
' read from outside are _ListInterface for the schema name, CustomerIDLength for the two
' customer-ID lengths, and the server date for the AddedOn default, all read once while the schema
' is built. The schema carries the three-part key, per-column lengths, numeric ranges, case and
' padding rules, Boolean defaults and code-type parameters.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    Partial Public Class CustomerFormattedAddressViewList
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerFormattedAddressViewList


#Region "Auto-Generated"

        ''' <summary>
        ''' Builds the single schema that maps this list onto the customer formatted-address view.
        ''' For each column it sets the property name, the column read, the .NET type, caption and
        ''' description, limits, capitalization and defaults. Three columns also get a key order.
        ''' Each property info is filled in completely before it is added to the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' A fresh schema is created on each call; none of the settings below come from an
            ' earlier schema.
            Dim newSchema As ISchema = New CALNENIX.API.Core.Schema()
            ' The schema name is the namespace-qualified full name of _ListInterface. Moving or
            ' renaming that interface changes the name this schema carries.
            newSchema.Name = _ListInterface.FullName
            ' ItemCaption is the spaced, readable label for one item. It is set apart from Name
            ' and TableName, so rewording it changes neither the schema's name nor the view it
            ' maps to.
            newSchema.ItemCaption = "Customer Formatted Address View"
            ' Every ColumnName below names a column of this database object, so this string has to
            ' name the view they belong to.
            newSchema.TableName = "CUS_FORMATTED_ADDRESS_VW"
            ' Marked as a view rather than a table. The properties below describe the columns the
            ' view returns.
            newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' Address Validation Owner Master Customer Property
            Dim addressValidationOwnerMasterCustomer As New StringValuePropertyInfo()
            ' Every block follows the same three steps: create the info object, set its fields
            ' inside With, then Add it. Inside this With a leading dot refers to
            ' addressValidationOwnerMasterCustomer only, so a copied block whose With still names
            ' the old variable would overwrite that object's settings instead of configuring the
            ' new one.
            With addressValidationOwnerMasterCustomer
                ' Name is the property the list exposes. Renaming it leaves ColumnName untouched,
                ' so the view mapping survives, but Caption and the block's heading comment keep
                ' the old wording until they are edited as well.
                .Name = "AddressValidationOwnerMasterCustomer"
                ' Name is the property name and ColumnName is the view column. They differ here,
                ' so renaming one does not rename the other. ColumnName is the string that has to
                ' match the view.
                .ColumnName = "ADR_OWNER_MAST_CUST"
                ' Type and the info class agree: a StringValuePropertyInfo carries
                ' GetType(String). The same pairing holds throughout: Long with
                ' LongValuePropertyInfo, Integer with IntegerValuePropertyInfo, Decimal, Date and
                ' Boolean with their own classes, and AppCode with CodePropertyInfo. Changing one
                ' half of a pair without the other leaves the two settings describing different
                ' types.
                .Type = GetType(String)
                ' ValueProperty marks a column held as a plain value. Only the code columns at the
                ' end of the method switch to CodeProperty, and those also change Type to AppCode
                ' and add a Type parameter.
                .PropertyType = PropertyTypeEnum.ValueProperty
                ' Caption is the spaced form of Name here. This method sets it but never reads it
                ' back or compares it with Name, so the two can drift apart when only one is
                ' edited.
                .Caption = "Address Validation Owner Master Customer"
                ' Descriptions follow a fixed form: value properties read "This value property
                ' displays" or "allows setting", and code properties read "This code property
                ' displays".
                .Description = "This value property displays the address validation owner master customer."
                ' IsValueType is set True on every property info in this schema, whatever its .NET
                ' Type, String and AppCode included. So this flag is not the .NET split between
                ' value types and reference types, under which String is a reference type.
                .IsValueType = True
                ' Key position 1 of a three-part key, in this order: owner master customer, owner
                ' sub customer, customer address id. Only these three properties set KeyPosition.
                ' MasterCustomerId and SubCustomerId further down are therefore not key parts,
                ' even though they are required.
                .KeyPosition = 1
                ' 8000 is the limit given to the plain "varchar" columns in this schema. Columns
                ' with named type refs set smaller limits: ADDRESS_LINE and FULL_NAME 80,
                ' ADDRESS_CITY 40, POSTAL_CODE 15, COUNTRY_CODE 5.
                .MaxLength = 8000
                ' Every property in this schema is given AccessModifiers.Public. No block chooses
                ' another level, so a new column copied from any block starts out public too.
                .AccessModifier = AccessModifiers.Public
                ' TypeRef is a plain string literal. The compiler cannot catch a misspelling here
                ' as it would for an enum member such as PropertyTypeEnum.ValueProperty, so a typo
                ' compiles without warning.
                .TypeRef = "varchar"
            End With
            ' Properties are passed to newSchema.Add in source order, starting with the three key
            ' columns. Each local variable is used once and is not touched again after its Add.
            newSchema.Add(addressValidationOwnerMasterCustomer)

            ' Address Validation Owner Sub Customer Property
            Dim addressValidationOwnerSubCustomer As New StringValuePropertyInfo()
            ' Same create, With, Add pattern as the owner master customer. The two owner columns
            ' differ only in names, captions, description text and key position.
            With addressValidationOwnerSubCustomer
                .Name = "AddressValidationOwnerSubCustomer"
                ' This owner sub customer column is a String. SubCustomerId further down is an
                ' Integer limited to ±999.
                .ColumnName = "ADR_OWNER_SUB_CUST"
                ' Kept as a String, so key values compare as text: "0" and "00" are different
                ' strings. SubCustomerId, an Integer, would hold both as the number 0.
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Validation Owner Sub Customer"
                .Description = "This value property displays the address validation owner sub customer."
                .IsValueType = True
                ' Key position 2, between the owner master customer and the customer address id.
                ' Like position 1, it does not set IsRequired; a key position by itself does not
                ' mark a column as required.
                .KeyPosition = 2
                ' The generic varchar limit again. KeyPosition sets no length of its own, so this
                ' key part may be as wide as any plain text column.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            ' After this Add the first two key positions are in the schema. Position 3 is added
            ' straight after, so the whole key goes in before any other column.
            newSchema.Add(addressValidationOwnerSubCustomer)

            ' Customer Address Id Property
            Dim customerAddressId As New LongValuePropertyInfo()
            ' The one numeric key part uses the Long info class, since its twelve-digit range runs
            ' past Integer's maximum of 2,147,483,647.
            With customerAddressId
                .Name = "CustomerAddressId"
                .ColumnName = "CUS_ADDRESS_ID"
                ' GetType(Long) fits the bounds set below. An Integer could hold at most ten
                ' digits, so 999999999999 would not fit in one.
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Address Id"
                .Description = "This value property displays the customer address ID."
                .IsValueType = True
                ' Of the two Long properties, only this one sets IsRequired. ImageId further down
                ' shares its range and its NUMERIC_ID type ref but leaves IsRequired unset.
                .IsRequired = True
                ' Key position 3, and the only key part flagged as required.
                .KeyPosition = 3
                ' Up to twelve digits either side of zero: 999999999999 is accepted, 1000000000000
                ' (thirteen digits) is out of range. The L suffix makes these Long literals. Both
                ' bounds fit easily inside a Long, whose maximum is about 9.2 × 10^18.
                .MinValue = -999999999999L
                ' Worked bound: 123456789012 has twelve digits and lies inside the range.
                ' -999999999999 is the lowest value inside it, and -1000000000000 falls below
                ' MinValue.
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                ' NUMERIC_ID is shared with ImageId. Both blocks set the same ±999999999999 bounds
                ' themselves, so changing the bounds in one block leaves the other unchanged.
                .TypeRef = "NUMERIC_ID"
            End With
            ' No property added after this one sets KeyPosition. Every later column, required or
            ' not, stays outside the key.
            newSchema.Add(customerAddressId)

            ' Company Name Property
            Dim companyName As New StringValuePropertyInfo()
            With companyName
                .Name = "CompanyName"
                ' COMPANY_NAME has the 80-character limit of the address lines but the FULL_NAME
                ' type ref. The type ref and the length are separate settings, so changing one
                ' leaves the other as it is.
                .ColumnName = "COMPANY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Company Name"
                .Description = "This value property displays the company name."
                .IsValueType = True
                ' 80 characters is the limit shared by the FULL_NAME and ADDRESS_LINE columns.
                ' These are company name, attention line, personal line, job title, mail stop, the
                ' four address lines, formal salutation and primary job title.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                ' FULL_NAME is used by two properties here, CompanyName and FormalSalutation, and
                ' both give MaxLength 80.
                .TypeRef = "FULL_NAME"
            End With
            newSchema.Add(companyName)

            ' Attention Line Property
            Dim attentionLine As New StringValuePropertyInfo()
            With attentionLine
                .Name = "AttentionLine"
                ' ATTENTION_LINE is the first ADDRESS_LINE column. Each ADDRESS_LINE block writes
                ' MaxLength 80 itself, so a new limit has to be typed into every such block, not
                ' just one.
                .ColumnName = "ATTENTION_LINE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Attention Line"
                .Description = "This value property displays the attention line."
                .IsValueType = True
                ' Example: an 80-character attention line is within MaxLength, and an 81-character
                ' one exceeds it by one.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(attentionLine)

            ' Personal Line Property
            Dim personalLine As New StringValuePropertyInfo()
            With personalLine
                .Name = "PersonalLine"
                ' Personal line uses the same ADDRESS_LINE settings as the attention line:
                ' optional, 80 characters, no case rule.
                .ColumnName = "PERSONAL_LINE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Personal Line"
                .Description = "This value property displays the personal line."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(personalLine)

            ' Job Title Property
            Dim jobTitle As New StringValuePropertyInfo()
            With jobTitle
                .Name = "JobTitle"
                ' JobTitle and PrimaryJobTitle further down are separate view columns with
                ' identical settings: optional, 80 characters, ADDRESS_LINE. Editing one block
                ' leaves the other unchanged.
                .ColumnName = "JOB_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Job Title"
                .Description = "This value property displays the job title."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(jobTitle)

            ' Mail Stop Property
            Dim mailStop As New StringValuePropertyInfo()
            With mailStop
                .Name = "MailStop"
                ' MailStop is typed ADDRESS_LINE like the street lines, so it gets the same
                ' 80-character limit and no case rule.
                .ColumnName = "MAIL_STOP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Mail Stop"
                .Description = "This value property displays the mail stop."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(mailStop)

            ' Address 1 Property
            Dim address1 As New StringValuePropertyInfo()
            ' Address1 to Address4 are four separate 80-character columns. Nothing in this schema
            ' limits their combined length.
            With address1
                .Name = "Address1"
                ' ADDRESS_1 is optional like the other three street lines. No address line sets
                ' IsRequired, while CountryCode below does.
                .ColumnName = "ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 1"
                .Description = "This value property displays the first line of the address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(address1)

            ' Address 2 Property
            Dim address2 As New StringValuePropertyInfo()
            With address2
                .Name = "Address2"
                ' Second street line, configured the same as the first apart from names and text.
                .ColumnName = "ADDRESS_2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 2"
                .Description = "This value property displays the second line of the address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(address2)

            ' Address 3 Property
            Dim address3 As New StringValuePropertyInfo()
            With address3
                .Name = "Address3"
                ' Third street line, same settings as ADDRESS_1 and ADDRESS_2.
                .ColumnName = "ADDRESS_3"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 3"
                .Description = "This value property displays the third line of the address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(address3)

            ' Address 4 Property
            Dim address4 As New StringValuePropertyInfo()
            With address4
                .Name = "Address4"
                ' Fourth and last street line. After it come the locality columns: city, state,
                ' postal code and country.
                .ColumnName = "ADDRESS_4"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 4"
                .Description = "This value property displays the fourth line of the address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(address4)

            ' City Property
            Dim city As New StringValuePropertyInfo()
            With city
                .Name = "City"
                ' Example for the limit set below: a 40-character city name fits MaxLength, and a
                ' 41-character one exceeds it.
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "City"
                .Description = "This value property displays the city."
                .IsValueType = True
                .MaxLength = 40
                ' City, State, County and LastName share this capitalization rule. The rule itself
                ' decides how each word is cased.
                .Capitalization = CapitalizationRuleEnum.FirstCharCapAllWordsExceptConjunctions
                .AccessModifier = AccessModifiers.Public
                ' ADDRESS_CITY is shared by City, State and County, and each of the three blocks
                ' repeats the 40-character limit and the same capitalization rule.
                .TypeRef = "ADDRESS_CITY"
            End With
            newSchema.Add(city)

            ' State Property
            Dim state As New StringValuePropertyInfo()
            ' State has the same ADDRESS_CITY type ref, 40-character limit and capitalization rule
            ' as City and County.
            With state
                .Name = "State"
                ' STATE is free text of up to 40 characters, not a code column. No fixed list or
                ' fixed length is set for it in this schema.
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "State"
                .Description = "This value property displays the customer's state."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.FirstCharCapAllWordsExceptConjunctions
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            newSchema.Add(state)

            ' Postal Code Property
            Dim postalCode As New StringValuePropertyInfo()
            With postalCode
                .Name = "PostalCode"
                ' Postal codes are held as String, so a value that begins with 0 keeps that digit.
                ' A numeric type would drop it.
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Postal Code"
                .Description = "This value property displays the postal code."
                .IsValueType = True
                ' Postal codes may be up to 15 characters. Unlike CountryCode, no capitalization
                ' rule is set.
                .MaxLength = 15
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "POSTAL_CODE"
            End With
            newSchema.Add(postalCode)

            ' Country Code Property
            Dim countryCode As New StringValuePropertyInfo()
            With countryCode
                .Name = "CountryCode"
                ' COUNTRY_CODE is the only required column among the address parts, and it also
                ' has the smallest limit of them.
                .ColumnName = "COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Country Code"
                .Description = "This value property displays the country code."
                .IsValueType = True
                ' The country code is required, at most 5 characters, and upper-cased. It is the
                ' only address-part column marked as required.
                .IsRequired = True
                .MaxLength = 5
                ' UpperCase is set on six properties: CountryCode, MasterCustomerId,
                ' MergedToMasterCustomer, DefaultLanguageCode, AddedBy and ChangedBy. No other
                ' property uses it.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                ' COUNTRY_CODE names both the column and the type ref. These are two separate
                ' strings, so renaming the column does not change the type ref.
                .TypeRef = "COUNTRY_CODE"
            End With
            newSchema.Add(countryCode)

            ' Country Description Property
            Dim countryDescription As New StringValuePropertyInfo()
            With countryDescription
                .Name = "CountryDescription"
                ' The view column shortens the word to DESCR, and the property spells out
                ' Description.
                .ColumnName = "COUNTRY_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Country Description"
                .Description = "This value property displays the country description."
                .IsValueType = True
                ' CountryDescription sits beside CountryCode but keeps none of its rules: it is
                ' not required, has no case rule and takes the generic 8000 varchar limit.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(countryDescription)

            ' Short Address Property
            Dim shortAddress As New StringValuePropertyInfo()
            With shortAddress
                ' ShortAddress, AddressLabel and the six Formatted columns that follow are all
                ' optional 8000-character varchar strings with no case rule.
                .Name = "ShortAddress"
                ' This ColumnName is written in mixed case, like Formatted_DetailInternal,
                ' CusMastSubID and the caption columns further down. It is the string matched
                ' against the view, so its spelling is kept as it stands.
                .ColumnName = "Short_Address"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Short Address"
                .Description = "This value property displays the short address."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(shortAddress)

            ' Address Label Property
            Dim addressLabel As New StringValuePropertyInfo()
            With addressLabel
                .Name = "AddressLabel"
                ' ADDRESS_LABEL is upper case like most columns, while the Formatted columns
                ' around it use mixed case.
                .ColumnName = "ADDRESS_LABEL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Label"
                .Description = "This value property displays the address label."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(addressLabel)

            ' Formatted Detailinternal Property
            Dim formattedDetailinternal As New StringValuePropertyInfo()
            With formattedDetailinternal
                ' Name keeps a lower-case "internal", while ColumnName writes "Internal" with a
                ' capital. The two strings are set one by one, so each has to be edited on its
                ' own.
                .Name = "FormattedDetailinternal"
                .ColumnName = "Formatted_DetailInternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formatted Detailinternal"
                .Description = "This value property displays the formatted Detailinternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(formattedDetailinternal)

            ' Formatted Detailexternal Property
            Dim formattedDetailexternal As New StringValuePropertyInfo()
            With formattedDetailexternal
                ' Same pattern as the internal detail column, with External in the column name and
                ' "external" in the property name.
                .Name = "FormattedDetailexternal"
                .ColumnName = "Formatted_DetailExternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formatted Detailexternal"
                .Description = "This value property displays the formatted Detailexternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(formattedDetailexternal)

            ' Formatted Detaildirexternal Property
            Dim formattedDetaildirexternal As New StringValuePropertyInfo()
            With formattedDetaildirexternal
                ' DirExternal in the column becomes "direxternal" in the property name. The letter
                ' case of Name has no bearing on the view column it reads.
                .Name = "FormattedDetaildirexternal"
                .ColumnName = "Formatted_DetailDirExternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formatted Detaildirexternal"
                .Description = "This value property displays the formatted Detaildirexternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(formattedDetaildirexternal)

            ' Formatted Addressinternal Property
            Dim formattedAddressinternal As New StringValuePropertyInfo()
            With formattedAddressinternal
                .Name = "FormattedAddressinternal"
                ' The three Formatted_Address columns repeat the Formatted_Detail trio: Internal,
                ' External and DirExternal, each optional and 8000 characters.
                .ColumnName = "Formatted_AddressInternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formatted Addressinternal"
                .Description = "This value property displays the formatted interal address."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(formattedAddressinternal)

            ' Formatted Addressexternal Property
            Dim formattedAddressexternal As New StringValuePropertyInfo()
            With formattedAddressexternal
                .Name = "FormattedAddressexternal"
                ' External address column, paired with Formatted_DetailExternal above under the
                ' same varchar settings.
                .ColumnName = "Formatted_AddressExternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formatted Addressexternal"
                .Description = "This value property displays the formatted external address."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(formattedAddressexternal)

            ' Formatted Addressdirexternal Property
            Dim formattedAddressdirexternal As New StringValuePropertyInfo()
            With formattedAddressdirexternal
                .Name = "FormattedAddressdirexternal"
                ' Last of the six Formatted columns. From here on the postal and district columns
                ' follow.
                .ColumnName = "Formatted_AddressDirExternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formatted Addressdirexternal"
                .Description = "This value property displays the formatted external address dir."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(formattedAddressdirexternal)

            ' Postal Carrier Route Property
            Dim postalCarrierRoute As New StringValuePropertyInfo()
            With postalCarrierRoute
                .Name = "PostalCarrierRoute"
                ' Carrier route and delivery point are plain 8000-character strings. No format or
                ' narrower length is set for either.
                .ColumnName = "POSTAL_CARRIER_ROUTE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Postal Carrier Route"
                .Description = "This value property displays the postal carrier route."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(postalCarrierRoute)

            ' Postal Delivery Point Property
            Dim postalDeliveryPoint As New StringValuePropertyInfo()
            With postalDeliveryPoint
                .Name = "PostalDeliveryPoint"
                ' Delivery point is held as text, not as a number, with the same settings as the
                ' carrier route.
                .ColumnName = "POSTAL_DELIVERY_POINT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Postal Delivery Point"
                .Description = "This value property displays the postal delivery point."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(postalDeliveryPoint)

            ' County Property
            Dim county As New StringValuePropertyInfo()
            With county
                .Name = "County"
                ' County uses ADDRESS_CITY, 40 characters and the same capitalization rule as City
                ' and State, although it is added after the postal columns.
                .ColumnName = "COUNTY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "County"
                .Description = "This value property displays the county."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.FirstCharCapAllWordsExceptConjunctions
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            newSchema.Add(county)

            ' Congressional District Property
            Dim congressionalDistrict As New StringValuePropertyInfo()
            With congressionalDistrict
                .Name = "CongressionalDistrict"
                ' The five district columns (congressional, school, commission, ward, assembly)
                ' share identical settings apart from names and text: optional, varchar, 8000
                ' characters.
                .ColumnName = "CONGRESSIONAL_DISTRICT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Congressional District"
                .Description = "This value property displays the congressional district."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(congressionalDistrict)

            ' School District Property
            Dim schoolDistrict As New StringValuePropertyInfo()
            With schoolDistrict
                .Name = "SchoolDistrict"
                ' School district, same settings as the other district columns.
                .ColumnName = "SCHOOL_DISTRICT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "School District"
                .Description = "This value property displays the customer's school district."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(schoolDistrict)

            ' Commission District Property
            Dim commissionDistrict As New StringValuePropertyInfo()
            With commissionDistrict
                .Name = "CommissionDistrict"
                ' Commission district, same settings as the other district columns.
                .ColumnName = "COMMISSION_DISTRICT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Commission District"
                .Description = "This value property displays the commission district."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(commissionDistrict)

            ' Ward District Property
            Dim wardDistrict As New StringValuePropertyInfo()
            With wardDistrict
                .Name = "WardDistrict"
                ' Ward district, same settings as the other district columns.
                .ColumnName = "WARD_DISTRICT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ward District"
                .Description = "This value property displays the ward district."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(wardDistrict)

            ' Assembly District Property
            Dim assemblyDistrict As New StringValuePropertyInfo()
            With assemblyDistrict
                .Name = "AssemblyDistrict"
                ' Last of the district columns. After it come the YES_NO flags, starting with the
                ' address-role flags.
                .ColumnName = "ASSEMBLY_DISTRICT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Assembly District"
                .Description = "This value property displays the assembly distrit."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(assemblyDistrict)

            ' APFlag Property
            Dim apFlag As New BooleanValuePropertyInfo()
            ' First Boolean flag. Of the 25 Boolean properties in this schema, twelve default to
            ' True, eight default to False, and the five publish flags set no default.
            With apFlag
                .Name = "APFlag"
                .ColumnName = "AP_FLAG"
                ' Every Boolean property here pairs BooleanValuePropertyInfo, GetType(Boolean) and
                ' TypeRef YES_NO.
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "AP Flag"
                .Description = "This value property allows setting the AP flag."
                .IsValueType = True
                ' The address-role flags AP, ship-to and bill-to all default to True.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                ' TypeRef YES_NO is recorded next to the .NET Type Boolean: one names the column's
                ' declared type, the other the property's .NET type.
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(apFlag)

            ' Ship To Flag Property
            Dim shipToFlag As New BooleanValuePropertyInfo()
            With shipToFlag
                ' Ship-to flag, with the same settings and default as the AP flag.
                .Name = "ShipToFlag"
                .ColumnName = "SHIP_TO_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship To Flag"
                .Description = "This value property allows setting the Ship-To flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(shipToFlag)

            ' Bill To Flag Property
            Dim billToFlag As New BooleanValuePropertyInfo()
            With billToFlag
                ' Bill-to flag, the third address-role flag defaulting to True.
                .Name = "BillToFlag"
                .ColumnName = "BILL_TO_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill To Flag"
                .Description = "This value property allows setting the Bill-To flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(billToFlag)

            ' Address Validation Directory Flag Property
            Dim addressValidationDirectoryFlag As New StringValuePropertyInfo()
            ' Unlike the YES_NO flags, the address-validation directory and confidential flags are
            ' strings of up to 8000 characters with no default.
            With addressValidationDirectoryFlag
                .Name = "AddressValidationDirectoryFlag"
                ' The ADR_ prefix groups the address-validation columns: owner master and sub
                ' customer, directory and confidential flags, directory priority, status code and
                ' status change date.
                .ColumnName = "ADR_DIRECTORY_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Validation Directory Flag"
                .Description = "This value property allows setting the Address Validation Directory flag."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(addressValidationDirectoryFlag)

            ' Address Validation Confidential Flag Property
            Dim addressValidationConfidentialFlag As New StringValuePropertyInfo()
            With addressValidationConfidentialFlag
                .Name = "AddressValidationConfidentialFlag"
                ' The confidential flag matches the directory flag: a String, 8000 characters, no
                ' default, not required.
                .ColumnName = "ADR_CONFIDENTIAL_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Validation Confidential Flag"
                .Description = "This value property allows setting the Address Validation Confidential flag."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(addressValidationConfidentialFlag)

            ' Address Validation Directory Priority Property
            Dim addressValidationDirectoryPriority As New StringValuePropertyInfo()
            With addressValidationDirectoryPriority
                .Name = "AddressValidationDirectoryPriority"
                ' Priority is stored as a String, not a number, so comparing two values as text
                ' puts "10" before "9".
                .ColumnName = "ADR_DIRECTORY_PRIORITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Validation Directory Priority"
                .Description = "This value property displays the address validation directory priority."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(addressValidationDirectoryPriority)

            ' Address Validation Status Code Property
            Dim addressValidationStatusCode As New StringValuePropertyInfo()
            With addressValidationStatusCode
                .Name = "AddressValidationStatusCode"
                ' The status code is a plain varchar value property, not a CodeProperty, so it
                ' carries no code-type parameter like the code columns at the end of this method.
                .ColumnName = "ADR_STATUS_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Validation Status Code"
                .Description = "This value property displays the address validation status code."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(addressValidationStatusCode)

            ' Address Validation Status Change Date Property
            Dim addressValidationStatusChangeDate As New DateValuePropertyInfo()
            ' Date properties here have no default except AddedOn, and this one is not required.
            With addressValidationStatusChangeDate
                .Name = "AddressValidationStatusChangeDate"
                .ColumnName = "ADR_STATUS_CHANGE_DATE"
                ' Date is the Visual Basic name for System.DateTime, so this property holds a day
                ' together with a time of day.
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address Validation Status Change Date"
                .Description = "This value property displays the address validation status change date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' Each Date property in this schema uses TypeRef datetime.
                .TypeRef = "datetime"
            End With
            newSchema.Add(addressValidationStatusChangeDate)

            ' Recur Flag Property
            Dim recurFlag As New BooleanValuePropertyInfo()
            With recurFlag
                .Name = "RecurFlag"
                ' RECUR_FLAG is the first flag here to default to False.
                .ColumnName = "RECUR_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Recur Flag"
                .Description = "This value property allows setting the Recur flag."
                .IsValueType = True
                ' RecurFlag defaults to False, unlike the address-role flags above.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(recurFlag)

            ' Seasonal Start Date Property
            Dim seasonalStartDate As New DateValuePropertyInfo()
            ' No relation between the seasonal start and end dates is set in this schema; each is
            ' a separate optional date.
            With seasonalStartDate
                .Name = "SeasonalStartDate"
                .ColumnName = "SEASONAL_START_DATE"
                ' Type Date with no DefaultValue and no IsRequired, the same as the status change
                ' date.
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Seasonal Start Date"
                .Description = "This value property displays the seasonal start date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            newSchema.Add(seasonalStartDate)

            ' Seasonal End Date Property
            Dim seasonalEndDate As New DateValuePropertyInfo()
            With seasonalEndDate
                .Name = "SeasonalEndDate"
                .ColumnName = "SEASONAL_END_DATE"
                ' Seasonal end date, an optional Date configured exactly like the start date.
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Seasonal End Date"
                .Description = "This value property displays the seasonal end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            newSchema.Add(seasonalEndDate)

            ' One Time Use Flag Property
            Dim oneTimeUseFlag As New BooleanValuePropertyInfo()
            With oneTimeUseFlag
                .Name = "OneTimeUseFlag"
                ' ONE_TIME_USE_FLAG comes just before its order-number column in add order, but
                ' the schema links the two only by name.
                .ColumnName = "ONE_TIME_USE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "One Time Use Flag"
                .Description = "This value property allows setting the One Time Use flag."
                .IsValueType = True
                ' OneTimeUseFlag defaults to False. Nothing here links it to
                ' OneTimeUseOrderNumber, which is optional whether or not the flag is set.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(oneTimeUseFlag)

            ' One Time Use Order Number Property
            Dim oneTimeUseOrderNumber As New StringValuePropertyInfo()
            With oneTimeUseOrderNumber
                .Name = "OneTimeUseOrderNumber"
                ' The column shortens this to ORDER_NO, and the property spells out OrderNumber.
                ' The type ref uses the column's short form.
                .ColumnName = "ONE_TIME_USE_ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "One Time Use Order Number"
                .Description = "This value property displays the One Time Use Order Number."
                .IsValueType = True
                ' Order numbers are limited to 10 characters.
                .MaxLength = 10
                ' Padded on the left with the character '0'. The c suffix on "0"c makes it a Char
                ' literal rather than a one-character String.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' The padding prefix is "1" here but empty on MasterCustomerId and
                ' MergedToMasterCustomer. Order numbers and customer IDs are therefore padded with
                ' different settings even though both pad left with '0'.
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                ' ORDER_NO is used only by this property. Its 10-character limit and padding
                ' settings are written in this block, not shared with any other column.
                .TypeRef = "ORDER_NO"
            End With
            newSchema.Add(oneTimeUseOrderNumber)

            ' Master Customer Id Property
            Dim masterCustomerId As New StringValuePropertyInfo()
            With masterCustomerId
                .Name = "MasterCustomerId"
                ' MASTER_CUSTOMER_ID is required and upper-cased, yet it is not a key part. The
                ' key is made from the address-validation owner columns and the address id.
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "This value property displays the master customer ID."
                .IsValueType = True
                ' Worked example for the MaxLength read just below: a CustomerIDLength of 8 gives
                ' MaxLength 8. Under CInt, 8.5 becomes 8 and 9.5 becomes 10, and if the parameter
                ' is a string such as "12" it is parsed to 12.
                .IsRequired = True
                ' The limit comes from the runtime parameter CustomerIDLength and is read once,
                ' while the schema is built. A later change to that parameter does not reach this
                ' schema. CInt rounds a fractional value to the nearest integer, taking halves to
                ' the even neighbour. It throws if the value cannot be converted or does not fit
                ' in an Integer; the method then stops before Schemas.Add, and no schema is
                ' registered.
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                ' Master customer IDs are upper-cased and left-padded with '0' with an empty
                ' prefix. MergedToMasterCustomer uses these same settings.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                ' CUSTOMER_ID is shared with MergedToMasterCustomer. Both read their length from
                ' the runtime parameter instead of a literal, and both use the same case and
                ' padding settings.
                .TypeRef = "CUSTOMER_ID"
            End With
            newSchema.Add(masterCustomerId)

            ' Sub Customer Id Property
            Dim subCustomerId As New IntegerValuePropertyInfo()
            With subCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                ' GetType(Integer) matches IntegerValuePropertyInfo. The ±999 bounds below fit
                ' well inside Integer's range.
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                ' SubCustomerId and MasterCustomerId are both required, but neither is part of the
                ' key.
                .IsRequired = True
                ' At most three digits either side of zero: 999 is accepted, 1000 is out of range.
                ' MergedToSubCustomer uses the same range, while VipCommitteePriority, under the
                ' same SUB_SEQUENCE type ref, allows eight digits.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                ' SUB_SEQUENCE is used by SubCustomerId, MergedToSubCustomer and
                ' VipCommitteePriority. Each sets its own bounds, so the type ref alone does not
                ' fix a range.
                .TypeRef = "SUB_SEQUENCE"
            End With
            newSchema.Add(subCustomerId)

            ' Customer Organization Id Property
            Dim customerOrganizationId As New StringValuePropertyInfo()
            With customerOrganizationId
                .Name = "CustomerOrganizationId"
                ' Organization and organization-unit IDs are plain 8000-character strings. Unlike
                ' MasterCustomerId, they have no parameter-driven length, no case rule and no
                ' padding.
                .ColumnName = "CUS_ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Organization Id"
                .Description = "This value property displays the customer organization ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(customerOrganizationId)

            ' Customer Organization Unit Id Property
            Dim customerOrganizationUnitId As New StringValuePropertyInfo()
            With customerOrganizationUnitId
                .Name = "CustomerOrganizationUnitId"
                .ColumnName = "CUS_ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Organization Unit Id"
                .Description = "This value property displays the customer organization unit ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(customerOrganizationUnitId)

            ' Record Type Property
            Dim recordType As New StringValuePropertyInfo()
            With recordType
                .Name = "RecordType"
                .ColumnName = "RECORD_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Record Type"
                .Description = "This value property displays the record type."
                .IsValueType = True
                ' RecordType, SearchName and LabelName are required.
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                ' RecordType is the only property here with the char type ref. The other plain
                ' text columns use varchar.
                .TypeRef = "char"
            End With
            newSchema.Add(recordType)

            ' Search Name Property
            Dim searchName As New StringValuePropertyInfo()
            With searchName
                ' SearchName and LabelName are required, while the name parts further down
                ' (prefix, first, middle, last, suffix) are all optional.
                .Name = "SearchName"
                .ColumnName = "SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Search Name"
                .Description = "This value property displays the search name criteria."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(searchName)

            ' Label Name Property
            Dim labelName As New StringValuePropertyInfo()
            With labelName
                .Name = "LabelName"
                ' LABEL_NAME is required like SEARCH_NAME, with the same varchar type and 8000
                ' limit.
                .ColumnName = "LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Label Name"
                .Description = "This value property displays the label name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(labelName)

            ' Name Prefix Property
            Dim namePrefix As New StringValuePropertyInfo()
            With namePrefix
                .Name = "NamePrefix"
                ' Name prefix is optional, varchar, 8000 characters, with no case rule.
                .ColumnName = "NAME_PREFIX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Name Prefix"
                .Description = "This value property displays the name prefix."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(namePrefix)

            ' First Name Property
            Dim firstName As New StringValuePropertyInfo()
            With firstName
                .Name = "FirstName"
                ' Example: a first name of any length up to 8000 characters is within MaxLength,
                ' far more than the 60 allowed for LastName.
                .ColumnName = "FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "First Name"
                .Description = "This value property displays the first name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(firstName)

            ' Middle Name Property
            Dim middleName As New StringValuePropertyInfo()
            With middleName
                .Name = "MiddleName"
                ' Middle name uses the same settings as first name.
                .ColumnName = "MIDDLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Middle Name"
                .Description = "This value property displays the middle name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(middleName)

            ' Last Name Property
            Dim lastName As New StringValuePropertyInfo()
            With lastName
                .Name = "LastName"
                .ColumnName = "LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last Name"
                .Description = "This value property displays the last name."
                .IsValueType = True
                ' The last name is limited to 60 characters under LAST_NAME, while the other name
                ' parts are plain varchar columns. Among the name parts, only the last name has a
                ' capitalization rule.
                .MaxLength = 60
                .Capitalization = CapitalizationRuleEnum.FirstCharCapAllWordsExceptConjunctions
                .AccessModifier = AccessModifiers.Public
                ' LAST_NAME is both the column and the type ref, and only this property uses that
                ' type ref.
                .TypeRef = "LAST_NAME"
            End With
            newSchema.Add(lastName)

            ' Name Suffix Property
            Dim nameSuffix As New StringValuePropertyInfo()
            With nameSuffix
                .Name = "NameSuffix"
                ' Name suffix goes back to the plain varchar settings used by the other name
                ' parts.
                .ColumnName = "NAME_SUFFIX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Name Suffix"
                .Description = "This value property displays the name suffix."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(nameSuffix)

            ' Name Credentials Property
            Dim nameCredentials As New StringValuePropertyInfo()
            With nameCredentials
                .Name = "NameCredentials"
                ' Credentials are held as a single optional string of up to 8000 characters.
                .ColumnName = "NAME_CREDENTIALS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Name Credentials"
                .Description = "This value property displays the name credentials."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(nameCredentials)

            ' Nickname Property
            Dim nickname As New StringValuePropertyInfo()
            With nickname
                .Name = "Nickname"
                ' Nickname is an optional varchar with no case rule, unlike LastName.
                .ColumnName = "NICKNAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Nickname"
                .Description = "This value property displays the customer nickname."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(nickname)

            ' Formal Salutation Property
            Dim formalSalutation As New StringValuePropertyInfo()
            With formalSalutation
                .Name = "FormalSalutation"
                .ColumnName = "FORMAL_SALUTATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Formal Salutation"
                .Description = "This value property displays the formal customer salutation."
                .IsValueType = True
                ' The formal salutation uses FULL_NAME and 80 characters. The informal salutation
                ' below is a plain varchar column.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            newSchema.Add(formalSalutation)

            ' Informal Salutation Property
            Dim informalSalutation As New StringValuePropertyInfo()
            With informalSalutation
                .Name = "InformalSalutation"
                .ColumnName = "INFORMAL_SALUTATION"
                ' Example: an informal salutation of 81 characters is within its 8000 limit, while
                ' the same text in FormalSalutation would exceed 80.
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Informal Salutation"
                .Description = "This value property displays the informal salutation."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(informalSalutation)

            ' Customer Status Date Property
            Dim customerStatusDate As New DateValuePropertyInfo()
            With customerStatusDate
                .Name = "CustomerStatusDate"
                ' A plain Date next to CustomerStatusCode further down. The schema sets no link
                ' between the date and that code.
                .ColumnName = "CUSTOMER_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Status Date"
                .Description = "This value property displays the customer status date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            newSchema.Add(customerStatusDate)

            ' Allow Fax Flag Property
            Dim allowFaxFlag As New BooleanValuePropertyInfo()
            With allowFaxFlag
                .Name = "AllowFaxFlag"
                ' ALLOW_FAX_FLAG is the first of the six contact-permission flags that default to
                ' True.
                .ColumnName = "ALLOW_FAX_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow Fax Flag"
                .Description = "This value property allows setting the Allow Fax flag."
                .IsValueType = True
                ' The contact permission flags (fax, email, phone, label sales, solicitation and
                ' internal mail) all default to True.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(allowFaxFlag)

            ' Allow Email Flag Property
            Dim allowEmailFlag As New BooleanValuePropertyInfo()
            With allowEmailFlag
                .Name = "AllowEmailFlag"
                ' Allow-email flag, default True like the fax flag.
                .ColumnName = "ALLOW_EMAIL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow Email Flag"
                .Description = "This value property allows setting the Allow Email flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(allowEmailFlag)

            ' Allow Phone Flag Property
            Dim allowPhoneFlag As New BooleanValuePropertyInfo()
            With allowPhoneFlag
                .Name = "AllowPhoneFlag"
                ' Allow-phone flag, default True.
                .ColumnName = "ALLOW_PHONE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow Phone Flag"
                .Description = "This value property allows setting the Allow Phone flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(allowPhoneFlag)

            ' Allow Label Sales Flag Property
            Dim allowLabelSalesFlag As New BooleanValuePropertyInfo()
            With allowLabelSalesFlag
                .Name = "AllowLabelSalesFlag"
                ' Allow-label-sales flag, default True.
                .ColumnName = "ALLOW_LABEL_SALES_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow Label Sales Flag"
                .Description = "This value property allows setting the Allow Label Sales flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(allowLabelSalesFlag)

            ' Allow Solicitation Flag Property
            Dim allowSolicitationFlag As New BooleanValuePropertyInfo()
            With allowSolicitationFlag
                .Name = "AllowSolicitationFlag"
                ' Allow-solicitation flag, default True. SolicitationRemovalDate below is a
                ' separate optional date.
                .ColumnName = "ALLOW_SOLICITATION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow Solicitation Flag"
                .Description = "This value property allows setting the Allow Solicitation flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(allowSolicitationFlag)

            ' Allow Internal Mail Flag Property
            Dim allowInternalMailFlag As New BooleanValuePropertyInfo()
            With allowInternalMailFlag
                .Name = "AllowInternalMailFlag"
                ' Last of the contact-permission flags, default True.
                .ColumnName = "ALLOW_INTERNAL_MAIL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Allow Internal Mail Flag"
                .Description = "This value property allows setting the Allow Internal Mail flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(allowInternalMailFlag)

            ' Solicitation Removal Date Property
            Dim solicitationRemovalDate As New DateValuePropertyInfo()
            ' No default is set, and nothing in this schema ties this date to
            ' AllowSolicitationFlag.
            With solicitationRemovalDate
                .Name = "SolicitationRemovalDate"
                .ColumnName = "SOLICITATION_REMOVAL_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Solicitation Removal Date"
                .Description = "This value property displays the solicitation removal date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            newSchema.Add(solicitationRemovalDate)

            ' Can Place Order Flag Property
            Dim canPlaceOrderFlag As New BooleanValuePropertyInfo()
            With canPlaceOrderFlag
                .Name = "CanPlaceOrderFlag"
                ' CanPlaceOrderFlag also defaults to True, like the permission flags above it.
                .ColumnName = "CAN_PLACE_ORDER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Can Place Order Flag"
                .Description = "This value property allows setting the Can Place Order flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(canPlaceOrderFlag)

            ' Bill Primary Account Flag Property
            Dim billPrimaryAccountFlag As New BooleanValuePropertyInfo()
            With billPrimaryAccountFlag
                .Name = "BillPrimaryAccountFlag"
                .ColumnName = "BILL_PRIMARY_ACCOUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill Primary Account Flag"
                .Description = "This value property allows setting the Bill Primary Account flag."
                .IsValueType = True
                ' Bill Primary Account defaults to True, while Bill Primary Employer below
                ' defaults to False.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(billPrimaryAccountFlag)

            ' Bill Primary Employer Flag Property
            Dim billPrimaryEmployerFlag As New BooleanValuePropertyInfo()
            With billPrimaryEmployerFlag
                .Name = "BillPrimaryEmployerFlag"
                .ColumnName = "BILL_PRIMARY_EMPLOYER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill Primary Employer Flag"
                .Description = "This value property allows setting the Bill Primary Employer flag."
                .IsValueType = True
                ' BillPrimaryEmployerFlag defaults to False. Both bill-primary defaults can be
                ' changed independently, since nothing here ties them together.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(billPrimaryEmployerFlag)

            ' Taxable Flag Property
            Dim taxableFlag As New BooleanValuePropertyInfo()
            With taxableFlag
                .Name = "TaxableFlag"
                .ColumnName = "TAXABLE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Taxable Flag"
                .Description = "This value property allows setting the Taxable flag."
                .IsValueType = True
                ' Taxable defaults to True. Nothing here ties it to TaxExemptId, FederalTaxId or
                ' VATId.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(taxableFlag)

            ' Federal Tax Id Property
            Dim federalTaxId As New StringValuePropertyInfo()
            With federalTaxId
                .Name = "FederalTaxId"
                ' FEDERAL_TAX_ID, VAT_ID and TAX_EXEMPT_ID are plain optional 8000-character
                ' strings with no pattern or case rule.
                .ColumnName = "FEDERAL_TAX_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Federal Tax Id"
                .Description = "This value property displays the Federal Tax Id."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(federalTaxId)

            ' VAT Id Property
            Dim vatId As New StringValuePropertyInfo()
            With vatId
                .Name = "VATId"
                ' VAT ID uses the same settings as the federal tax ID.
                .ColumnName = "VAT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "VAT Id"
                .Description = "This value property displays the VAT ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(vatId)

            ' Tax Exempt Id Property
            Dim taxExemptId As New StringValuePropertyInfo()
            With taxExemptId
                .Name = "TaxExemptId"
                ' Tax exempt ID, same settings as the other two tax IDs.
                .ColumnName = "TAX_EXEMPT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Tax Exempt Id"
                .Description = "This value property displays the tax exempt ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(taxExemptId)

            ' SSN Property
            Dim ssn As New StringValuePropertyInfo()
            With ssn
                .Name = "SSN"
                ' Name, ColumnName and Caption are all "SSN". It is an optional 8000-character
                ' varchar with no validation pattern set.
                .ColumnName = "SSN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "SSN"
                .Description = "This value property displays the social security number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(ssn)

            ' Birth Date Property
            Dim birthDate As New DateValuePropertyInfo()
            With birthDate
                .Name = "BirthDate"
                .ColumnName = "BIRTH_DATE"
                ' BirthDate is an optional Date. Age and AgeClassification further down are their
                ' own view columns, and this method does not derive them from BirthDate.
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Birth Date"
                .Description = "This value property displays the customer birthdate."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            newSchema.Add(birthDate)

            ' Primary Job Title Property
            Dim primaryJobTitle As New StringValuePropertyInfo()
            With primaryJobTitle
                .Name = "PrimaryJobTitle"
                .ColumnName = "PRIMARY_JOB_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primary Job Title"
                .Description = "This value property displays the primary job title."
                .IsValueType = True
                ' PrimaryJobTitle repeats JobTitle's 80-character ADDRESS_LINE settings.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            newSchema.Add(primaryJobTitle)

            ' Foundation Flag Property
            Dim foundationFlag As New BooleanValuePropertyInfo()
            With foundationFlag
                .Name = "FoundationFlag"
                .ColumnName = "FOUNDATION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Foundation Flag"
                .Description = "This value property allows setting the Foundation flag."
                .IsValueType = True
                ' FoundationFlag defaults to False.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(foundationFlag)

            ' Fundraising Matching Flag Property
            Dim fundRaisingMatchingFlag As New BooleanValuePropertyInfo()
            With fundRaisingMatchingFlag
                .Name = "FundRaisingMatchingFlag"
                ' The column shortens this to FND, and the property spells it FundRaising with a
                ' capital R.
                .ColumnName = "FND_MATCHING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fundraising Matching Flag"
                .Description = "This value property allows setting the Fundraising Matching flag."
                .IsValueType = True
                ' Defaults to False. Nothing here requires the matching percent or limit when the
                ' flag is set.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(fundRaisingMatchingFlag)

            ' Fundraising Matching Percent Property
            Dim fundRaisingMatchingPercent As New DecimalValuePropertyInfo()
            With fundRaisingMatchingPercent
                .Name = "FundRaisingMatchingPercent"
                .ColumnName = "FND_MATCHING_PERCENT"
                ' GetType(Decimal) matches DecimalValuePropertyInfo and the D-suffixed bounds
                ' below.
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fundraising Matching Percent"
                .Description = "This value property displays the fundraising matching percent."
                .IsValueType = True
                ' Three integer digits and three decimal places either side of zero: 12.5 and
                ' -999.999 are in range, 1000 is not. The D suffix makes these Decimal literals,
                ' so the bounds carry no floating-point rounding.
                .MinValue = -999.999D
                ' Example: 999.9995 is above MaxValue. 0.0005 lies between the bounds as a number
                ' even though it has four decimal places, since nothing here limits the number of
                ' decimal places.
                .MaxValue = 999.999D
                .AccessModifier = AccessModifiers.Public
                ' PERCENTAGE is used only by this property. The bounds allow values above 100,
                ' such as 150.
                .TypeRef = "PERCENTAGE"
            End With
            newSchema.Add(fundRaisingMatchingPercent)

            ' Fundraising Matching Limit Property
            Dim fundRaisingMatchingLimit As New DecimalValuePropertyInfo()
            With fundRaisingMatchingLimit
                .Name = "FundRaisingMatchingLimit"
                .ColumnName = "FND_MATCHING_LIMIT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fundraising Matching Limit"
                .Description = "This value property displays the fundraising matching limit."
                .IsValueType = True
                ' Twelve integer digits either side of zero, the same span as the ID columns but
                ' held as a Decimal under the "numeric" type ref. For example, 999999999999.5 lies
                ' above the maximum.
                .MinValue = -999999999999D
                ' -999999999999 is the lowest value inside the bounds, and 123456789012.75 lies
                ' inside them.
                .MaxValue = 999999999999D
                .AccessModifier = AccessModifiers.Public
                ' The lower-case "numeric" type ref is used only here. The other numeric columns
                ' use NUMERIC_ID, SUB_SEQUENCE, PERCENTAGE or int.
                .TypeRef = "numeric"
            End With
            newSchema.Add(fundRaisingMatchingLimit)

            ' Enforce Committee Structure Flag Property
            Dim enforceCommitteeStructureFlag As New BooleanValuePropertyInfo()
            With enforceCommitteeStructureFlag
                .Name = "EnforceCommitteeStructureFlag"
                ' The column name is abbreviated (ENFORCE_COM_STRUCT_FLAG), while the property
                ' name is spelled out in full.
                .ColumnName = "ENFORCE_COM_STRUCT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Enforce Committee Structure Flag"
                .Description = "This value property allows setting the Enforce Committee Structure flag."
                .IsValueType = True
                ' EnforceCommitteeStructureFlag defaults to False.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(enforceCommitteeStructureFlag)

            ' Not A Duplicate Flag Property
            Dim notADuplicateFlag As New BooleanValuePropertyInfo()
            With notADuplicateFlag
                ' NotADuplicateFlag is an ordinary YES_NO Boolean with no link to the merged-to
                ' columns that follow.
                .Name = "NotADuplicateFlag"
                ' Defaults to False, like the committee and exhibitor flags.
                .ColumnName = "NOT_A_DUPLICATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Not A Duplicate Flag"
                .Description = "This value property allows setting a Not A Duplicate flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(notADuplicateFlag)

            ' Merged To Master Customer Property
            Dim mergedToMasterCustomer As New StringValuePropertyInfo()
            With mergedToMasterCustomer
                .Name = "MergedToMasterCustomer"
                ' The column shortens this to MAST_CUST, the same form as ADR_OWNER_MAST_CUST, and
                ' the property spells it out.
                .ColumnName = "MERGED_TO_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Merged To Master Customer"
                .Description = "This value property displays the merged to master customer."
                ' Not required, so an empty merged-to customer passes the required check. The
                ' length, case and padding settings match MasterCustomerId.
                .IsValueType = True
                ' Reads the same CustomerIDLength parameter as MasterCustomerId, also once at
                ' build time. The two limits therefore agree for the life of this schema.
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            newSchema.Add(mergedToMasterCustomer)

            ' Merged To Sub Customer Property
            Dim mergedToSubCustomer As New IntegerValuePropertyInfo()
            With mergedToSubCustomer
                .Name = "MergedToSubCustomer"
                ' The column shortens this to SUB_CUST. The property is an Integer, unlike the
                ' String owner sub customer key part.
                .ColumnName = "MERGED_TO_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Merged To Sub Customer"
                .Description = "This value property displays the merged to sub customer."
                .IsValueType = True
                ' Same ±999 range as SubCustomerId but not required.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            newSchema.Add(mergedToSubCustomer)

            ' Exhibitor Flag Property
            Dim exhibitorFlag As New BooleanValuePropertyInfo()
            With exhibitorFlag
                .Name = "ExhibitorFlag"
                .ColumnName = "EXHIBITOR_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Exhibitor Flag"
                .Description = "This value property allows setting the Exhibitor flag."
                .IsValueType = True
                ' ExhibitorFlag defaults to False, the last of the eight False defaults.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(exhibitorFlag)

            ' Vip Committee Priority Property
            Dim vipCommitteePriority As New IntegerValuePropertyInfo()
            With vipCommitteePriority
                .Name = "VipCommitteePriority"
                .ColumnName = "VIP_COMMITTEE_PRIORITY"
                ' VipCommitteePriority is an Integer. Its eight-digit bounds, 99999999, fit inside
                ' Integer's maximum of 2,147,483,647.
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Vip Committee Priority"
                .Description = "This value property displays the VIP committee priority."
                .IsValueType = True
                ' Defaults to 0 and accepts up to eight digits either side of zero: 99999999 is in
                ' range, 100000000 is not. It shares the SUB_SEQUENCE type ref with SubCustomerId,
                ' which allows only three digits. The range is therefore set per property, not by
                ' the type ref.
                .DefaultValue = 0
                .MinValue = -99999999
                .MaxValue = 99999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            newSchema.Add(vipCommitteePriority)

            ' Primary Phone Property
            Dim primaryPhone As New StringValuePropertyInfo()
            With primaryPhone
                .Name = "PrimaryPhone"
                ' Primary phone, primary fax, primary URL, home phone and work phone set MaxLength
                ' 100 and an empty ValidationExpression. Only PrimaryEmailAddress sets a non-empty
                ' ValidationExpression.
                .ColumnName = "PRIMARY_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primary Phone"
                .Description = "This value property displays the primary phone number."
                .IsValueType = True
                ' Example: a 100-character phone value fits MaxLength, and 101 characters exceeds
                ' it.
                .MaxLength = 100
                .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryPhone)

            ' Primary Fax Property
            Dim primaryFax As New StringValuePropertyInfo()
            With primaryFax
                .Name = "PrimaryFax"
                ' Primary fax uses the same 100-character settings as primary phone.
                .ColumnName = "PRIMARY_FAX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primary Fax"
                .Description = "This value property displays the primary fax number."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryFax)

            ' Primary Email Address Property
            Dim primaryEmailAddress As New StringValuePropertyInfo()
            With primaryEmailAddress
                .Name = "PrimaryEmailAddress"
                .ColumnName = "PRIMARY_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primary Email Address"
                .Description = "This value property displays the primary e-mail address."
                .IsValueType = True
                ' All the primary contact columns here are limited to 100 characters.
                .MaxLength = 100
                ' The pattern needs at least one character, an '@', one or more word characters or
                ' hyphens, a dot, and more word characters. It is anchored only at the start, so
                ' anything may follow the matched part.
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
            End With
            newSchema.Add(primaryEmailAddress)

            ' Primary Url Property
            Dim primaryUrl As New StringValuePropertyInfo()
            With primaryUrl
                .Name = "PrimaryUrl"
                ' PRIMARY_URL is limited to 100 characters, like the other primary contact
                ' columns.
                .ColumnName = "PRIMARY_URL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primary Url"
                .Description = "This value property displays the primary URL."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryUrl)

            ' Home Phone Property
            Dim homePhone As New StringValuePropertyInfo()
            With homePhone
                .Name = "HomePhone"
                ' HOME_PHONE and WORK_PHONE follow the primary phone's settings.
                .ColumnName = "HOME_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phone"
                .Description = "This value property displays the home phone number."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhone)

            ' Work Phone Property
            Dim workPhone As New StringValuePropertyInfo()
            With workPhone
                .Name = "WorkPhone"
                ' Work phone, the last of the 100-character contact columns.
                .ColumnName = "WORK_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phone"
                .Description = "This value property displays the work phone."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhone)

            ' Publish Primary Phone Flag Property
            Dim publishPrimaryPhoneFlag As New BooleanValuePropertyInfo()
            With publishPrimaryPhoneFlag
                .Name = "PublishPrimaryPhoneFlag"
                ' PUBLISH_PRIMARY_PHONE_FLAG is the first of five publish flags. None of them sets
                ' DefaultValue.
                .ColumnName = "PUBLISH_PRIMARY_PHONE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Publish Primary Phone Flag"
                .Description = "This value property allows setting the Publish Primary Phone flag."
                .IsValueType = True
                ' The publish flags set no DefaultValue, unlike the other Boolean flags here.
                ' Their default is whatever BooleanValuePropertyInfo starts with.
                .AccessModifier = AccessModifiers.Public
                ' The publish flags still use the YES_NO type ref, like every other Boolean here.
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(publishPrimaryPhoneFlag)

            ' Publish Primary Fax Flag Property
            Dim publishPrimaryFaxFlag As New BooleanValuePropertyInfo()
            With publishPrimaryFaxFlag
                ' Publish-fax flag, no default set.
                .Name = "PublishPrimaryFaxFlag"
                .ColumnName = "PUBLISH_PRIMARY_FAX_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Publish Primary Fax Flag"
                .Description = "This value property allows setting Publish Primary Fax flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(publishPrimaryFaxFlag)

            ' Publish Primary Email Flag Property
            Dim publishPrimaryEmailFlag As New BooleanValuePropertyInfo()
            With publishPrimaryEmailFlag
                ' Publish-email flag, no default set.
                .Name = "PublishPrimaryEmailFlag"
                .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Publish Primary Email Flag"
                .Description = "This value property allows setting the Publish Primary Email flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(publishPrimaryEmailFlag)

            ' Publish Home Phone Flag Property
            Dim publishHomePhoneFlag As New BooleanValuePropertyInfo()
            With publishHomePhoneFlag
                ' Publish-home-phone flag, no default set.
                .Name = "PublishHomePhoneFlag"
                .ColumnName = "PUBLISH_HOME_PHONE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Publish Home Phone Flag"
                .Description = "This value property allows setting the Publish Home Phone flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(publishHomePhoneFlag)

            ' Publish Work Phone Flag Property
            Dim publishWorkPhoneFlag As New BooleanValuePropertyInfo()
            With publishWorkPhoneFlag
                ' Publish-work-phone flag, the last publish flag.
                .Name = "PublishWorkPhoneFlag"
                .ColumnName = "PUBLISH_WORK_PHONE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Publish Work Phone Flag"
                .Description = "This value property allows setting the Publish Work Phone flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            newSchema.Add(publishWorkPhoneFlag)

            ' Default Language Code Property
            Dim defaultLanguageCode As New StringValuePropertyInfo()
            With defaultLanguageCode
                .Name = "DefaultLanguageCode"
                ' Example for the limit set below: a 6-character language code fits, and a
                ' 7-character one exceeds MaxLength.
                .ColumnName = "DEFAULT_LANGUAGE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Default Language Code"
                .Description = "This value property displays the default language code."
                .IsValueType = True
                ' Language codes are at most 6 characters and upper-cased.
                .MaxLength = 6
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                ' LANGUAGE_CODE is a value property, not a CodeProperty, so it carries no
                ' code-type parameter.
                .TypeRef = "LANGUAGE_CODE"
            End With
            newSchema.Add(defaultLanguageCode)

            ' Image Id Property
            Dim imageId As New LongValuePropertyInfo()
            With imageId
                .Name = "ImageId"
                ' IMAGE_ID shares CustomerAddressId's Long type and range but is neither required
                ' nor a key part.
                .ColumnName = "IMAGE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Image Id"
                .Description = "This value property displays the image ID."
                .IsValueType = True
                ' The same twelve-digit range and NUMERIC_ID type ref as CustomerAddressId, but
                ' ImageId is not required.
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            newSchema.Add(imageId)

            ' Last First Name Property
            Dim lastFirstName As New StringValuePropertyInfo()
            With lastFirstName
                .Name = "LastFirstName"
                ' Last_First_Name is written in mixed case, while the next column,
                ' LAST_FIRST_FULL_NAME, is all upper case. Each ColumnName is kept exactly as
                ' written.
                .ColumnName = "Last_First_Name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last First Name"
                .Description = "This value property displays the last first name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(lastFirstName)

            ' Last First Full Name Property
            Dim lastFirstFullName As New StringValuePropertyInfo()
            With lastFirstFullName
                .Name = "LastFirstFullName"
                ' LAST_FIRST_FULL_NAME is a separate column from Last_First_Name, with the same
                ' varchar settings.
                .ColumnName = "LAST_FIRST_FULL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last First Full Name"
                .Description = "This value property displays the last first full name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(lastFirstFullName)

            ' Cusmastsubid Property
            Dim cusmastsubid As New StringValuePropertyInfo()
            With cusmastsubid
                .Name = "Cusmastsubid"
                ' Cusmastsubid, Cusmastsubidnozeros and Cusmastsubidnozerosparen are optional
                ' varchar columns whose Name, Caption and ColumnName differ only in letter case.
                .ColumnName = "CusMastSubID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Cusmastsubid"
                .Description = "This value property displays the Cusmastsubid."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(cusmastsubid)

            ' Cusmastsubidnozeros Property
            Dim cusmastsubidnozeros As New StringValuePropertyInfo()
            With cusmastsubidnozeros
                .Name = "Cusmastsubidnozeros"
                ' Same settings as Cusmastsubid. Only the names differ.
                .ColumnName = "CusMastSubIDNoZeros"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Cusmastsubidnozeros"
                .Description = "This value property displays the Cusmastsubidnozeros."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(cusmastsubidnozeros)

            ' Cusmastsubidnozerosparen Property
            Dim cusmastsubidnozerosparen As New StringValuePropertyInfo()
            With cusmastsubidnozerosparen
                .Name = "Cusmastsubidnozerosparen"
                ' Same settings as the two columns before it.
                .ColumnName = "CusMastSubIDNoZerosParen"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Cusmastsubidnozerosparen"
                .Description = "This value property displays the Cusmastsubidnozerosparen."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(cusmastsubidnozerosparen)

            ' Customerclassstatuscaption Property
            Dim customerclassstatuscaption As New StringValuePropertyInfo()
            With customerclassstatuscaption
                .Name = "Customerclassstatuscaption"
                ' The caption has no spaces, unlike most captions in this schema, because it
                ' copies the property name as it stands.
                .ColumnName = "CustomerClassStatusCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customerclassstatuscaption"
                .Description = "This value property displays the customer class status caption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(customerclassstatuscaption)

            ' Age Property
            Dim age As New IntegerValuePropertyInfo()
            With age
                .Name = "Age"
                ' Age is the only property with the int type ref. Its ±99999 bounds are set in
                ' this block.
                .ColumnName = "Age"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Age"
                .Description = "This value property displays the age."
                .IsValueType = True
                ' Age is accepted between -99999 and 99999, so 100000 is out of range. No default
                ' is set.
                .MinValue = -99999
                ' Example: 120 lies inside the bounds, and 100000 lies outside them.
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
            End With
            newSchema.Add(age)

            ' Age Classification Property
            Dim ageClassification As New StringValuePropertyInfo()
            With ageClassification
                .Name = "AgeClassification"
                ' Age_Classification is a varchar column held apart from Age, with no link set
                ' between them.
                .ColumnName = "Age_Classification"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Age Classification"
                .Description = "This value property displays the age classification."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(ageClassification)

            ' Primaryphone Internal Property
            Dim primaryphoneInternal As New StringValuePropertyInfo()
            With primaryphoneInternal
                .Name = "PrimaryphoneInternal"
                ' Primary phone has internal and external value columns plus a caption for each.
                ' Email and fax below have an internal caption column but only an external value
                ' column.
                .ColumnName = "PrimaryPhone_Internal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primaryphone Internal"
                .Description = "This value property displays the Primaryphone Internal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryphoneInternal)

            ' Primaryphone Internalcaption Property
            Dim primaryphoneInternalcaption As New StringValuePropertyInfo()
            With primaryphoneInternalcaption
                .Name = "PrimaryphoneInternalcaption"
                ' Caption column for the internal primary phone value, same varchar settings.
                .ColumnName = "PrimaryPhone_InternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primaryphone Internalcaption"
                .Description = "This value property displays the Primaryphone Internalcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryphoneInternalcaption)

            ' Primaryphone External Property
            Dim primaryphoneExternal As New StringValuePropertyInfo()
            With primaryphoneExternal
                .Name = "PrimaryphoneExternal"
                ' External primary phone value, same varchar settings as the internal one.
                .ColumnName = "PrimaryPhone_External"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primaryphone External"
                .Description = "This value property displays the Primaryphone external number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryphoneExternal)

            ' Primaryphone Externalcaption Property
            Dim primaryphoneExternalcaption As New StringValuePropertyInfo()
            With primaryphoneExternalcaption
                .Name = "PrimaryphoneExternalcaption"
                ' Caption column for the external primary phone value.
                .ColumnName = "PrimaryPhone_ExternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Primaryphone Externalcaption"
                .Description = "This value property displays the Primaryphone Externalcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(primaryphoneExternalcaption)

            ' Email Internalcaption Property
            Dim emailInternalcaption As New StringValuePropertyInfo()
            With emailInternalcaption
                .Name = "EmailInternalcaption"
                ' Email has an internal caption column here but no Email_Internal value column.
                .ColumnName = "Email_InternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Email Internalcaption"
                .Description = "This value property displays the internal e-mail caption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(emailInternalcaption)

            ' Email External Property
            Dim emailExternal As New StringValuePropertyInfo()
            With emailExternal
                .Name = "EmailExternal"
                ' External email value, a plain varchar with no validation pattern, unlike
                ' PrimaryEmailAddress.
                .ColumnName = "Email_External"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Email External"
                .Description = "This value property displays the external e-mail address."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(emailExternal)

            ' Email Externalcaption Property
            Dim emailExternalcaption As New StringValuePropertyInfo()
            With emailExternalcaption
                .Name = "EmailExternalcaption"
                ' Caption column for the external email value.
                .ColumnName = "Email_ExternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Email Externalcaption"
                .Description = "This value property displays the external e-mail caption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(emailExternalcaption)

            ' Fax Internalcaption Property
            Dim faxInternalcaption As New StringValuePropertyInfo()
            With faxInternalcaption
                .Name = "FaxInternalcaption"
                ' Fax follows the email layout: an internal caption, an external value and an
                ' external caption.
                .ColumnName = "Fax_InternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax Internalcaption"
                .Description = "This value property displays the internal fax caption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(faxInternalcaption)

            ' Fax External Property
            Dim faxExternal As New StringValuePropertyInfo()
            With faxExternal
                .Name = "FaxExternal"
                ' External fax value, plain varchar.
                .ColumnName = "Fax_External"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax External"
                .Description = "This value property displays the external fax number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(faxExternal)

            ' Fax Externalcaption Property
            Dim faxExternalcaption As New StringValuePropertyInfo()
            With faxExternalcaption
                .Name = "FaxExternalcaption"
                ' Caption column for the external fax value.
                .ColumnName = "Fax_ExternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax Externalcaption"
                .Description = "This value property displays the external fax caption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(faxExternalcaption)

            ' Web Caption Property
            Dim webCaption As New StringValuePropertyInfo()
            With webCaption
                .Name = "WebCaption"
                ' Web_Caption is a single column. No internal or external web value columns sit
                ' beside it.
                .ColumnName = "Web_Caption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Web Caption"
                .Description = "This value property displays the web caption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(webCaption)

            ' Home Phnotpriminternal Property
            Dim homePhnotpriminternal As New StringValuePropertyInfo()
            With homePhnotpriminternal
                .Name = "HomePhnotpriminternal"
                ' Home and work phones each have six columns in the same order: PhNotPrimInternal,
                ' PhNotPrimIntCaption, PhInternalCaption, PhNotPrimExternal, PhNotPrimExtCaption
                ' and PhExternalCaption.
                .ColumnName = "Home_PhNotPrimInternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phnotpriminternal"
                .Description = "This value property displays the home Phnotpriminternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhnotpriminternal)

            ' Home Phnotprimintcaption Property
            Dim homePhnotprimintcaption As New StringValuePropertyInfo()
            With homePhnotprimintcaption
                .Name = "HomePhnotprimintcaption"
                ' Second of the six home phone columns, same varchar settings.
                .ColumnName = "Home_PhNotPrimIntCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phnotprimintcaption"
                .Description = "This value property displays the home Phnotprimintcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhnotprimintcaption)

            ' Home Phinternalcaption Property
            Dim homePhinternalcaption As New StringValuePropertyInfo()
            With homePhinternalcaption
                .Name = "HomePhinternalcaption"
                ' Third of the six home phone columns.
                .ColumnName = "Home_PhInternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phinternalcaption"
                .Description = "This value property displays the home Phinternalcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhinternalcaption)

            ' Home Phnotprimexternal Property
            Dim homePhnotprimexternal As New StringValuePropertyInfo()
            With homePhnotprimexternal
                .Name = "HomePhnotprimexternal"
                ' Fourth of the six home phone columns.
                .ColumnName = "Home_PhNotPrimExternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phnotprimexternal"
                .Description = "This value property displays the home Phnotprimexternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhnotprimexternal)

            ' Home Phnotprimextcaption Property
            Dim homePhnotprimextcaption As New StringValuePropertyInfo()
            With homePhnotprimextcaption
                .Name = "HomePhnotprimextcaption"
                ' Fifth of the six home phone columns.
                .ColumnName = "Home_PhNotPrimExtCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phnotprimextcaption"
                .Description = "This value property displays the home Phnotprimextcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhnotprimextcaption)

            ' Home Phexternalcaption Property
            Dim homePhexternalcaption As New StringValuePropertyInfo()
            With homePhexternalcaption
                .Name = "HomePhexternalcaption"
                ' Last of the six home phone columns.
                .ColumnName = "Home_PhExternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Home Phexternalcaption"
                .Description = "This value property displays the home Phexternalcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(homePhexternalcaption)

            ' Work Phnotpriminternal Property
            Dim workPhnotpriminternal As New StringValuePropertyInfo()
            With workPhnotpriminternal
                .Name = "WorkPhnotpriminternal"
                ' The work phone set repeats the home phone set column for column, with the Work_
                ' prefix.
                .ColumnName = "Work_PhNotPrimInternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phnotpriminternal"
                .Description = "This value property displays the work Phnotpriminternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhnotpriminternal)

            ' Work Phnotprimintcaption Property
            Dim workPhnotprimintcaption As New StringValuePropertyInfo()
            With workPhnotprimintcaption
                .Name = "WorkPhnotprimintcaption"
                ' Second of the six work phone columns.
                .ColumnName = "Work_PhNotPrimIntCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phnotprimintcaption"
                .Description = "This value property displays the work Phnotprimintcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhnotprimintcaption)

            ' Work Phinternalcaption Property
            Dim workPhinternalcaption As New StringValuePropertyInfo()
            With workPhinternalcaption
                .Name = "WorkPhinternalcaption"
                ' Third of the six work phone columns.
                .ColumnName = "Work_PhInternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phinternalcaption"
                .Description = "This value property displays the work Phinternalcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhinternalcaption)

            ' Work Phnotprimexternal Property
            Dim workPhnotprimexternal As New StringValuePropertyInfo()
            With workPhnotprimexternal
                .Name = "WorkPhnotprimexternal"
                ' Fourth of the six work phone columns.
                .ColumnName = "Work_PhNotPrimExternal"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phnotprimexternal"
                .Description = "This value property displays the work Phnotprimexternal."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhnotprimexternal)

            ' Work Phnotprimextcaption Property
            Dim workPhnotprimextcaption As New StringValuePropertyInfo()
            With workPhnotprimextcaption
                .Name = "WorkPhnotprimextcaption"
                ' Fifth of the six work phone columns.
                .ColumnName = "Work_PhNotPrimExtCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phnotprimextcaption"
                .Description = "This value property displays the work Phnotprimextcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhnotprimextcaption)

            ' Work Phexternalcaption Property
            Dim workPhexternalcaption As New StringValuePropertyInfo()
            With workPhexternalcaption
                .Name = "WorkPhexternalcaption"
                ' Last of the six work phone columns. The audit columns follow.
                .ColumnName = "Work_PhExternalCaption"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Work Phexternalcaption"
                .Description = "This value property displays the work Phexternalcaption."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            newSchema.Add(workPhexternalcaption)

            ' Added By Property
            Dim addedBy As New StringValuePropertyInfo()
            With addedBy
                .Name = "AddedBy"
                ' The audit columns use short view names (ADDOPER, ADDDATE, MODOPER, MODDATE)
                ' behind spelled-out property names.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, at most 20 characters and upper-cased. ChangedBy uses the
                ' same limit and case rule but is not required, so an empty value passes the
                ' required check on a record never modified.
                .IsRequired = True
                ' Example: a 20-character user ID fits MaxLength, and a 21-character one exceeds
                ' it.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                ' USER_ID is shared by AddedBy and ChangedBy.
                .TypeRef = "USER_ID"
            End With
            newSchema.Add(addedBy)

            ' Added On Property
            Dim addedOn As New DateValuePropertyInfo()
            With addedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                ' AddedOn is the only Date property marked required and the only one with a
                ' DefaultValue.
                .IsRequired = True
                ' The default is computed once, when InitializeSchema runs. .Date keeps the day
                ' and sets the time to midnight. If the schema stays in use past midnight, the
                ' default is still the day it was built. The value comes from
                ' [Global].App.ServerDateTime, not from Date.Now.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Public
                ' The default set above keeps only the day part, while the type ref is still the
                ' full datetime.
                .TypeRef = "datetime"
            End With
            newSchema.Add(addedOn)

            ' Changed By Property
            Dim changedBy As New StringValuePropertyInfo()
            With changedBy
                .Name = "ChangedBy"
                ' MODOPER holds the last modifier. It shares AddedBy's limit, case rule and type
                ' ref.
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            newSchema.Add(changedBy)

            ' Changed On Property
            Dim changedOn As New DateValuePropertyInfo()
            With changedOn
                .Name = "ChangedOn"
                ' MODDATE is the counterpart of ADDDATE, with the same Date type and datetime type
                ' ref.
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                ' ChangedOn has no default and is not required, unlike AddedOn.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            newSchema.Add(changedOn)

            ' AddressType Code Property
            Dim addressTypeCode As New CodePropertyInfo()
            With addressTypeCode
                .Name = "AddressTypeCode"
                .ColumnName = "ADDRESS_TYPE_CODE"
                ' Code properties use AppCode as their type and CodeProperty as their kind. Unlike
                ' the value properties, none of them sets MaxLength, TypeRef or Capitalization
                ' here.
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' The schema types every code property as AppCode, not String, even though each
                ' reads a column just as the value properties do.
                .Type = GetType(AppCode)
                .Caption = "Address Type Code"
                .Description = "This code property displays the Address Type code."
                ' Four code properties are required: address type, address status, customer class
                ' and customer status. All the others are optional.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' Each code property adds exactly one "Type" parameter naming its code type; here
                ' it is ADDRESS_TYPE. The third argument is False on every code property in this
                ' schema.
                .Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
            End With
            ' From here to the end, every property is a CodePropertyInfo with one Type parameter.
            newSchema.Add(addressTypeCode)

            ' AddressStatus Code Property
            Dim addressStatusCode As New CodePropertyInfo()
            With addressStatusCode
                .Name = "AddressStatusCode"
                .ColumnName = "ADDRESS_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Address Status Code"
                .Description = "This code property displays the Address Status code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' In every code property here, the code type is the ColumnName with its trailing
                ' _CODE removed; ADDRESS_STATUS_CODE gives ADDRESS_STATUS. The two strings are
                ' typed separately, so renaming a column does not rename its code type.
                .Parameters.Add(New CodeParameter("Type", "ADDRESS_STATUS", False))
            End With
            newSchema.Add(addressStatusCode)

            ' Postal Override Code Property
            Dim postalOverrideCode As New CodePropertyInfo()
            With postalOverrideCode
                .Name = "PostalOverrideCode"
                .ColumnName = "POSTAL_OVERRIDE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Postal Override Code"
                .Description = "This code property displays the Postal Override code."
                .AccessModifier = AccessModifiers.Public
                ' The postal override and postal error codes are optional, unlike the address type
                ' and status above.
                .Parameters.Add(New CodeParameter("Type", "POSTAL_OVERRIDE", False))
            End With
            newSchema.Add(postalOverrideCode)

            ' Postal Error Code Property
            Dim postalErrorCode As New CodePropertyInfo()
            With postalErrorCode
                .Name = "PostalErrorCode"
                .ColumnName = "POSTAL_ERROR_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Postal Error Code"
                .Description = "This code property displays the Postal Error code."
                .AccessModifier = AccessModifiers.Public
                ' Postal error code, optional, with the POSTAL_ERROR code type.
                .Parameters.Add(New CodeParameter("Type", "POSTAL_ERROR", False))
            End With
            newSchema.Add(postalErrorCode)

            ' Customer Class Code Property
            Dim customerClassCode As New CodePropertyInfo()
            With customerClassCode
                .Name = "CustomerClassCode"
                .ColumnName = "CUSTOMER_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Customer Class Code"
                .Description = "This code property displays the Customer Class code."
                ' Customer class is required, like the address type and status codes above.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
            End With
            newSchema.Add(customerClassCode)

            ' Customer Status Code Property
            Dim customerStatusCode As New CodePropertyInfo()
            With customerStatusCode
                .Name = "CustomerStatusCode"
                .ColumnName = "CUSTOMER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Customer Status Code"
                .Description = "This code property displays the Customer Status code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' Customer status is the fourth and last required code property.
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
            End With
            newSchema.Add(customerStatusCode)

            ' Gender Code Property
            Dim genderCode As New CodePropertyInfo()
            With genderCode
                .Name = "GenderCode"
                .ColumnName = "GENDER_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Gender Code"
                .Description = "This code property displays the Gender code."
                .AccessModifier = AccessModifiers.Public
                ' Gender and the demographic codes that follow are optional, each with its own
                ' code type.
                .Parameters.Add(New CodeParameter("Type", "GENDER", False))
            End With
            newSchema.Add(genderCode)

            ' Ethnicity Code Property
            Dim ethnicityCode As New CodePropertyInfo()
            With ethnicityCode
                .Name = "EthnicityCode"
                .ColumnName = "ETHNICITY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Ethnicity Code"
                .Description = "This code property displays the Ethnicity code."
                .AccessModifier = AccessModifiers.Public
                ' Ethnicity code, optional, with the ETHNICITY code type.
                .Parameters.Add(New CodeParameter("Type", "ETHNICITY", False))
            End With
            newSchema.Add(ethnicityCode)

            ' Annual Income Range Code Property
            Dim annualIncomeRangeCode As New CodePropertyInfo()
            With annualIncomeRangeCode
                .Name = "AnnualIncomeRangeCode"
                .ColumnName = "ANNUAL_INCOME_RANGE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Annual Income Range Code"
                .Description = "This code property displays the Annual Income Range code."
                .AccessModifier = AccessModifiers.Public
                ' Annual income range code, optional.
                .Parameters.Add(New CodeParameter("Type", "ANNUAL_INCOME_RANGE", False))
            End With
            newSchema.Add(annualIncomeRangeCode)

            ' Job Function Code Property
            Dim jobFunctionCode As New CodePropertyInfo()
            With jobFunctionCode
                .Name = "JobFunctionCode"
                .ColumnName = "JOB_FUNCTION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Job Function Code"
                .Description = "This code property displays the Job Function code."
                .AccessModifier = AccessModifiers.Public
                ' Job function code, optional.
                .Parameters.Add(New CodeParameter("Type", "JOB_FUNCTION", False))
            End With
            newSchema.Add(jobFunctionCode)

            ' Revenue Range Code Property
            Dim revenueRangeCode As New CodePropertyInfo()
            With revenueRangeCode
                .Name = "RevenueRangeCode"
                .ColumnName = "REVENUE_RANGE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Revenue Range Code"
                .Description = "This code property displays the Revenue Range code."
                .AccessModifier = AccessModifiers.Public
                ' Revenue range code, optional.
                .Parameters.Add(New CodeParameter("Type", "REVENUE_RANGE", False))
            End With
            newSchema.Add(revenueRangeCode)

            ' Staff Range Code Property
            Dim staffRangeCode As New CodePropertyInfo()
            With staffRangeCode
                .Name = "StaffRangeCode"
                .ColumnName = "STAFF_RANGE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Staff Range Code"
                .Description = "This code property displays the Staff Range code."
                .AccessModifier = AccessModifiers.Public
                ' Staff range code, optional.
                .Parameters.Add(New CodeParameter("Type", "STAFF_RANGE", False))
            End With
            newSchema.Add(staffRangeCode)

            ' List Code Property
            Dim listCode As New CodePropertyInfo()
            With listCode
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "List Code"
                .Description = "This code property displays the List code."
                .AccessModifier = AccessModifiers.Public
                ' LIST_CODE gives the code type LIST by the same removal of _CODE.
                .Parameters.Add(New CodeParameter("Type", "LIST", False))
            End With
            newSchema.Add(listCode)

            ' Primary Phone Location Code Property
            Dim primaryPhoneLocationCode As New CodePropertyInfo()
            With primaryPhoneLocationCode
                .Name = "PrimaryPhoneLocationCode"
                .ColumnName = "PRIMARY_PHONE_LOCATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Primary Phone Location Code"
                .Description = "This code property displays the Primary Phone Location code."
                .AccessModifier = AccessModifiers.Public
                ' Primary phone location code. The schema does not tie it to the PrimaryPhone
                ' value column.
                .Parameters.Add(New CodeParameter("Type", "PRIMARY_PHONE_LOCATION", False))
            End With
            newSchema.Add(primaryPhoneLocationCode)

            ' Primary Fax Location Code Property
            Dim primaryFaxLocationCode As New CodePropertyInfo()
            With primaryFaxLocationCode
                .Name = "PrimaryFaxLocationCode"
                .ColumnName = "PRIMARY_FAX_LOCATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Primary Fax Location Code"
                .Description = "This code property displays the Primary Fax Location code."
                .AccessModifier = AccessModifiers.Public
                ' Primary fax location code, optional.
                .Parameters.Add(New CodeParameter("Type", "PRIMARY_FAX_LOCATION", False))
            End With
            newSchema.Add(primaryFaxLocationCode)

            ' Primary Email Location Code Property
            Dim primaryEmailLocationCode As New CodePropertyInfo()
            With primaryEmailLocationCode
                .Name = "PrimaryEmailLocationCode"
                .ColumnName = "PRIMARY_EMAIL_LOCATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Primary Email Location Code"
                .Description = "This code property displays the Primary Email Location code."
                .AccessModifier = AccessModifiers.Public
                ' Primary email location code, optional.
                .Parameters.Add(New CodeParameter("Type", "PRIMARY_EMAIL_LOCATION", False))
            End With
            newSchema.Add(primaryEmailLocationCode)

            ' Preferred Communication Method Code Property
            Dim preferredCommunicationMethodCode As New CodePropertyInfo()
            With preferredCommunicationMethodCode
                .Name = "PreferredCommunicationMethodCode"
                ' The column and code type names are abbreviated (PREFERRED_COMM_METHOD), while
                ' the property name is spelled out in full.
                .ColumnName = "PREFERRED_COMM_METHOD_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Preferred Communication Method Code"
                .Description = "This code property displays the Preferred Communication Method code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "PREFERRED_COMM_METHOD", False))
            End With
            ' Last property added. Nothing is added to newSchema after this point; the next step
            ' registers the schema itself.
            newSchema.Add(preferredCommunicationMethodCode)

            ' Registers the finished schema. Every property info has already been filled in and
            ' added by this point. If any assignment above throws, this line is not reached and
            ' nothing is registered.
            Schemas.Add(newSchema)
        End Sub

#End Region

    End Class
End Namespace
