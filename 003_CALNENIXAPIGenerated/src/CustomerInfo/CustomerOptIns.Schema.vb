' Builds the metadata schema for the customer opt-in collection and registers it. The schema maps
' each business property to a column of the CUS_OPT_IN table with its type, caption, length or
' numeric range, required and read-only rules, code-list parameters and links to other
' collections. InitializeSchema creates one Schema, names it after _ListInterface, and adds value,
' code and list property descriptions in a fixed order. Only at the end does it hand the schema to
' Schemas. RelationshipPair entries refer to properties by the Name strings set here, so renaming
' a property means updating every pair that mentions it.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace CustomerInfo
    Partial Public Class CustomerOptIns

        ''' <summary>
        ''' Override of the base schema hook. It reads _ListInterface.FullName, so _ListInterface
        ''' must already hold a type, as InitializeClass sets it. With Nothing there, the FullName
        ''' access raises a NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            '---------------------------------------------------------------------------
            ' Create a schema object for this class
            '---------------------------------------------------------------------------

            Dim oSchema As ISchema
            ' A fresh Schema is built on each run. Nothing reaches Schemas until the last
            ' statement, so an exception part way through leaves no half-filled schema registered.
            oSchema = New Schema

            With oSchema
                ' Keyed by the collection interface's full name, for example
                ' CALNENIX.API.CustomerInfo.ICustomerOptIns, not by the item interface.
                .Name = _ListInterface.FullName
                .ItemCaption = "Customer Opt In"
                ' Every ColumnName below refers to a column of this one table, CUS_OPT_IN.
                .TableName = "CUS_OPT_IN"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
                '---------------------------------------------------------------------------
                ' Property:         CustomerOptInId
                ' Applies to:       ICustomerOptIn.CustomerOptInId
                '                   ICustomerOptIns collection
                '
                ' Description:      The unique identifier for a Customer Opt-In record. 
                '
                ' Type:             Long
                ' Read-Only:        True
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         True
                ' CodeRef:          NUMERIC_ID
                '---------------------------------------------------------------------------
                Dim oProperty As New LongValuePropertyInfo
                ' CustomerOptInId is the only property given a KeyPosition, so it alone forms the
                ' key. It is auto-numbered, required, and read-only on update, so once stored it
                ' is not changed through an update.
                With oProperty
                    .Name = "CustomerOptInId"
                    .ColumnName = "CUS_OPT_IN_ID"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Customer Opt-In Id"
                    .Description = "This value property displays the Customer Opt In ID."
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .PropertySequenceNumber = 1
                    .MinValue = 0
                    ' The range 0 to 999999999999 (twelve nines) exceeds Int32's maximum of
                    ' 2147483647. This is why the type is Int64 and the literal is a Long. The
                    ' same range is reused for every NUMERIC_ID property below.
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(oProperty)


                '---------------------------------------------------------------------------
                ' Property:         MasterCustomerId
                ' Applies to:       ICustomerOptIn.MasterCustomerId
                '                   ICustomerOptIns collection
                '
                ' Description:      The Customer ID of the customer which opts in/out of  
                '                   information. The Sub ID value will intiually be set 
                '                   to 0. If the customer requests different delivery
                '                   address values for different information types the
                '                   Sub ID value will be incremented. 
                '
                ' Type:             String
                ' Read-Only:        True
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         True
                ' CodeRef:          CUSTOMER_ID
                '---------------------------------------------------------------------------

                Dim oMasterCustomerId As StringValuePropertyInfo
                oMasterCustomerId = New StringValuePropertyInfo
                ' Part of the composite customer key that the CustomerInfo, OrderMbrSubscriptions
                ' and CustomerAddress relationships below match on. It is required and read-only
                ' on update.
                With oMasterCustomerId
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Master Customer Id"
                    .Description = "This value property displays the Master Customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .PropertySequenceNumber = 2
                    ' The limit comes from the runtime parameter CustomerIDLength, read once when
                    ' this schema is built. A later change to the parameter does not alter this
                    ' already-built schema.
                    .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.AllCaps
                    ' Together with AllCaps, these settings ask for the ID to be upper-cased and
                    ' padded on the left with the character 0, with no prefix added.
                    .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                    .PaddingCharacter = CType("0", Char)
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(oMasterCustomerId)


                '---------------------------------------------------------------------------
                ' Property:         SubCustomerId
                ' Applies to:       ICustomerOptIn.SubCustomerId
                '                   ICustomerOptIns collection
                '
                ' Description:      The Sub ID value will intiually be set to 0. If the 
                '                   customer requests different delivery address values 
                '                   for different information types (newsletter versus
                '                   sales information for example) the Sub ID value will 
                '                   be incremented. 
                '
                ' Type:             Integer
                ' Read-Only:        True
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         True
                ' CodeRef:          SUB_SEQUENCE
                '---------------------------------------------------------------------------

                Dim oSubCustomerId As IntegerValuePropertyInfo
                oSubCustomerId = New IntegerValuePropertyInfo
                ' Second half of the composite customer key used in the relationships below. It is
                ' required, read-only on update, and defaults to 0.
                With oSubCustomerId
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Int32)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Sub Customer Id"
                    .Description = "This value property displays the Sub Customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .PropertySequenceNumber = 3
                    .DefaultValue = 0
                    .MinValue = 0
                    ' The range 0 to 999 allows at most three digits for the sub customer number.
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(oSubCustomerId)


                ' OrganizationId and OrganizationUnitId are set up identically. Both are required,
                ' read-only on update, limited to 8 upper-case characters, and typed ORG. Neither
                ' takes part in any relationship in this schema.
                Dim oOrganizationId As StringValuePropertyInfo
                oOrganizationId = New StringValuePropertyInfo
                With oOrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Organization Id"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .PropertySequenceNumber = 4
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.AllCaps
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(oOrganizationId)

                Dim oOrganizationUnitId As StringValuePropertyInfo
                oOrganizationUnitId = New StringValuePropertyInfo
                With oOrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the organization unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .PropertySequenceNumber = 5
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.AllCaps
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(oOrganizationUnitId)

                ' ProductId is optional and has no read-only rule, unlike the key fields above. It
                ' is the parent side of the OrderMbrSubscriptions link, where it is matched
                ' against that collection's SubProductId.
                Dim oProductId As New LongValuePropertyInfo
                With oProductId
                    .Name = "ProductId"
                    .ColumnName = "PRODUCT_ID"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Product Id"
                    .Description = "This value property displays the product ID."
                    .IsValueType = True
                    ' PropertySequenceNumber does not follow the order of the Add calls. For
                    ' example, 6 belongs to OptionTypeCode further down, 7, 8, 17 and 22 are never
                    ' assigned, and the date fields below run 13, 11, 14, 12.
                    .PropertySequenceNumber = 9
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(oProductId)
                '  PRODUCT_ID Long

                Dim oOptionDescription As New StringValuePropertyInfo

                ' OptionDescription is required and may hold up to 500 characters. This is the
                ' largest length limit in this schema.
                With oOptionDescription
                    .Name = "OptionDescription"
                    .ColumnName = "OPTION_DESCR"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Description"
                    .Description = "This value property displays a description of the customer's option."
                    .IsValueType = True
                    .IsRequired = True
                    .PropertySequenceNumber = 10
                    .MaxLength = 500
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"

                End With
                .Add(oOptionDescription)

                '---------------------------------------------------------------------------
                ' Property:         OptedInFlag
                ' Applies to:       ICustomerOptIn.OptedInFlag
                '                   ICustomerOptIns collection
                '
                ' Description:      Did the Customer choose to Opt In for the Option Type?
                '                   True = Yes,   False = No
                '
                ' Type:             Boolean
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          YES_NO                   
                '--------------------------------------------------------------------------

                Dim oOptedInFlag As New BooleanValuePropertyInfo

                ' OptedInFlag is a plain Boolean with no default and no required rule. It sits at
                ' sequence 13, between the opted-out date (12) and the expiration date (14).
                With oOptedInFlag
                    .Name = "OptedInFlag"
                    .ColumnName = "OPTED_IN_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Opted-In"
                    .Description = "This value property allows for the setting of the Opted In flag."
                    .IsValueType = True
                    .PropertySequenceNumber = 13
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(oOptedInFlag)

                '--------------------------------------------------------------------------
                ' Property:         OptedInDate
                ' Applies to:       ICustomerOptIn.OptedInDate
                '                   ICustomerOptIns collection
                '
                ' Description:      Gives the date the customer Opted In for the Option
                '                   Type.
                '
                ' Type:             Date
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          datetime
                '---------------------------------------------------------------------------

                Dim oOptedInDate As New DateValuePropertyInfo

                ' OptedInDate, OptInExpirationDate and OptedOutDate are all optional dates with
                ' TypeRef datetime and no default. Nothing here ties their values to OptedInFlag.
                With oOptedInDate
                    .Name = "OptedInDate"
                    .ColumnName = "OPTED_IN_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Opted In Date"
                    .Description = "This value property displays the Opted In date."
                    .IsValueType = True
                    .PropertySequenceNumber = 11
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(oOptedInDate)


                Dim oOptInExpirationDate As New DateValuePropertyInfo

                ' OptInExpirationDate uses the short caption Exp and has no header block.
                ' Otherwise it is built like the other opt-in dates.
                With oOptInExpirationDate
                    .Name = "OptInExpirationDate"
                    .ColumnName = "OPT_IN_EXPIRATION_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Exp"
                    .Description = "This value property displays the Opt In Expiration Date."
                    .IsValueType = True
                    .PropertySequenceNumber = 14
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(oOptInExpirationDate)

                '--------------------------------------------------------------------------
                ' Property:         OptedOutDate
                ' Applies to:       ICustomerOptIn.OptedOutDate
                '                   ICustomerOptIns collection
                '
                ' Description:      Gives the date the customer Opted Out of the Option 
                '                   Type.
                '
                ' Type:             Date
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          datetime
                '--------------------------------------------------------------------------

                Dim oOptedOutDate As New DateValuePropertyInfo

                ' OptedOutDate is the last of the three opt-in dates, at sequence 12.
                With oOptedOutDate
                    .Name = "OptedOutDate"
                    .ColumnName = "OPTED_OUT_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Opted Out Date"
                    .Description = "This value property displays the Opted Out Date."
                    .IsValueType = True
                    .PropertySequenceNumber = 12
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(oOptedOutDate)

                '--------------------------------------------------------------------------
                ' Property:         PreferredCommunicatinSeq
                ' Applies to:       ICustomerOptIn.PreferredCommunicatinSeq
                '                   ICustomerOptIns collection
                '
                ' Description:      The Preferred Communication ID which the member 
                '                   selected at the time the customer Opted In for the
                '                   option type.
                '
                ' Type:             Long
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          NUMERIC_ID
                '---------------------------------------------------------------------------

                Dim oPreferredCommunicationMethodId As New LongValuePropertyInfo

                ' The schema registers the property under the Name string, spelled exactly as it
                ' is here. The local variable's different name plays no part. Its column is
                ' PREFERRED_COMMUNICATION_SEQ.
                With oPreferredCommunicationMethodId
                    .Name = "PreferredCommunicatinSeq"
                    .ColumnName = "PREFERRED_COMMUNICATION_SEQ"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Preferred Communicatin Seq"
                    .Description = "This value property displays the Preferred Communicatin Seq."
                    .IsValueType = True
                    .PropertySequenceNumber = 19
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(oPreferredCommunicationMethodId)

                '--------------------------------------------------------------------------
                ' Property:         PreferredAddressId
                ' Applies to:       ICustomerOptIn.PreferredAddressId
                '                   ICustomerOptIns collection
                '
                ' Description:      The Address ID which the member selected at the time
                '                   the customer Opted In for the option type.
                '
                ' Type:             Long
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          NUMERIC_ID
                '--------------------------------------------------------------------------

                Dim oPreferredAddressId As New LongValuePropertyInfo

                ' PreferredAddressId is the parent side of the CustomerAddress link below, where
                ' it is matched against CustomerAddressId alongside the two customer key fields.
                With oPreferredAddressId
                    .Name = "PreferredAddressId"
                    .ColumnName = "PREFERRED_ADDRESS_ID"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Address Id"
                    .Description = "This value property displays the Preferred Address ID."
                    .IsValueType = True
                    .PropertySequenceNumber = 21
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(oPreferredAddressId)

                '--------------------------------------------------------------------------
                ' Property:         Comments
                ' Applies to:       ICustomerOptIn.Comments
                '                   ICustomerOptIns collection
                '
                ' Description:      Any comments for this customer option
                '
                ' Type:             String
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          COMMENTS_MEDIUM
                '--------------------------------------------------------------------------

                Dim oComments As New StringValuePropertyInfo

                ' Comments is a free-text note of at most 255 characters, typed COMMENTS_MEDIUM.
                With oComments
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Comments"
                    .Description = "This value property displays any comments."
                    .IsValueType = True
                    .PropertySequenceNumber = 23
                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "COMMENTS_MEDIUM"
                End With
                .Add(oComments)

                '---------------------------------------------------------------------------
                ' Property:         AddedBy
                ' Applies to:       ICustomerOptIn.AddedBy
                '                   ICustomerOptIns collection
                '
                ' Description:      Name of the operator adding the record.
                '
                ' Type:             String
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         True
                ' CodeRef:          USER_ID
                ' Max Length:       20
                '--------------------------------------------------------------------------
                Dim oAddedBy As New StringValuePropertyInfo

                ' AddedBy is stored in column ADDOPER. It is required, limited to 20 characters,
                ' and upper-cased.
                With oAddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .PropertySequenceNumber = 24
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.AllCaps
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(oAddedBy)

                '---------------------------------------------------------------------------
                ' Property:         AddedOn
                ' Applies to:       ICustomerOptIn.AddedOn
                '                   ICustomerOptIns collection
                '
                ' Description:      Date the information request was added to the system
                '
                ' Type:             Date
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         True
                ' CodeRef:          datetime
                '--------------------------------------------------------------------------
                Dim oAddedOn As New DateValuePropertyInfo

                With oAddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    .PropertySequenceNumber = 25
                    ' The default is computed when InitializeSchema runs, so it is the date the
                    ' schema was built, with no time part, not the moment each record is created.
                    ' A schema built yesterday still offers yesterday's date.
                    .DefaultValue = Date.Today.Date
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(oAddedOn)

                '---------------------------------------------------------------------------
                ' Property:         ChangedBy
                ' Applies to:       ICustomerOptIn.ChangedBy
                '                   ICustomerOptIns collection
                '
                ' Description:      Name of the operator changing the information. 
                '
                ' Type:             String
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          USER_ID
                ' Max Length:       20
                '--------------------------------------------------------------------------
                Dim oChangedBy As New StringValuePropertyInfo

                ' ChangedBy has the same 20-character, upper-case rules as AddedBy, but it is
                ' optional and stored in MODOPER.
                With oChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .PropertySequenceNumber = 26
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.AllCaps
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(oChangedBy)

                '--------------------------------------------------------------------------
                ' Property:         ChangedOn
                ' Applies to:       ICustomerOptIn.ChangedOn
                '                   ICustomerOptIns collection
                '
                ' Description:      Gives the date when the record was last changed.
                '
                ' Type:             Date
                ' Read-Only:        False
                ' Persistent:       True
                ' Ignore Dirty:     False
                ' Required:         False
                ' CodeRef:          datetime
                '---------------------------------------------------------------------------

                Dim oChangedOn As New DateValuePropertyInfo
                ' ChangedOn is stored in MODDATE. Unlike AddedOn, it has no default and is
                ' optional.
                With oChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .PropertySequenceNumber = 27
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(oChangedOn)
                '======================================================================================================================================
                Dim oConcurrencyId As New LongValuePropertyInfo

                ' ConcurrencyId is required and defaults to 0. It has its own TypeRef,
                ' CONCURRENCY_ID, rather than NUMERIC_ID.
                With oConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Int64)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    .PropertySequenceNumber = 28
                    .DefaultValue = 0
                    ' The range is symmetric around zero, -999999999999 to 999999999999, which
                    ' lets the value be negative. The ID fields above all start at 0.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(oConcurrencyId)

                ' Of the six columns listed in the comments below, PREFERRED_COMMUNICATION_SEQ is
                ' defined above as PreferredCommunicatinSeq. The last three are defined further
                ' down as code properties.
                Dim oPreferredCommunicationText As New StringValuePropertyInfo
                ' PREFERRED_COMMUNICATION_SEQ Long

                ' PREFERRED_COMMUNICATION_METHOD_CODE VarChar (20)

                ' PREFERRED_ADDRESS_TYPE_CODE VarChar (20)

                ' COMMUNICATION_CHOICE_CODE VarChar (20)

                ' EMAIL_FAX_USE_CODE VarChar (20)

                ' ADDRESS_USE_CODE VarChar (20)

                With oPreferredCommunicationText


                    ' PreferredCommunicationMethodCode is a plain string, not a CodePropertyInfo,
                    ' so no Subsystem or Type parameters are attached. It has a 20-character
                    ' limit, TypeRef varchar, and no PropertySequenceNumber.
                    .Name = "PreferredCommunicationMethodCode"
                    .ColumnName = "PREFERRED_COMMUNICATION_METHOD_CODE"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Communication Method"
                    .Description = "This property displays the Preferred Communication Method of the customer."
                    .IsValueType = True

                    .MaxLength = 20
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                .Add(oPreferredCommunicationText)
                Dim oPreferredAddressTypeText As New StringValuePropertyInfo

                With oPreferredAddressTypeText


                    ' PreferredAddressTypeCode is also a plain string, but it is upper-cased and
                    ' typed CODE_CODE. No MaxLength or sequence number is set for it here.
                    .Name = "PreferredAddressTypeCode"
                    .ColumnName = "PREFERRED_ADDRESS_TYPE_CODE"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Preferred Address Type"
                    .Description = "This code property displays the Preferred Address Type selected for the opt in by a customer"
                    .IsValueType = True

                    .Capitalization = CapitalizationRuleEnum.AllCaps
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CODE_CODE"
                End With
                .Add(oPreferredAddressTypeText)

                '--------------------------------------------------------------------------
                ' Property:         OptionTypeCode
                ' Applies to:       ICustomerOptIn.OptionTypeCode
                '                   ICustomerOptIns collection
                '
                ' Description:      Display the Option Type Code that the customer wants
                '                   to Opt In or Out of / Accept or Deny the Option Type
                '                   For example do they accept the Terms of Sale or do 
                '                   they accept the advice to sign up for the Sales 
                '                   Advice option choices listed in the associated table.
                '
                ' Type:             AppCode
                ' PropertyType:     Code
                ' Read-Only:        False
                ' Persistent:       True
                ' Required:         True
                ' CodeRef:          MKT, OPTION_TYPE
                '---------------------------------------------------------------------------
                Dim oOptionType As New CodePropertyInfo
                ' The code properties from here on use the AppCode type and PropertyType Code.
                ' Each carries a Subsystem and Type parameter pair, here MKT and OPTION_TYPE,
                ' matching the CodeRef in the header. OptionTypeCode is required.
                With oOptionType
                    .Name = "OptionTypeCode"
                    .ColumnName = "OPTION_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Option Type"
                    .Description = "This code property displays the Option Type code."
                    .PropertySequenceNumber = 6
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    ' Every CodeParameter in this schema passes False as its third argument.
                    .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
                    .Parameters.Add(New CodeParameter("Type", "OPTION_TYPE", False))
                End With
                .Add(oOptionType)
                ' OptOutReasonCode is optional and draws on subsystem CUS with type
                ' OPT_OUT_REASON, not MKT as OptionTypeCode does.
                Dim oOptOutReason As New CodePropertyInfo
                With oOptOutReason
                    .Name = "OptOutReasonCode"
                    .ColumnName = "OPT_OUT_REASON_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Opted-Out Reason"
                    .Description = "This code property displays the Opt Out Reason code."
                    .PropertySequenceNumber = 15
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New CodeParameter("Type", "OPT_OUT_REASON", False))
                End With
                .Add(oOptOutReason)
                ' CommunicationChoiceCode uses MKT and COMMUNICATION_CHOICE. It is optional and
                ' shown with the caption Use Option Communication Method.
                Dim oCommunicationChoiceType As New CodePropertyInfo
                With oCommunicationChoiceType
                    .Name = "CommunicationChoiceCode"
                    .ColumnName = "COMMUNICATION_CHOICE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Use Option Communication Method"
                    .Description = "This code property displays the Communication Choice code."
                    .PropertySequenceNumber = 16
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
                    .Parameters.Add(New CodeParameter("Type", "COMMUNICATION_CHOICE", False))
                End With
                .Add(oCommunicationChoiceType)

                ' EmailFaxUseCode uses CUS and EMAIL_FAX_USE, and is optional.
                Dim oEmailFaxUseCode As New CodePropertyInfo
                With oEmailFaxUseCode
                    .Name = "EmailFaxUseCode"
                    .ColumnName = "EMAIL_FAX_USE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Email Or Fax"
                    .Description = "This code property displays the Email Fax Use code."
                    .PropertySequenceNumber = 18
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New CodeParameter("Type", "EMAIL_FAX_USE", False))
                End With
                .Add(oEmailFaxUseCode)
                ' AddressUseCode uses subsystem ADR with type ADDRESS_USE, and is optional.
                Dim oAddressUseCode As New CodePropertyInfo
                With oAddressUseCode
                    .Name = "AddressUseCode"
                    .ColumnName = "ADDRESS_USE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Address to Use"
                    .Description = "This code property displays the Address Use code."
                    .PropertySequenceNumber = 20
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "ADR", False))
                    .Parameters.Add(New CodeParameter("Type", "ADDRESS_USE", False))
                End With
                .Add(oAddressUseCode)
                ' OptionShortName is required and is the only property given a
                ' DatabaseFillPriority, set to First. Together with OptionTypeCode, it is one of
                ' the two keys of the MarketingOptInOptionsView link below.
                Dim oOptionShortName As New CodePropertyInfo
                With oOptionShortName
                    .Name = "OptionShortName"
                    .ColumnName = "OPTION_SHORT_NAME"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Option Short Name"
                    .Description = ""
                    .PropertySequenceNumber = 29
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New CodeParameter("Type", "OPT_IN_INTEREST_AREA", False))
                End With
                .Add(oOptionShortName)

                Dim oOptionShortSubName As New CodePropertyInfo
                With oOptionShortSubName
                    .Name = "OptionShortSubName"
                    .ColumnName = "OPTION_SHORT_SUBNAME"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    ' OptionShortSubName is typed AppSubcode rather than AppCode. It uses the same
                    ' CUS and OPT_IN_INTEREST_AREA parameters as OptionShortName and is optional.
                    .Type = GetType(AppSubcode)
                    .Caption = "Option Short SubName"
                    .Description = ""
                    .PropertySequenceNumber = 30
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New CodeParameter("Type", "OPT_IN_INTEREST_AREA", False))
                End With
                .Add(oOptionShortSubName)

                '--------------------------------------------------------------------------
                ' List Property:    CustomerInfo
                ' Applies to:       ICustomerOptIn interface
                ' Description:      The customer associated with the CustomerOptIn object.
                '--------------------------------------------------------------------------
                Dim oCustomerInfo As New ListPropertyInfo

                ' CustomerInfo links each opt-in to at most one ICustomer from an ICustomers
                ' collection, with MinOccurs 0 and MaxOccurs 1. The match requires both customer
                ' key fields.
                With oCustomerInfo
                    .Name = "CustomerInfo"
                    .Type = GetType(API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "CustomerInfo"
                    .Description = "This list property displays customer information."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' In each RelationshipPair the first name is a property of this opt-in and the
                    ' second a property of the target, as the ProductId to SubProductId and
                    ' PreferredAddressId to CustomerAddressId pairs below show.
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ChildOfParent
                    .AccessModifier = AccessModifiers.Public
                End With

                .Add(oCustomerInfo)



                ' OrderMbrSubscriptions is the only ParentOfChild link here. It matches on three
                ' keys, with this ProductId compared against the subscriptions' SubProductId.
                Dim oOrderMbrSubscriptions As New ListPropertyInfo
                With oOrderMbrSubscriptions
                    .Name = "OrderMbrSubscriptions"
                    .Type = GetType(CALNENIX.API.OrderInfo.IOrderMembershipSubscriptions)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "Order Mbr Subscriptions"
                    .Description = "This list property displays ordered subscriptions."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderMembershipSubscriptions)
                    .Relationship.MinOccurs = 0
                    ' MaxOccurs is 0 here, while the other three links use 1.
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("ProductId", "SubProductId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ParentOfChild

                    .AccessModifier = AccessModifiers.Public

                End With
                .Add(oOrderMbrSubscriptions)


                ' MarketingOptInOptionsView is keyed by the option codes, OptionTypeCode and
                ' OptionShortName, not by customer, and matches at most one view row.
                Dim oMarketingOptInOptionsView As New ListPropertyInfo
                With oMarketingOptInOptionsView
                    .Name = "MarketingOptInOptionsView"
                    .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "MarketingOptInOptionsView"
                    .Description = "This list property displays a view of the various marketing opt-in options."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingOptInOptionsViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("OptionTypeCode", "OptionTypeCode", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("OptionShortName", "OptionShortName", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ChildOfParent

                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(oMarketingOptInOptionsView)

                Dim oCustomerAddress As New ListPropertyInfo
                With oCustomerAddress
                    .Name = "CustomerAddress"
                    .Type = GetType(API.CustomerInfo.ICustomerAddress)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = "CustomerAddress"
                    .Description = "This list property displays the customer's addresses."
                    .IsValueType = False


                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddresses)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The address link lists the preferred address id together with both customer
                    ' key fields. All three pairs must be considered, so the address is matched on
                    ' the same customer as well as on its id.
                    .Relationship.Add(New RelationshipPair("PreferredAddressId", "CustomerAddressId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ChildOfParent

                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(oCustomerAddress)

                ' DeliveryMethodCode has no ColumnName and no sequence number, unlike the
                ' table-backed values above. It is a plain string with an empty description.
                Dim oDeliveryMethodCode As New StringValuePropertyInfo
                With oDeliveryMethodCode
                    .Name = "DeliveryMethodCode"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Delivery Method Code"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(oDeliveryMethodCode)

                ' DeliveryMethodCodeList is object-valued, holding an ICodeList. It is still
                ' marked as a DataValue with IsValueType True, and like DeliveryMethodCode it has
                ' no ColumnName.
                Dim oDeliveryMethodCodeList As New ObjectValuePropertyInfo
                With oDeliveryMethodCodeList
                    .Name = "DeliveryMethodCodeList"
                    .Type = GetType(CALNENIX.API.Core.ICodeList)
                    .PropertyType = PropertyTypeEnum.DataValue
                    .Caption = "Deleivery Method Code List"
                    .Description = "Returns all the valid delivery mmethod for a customer"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(oDeliveryMethodCodeList)

            End With

            ' The schema is registered only after every property and relationship has been added.
            Schemas.Add(oSchema)

        End Sub
    End Class
End Namespace
