Imports CALNENIX.API.Core

Namespace AdvertisingInfo
    ''' <summary>
    ''' Bindable collection of advertiser records keyed by MasterCustomerId plus SubCustomerId.
    ''' InitializeSchema defines each stored column, its limits and padding, the code lists it draws
    ''' on, and the child lists hung off each advertiser.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of Advertising Customer objects")> _
     <System.ComponentModel.ListBindable(True)> _
     <System.ComponentModel.Bindable(True)> _
     Public Class AdvertisingCustomers
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers


        ' Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers

#Region " Class Support Code "

        ''' <summary>
        ''' Default constructor; InitializeClass supplies the name "AdvertisingCustomers" because no
        ''' name is given.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Named instance tied to a parent business object; a non-empty name here is kept by
        ''' InitializeClass.
        ''' </summary>
        Public Sub New(Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor for the Serializable collection; the runtime looks for
        ''' exactly this signature.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ' Implements CALNENIX.API.Core.BusinessObjectCollection
        Protected Overrides Sub InitializeClass()

            ' Name overridden only when instances need to be distinguished
            ' to improve performance, e.g., codes collections
            If Name.Length = 0 Then
                ' Only applied when no name was passed in, so a name set through the named
                ' constructor is kept.
                Name = "AdvertisingCustomers"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.AdvertisingInfo
            _ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers)
            ' The concrete list type is looked up from the interface, so the type registered in
            ' App for IAdvertisingCustomers is what gets built.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
            ' The item type comes from the same lookup. Item, AddNew and CreateNew cast their
            ' results to IAdvertisingCustomer, so the registered type must implement it.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Type Specific Implementations "

        ' IBusinessObject.Item
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers.Item
            Get
                ' Out-of-range and negative indexes return Nothing instead of throwing, so callers
                ' must check for Nothing. And evaluates both sides, which is harmless here because
                ' neither side has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(Me(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
                End If
                Return Nothing
            End Get
        End Property

        ' Generated
        Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers.Fill
            ' Clears any earlier filter conditions first; otherwise they would still apply and
            ' narrow this load beyond the customer asked for.
            Me.Filter.Reset()
            ' Filters on both key parts, so a load returns the rows for one advertiser and one sub
            ' customer, not every sub customer under the master ID.
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            Me.Filter.Add("SubCustomerId", SubCustomerId)
            ' Runs the base Fill with the filter built above. Calling it before the Add lines
            ' would load with the old or empty filter.
            Me.Fill() ' Calls Base Fill()
        End Sub

        ' Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers
        Public Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers.Add
            Me.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' Count - 1 is the new item's index only when the base Add appends at the end of the
            ' list.
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers.AddNew
            Return CType(MyBase.AddNew, CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers.CreateNew
            ' Unlike AddNew, this path sets IsNewObjectFlag explicitly before the object is handed
            ' back.
            Dim o As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            ' Set before the cast so the caller receives the object already marked as new.
            o.IsNewObjectFlag = True
            Return CType(o, CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Definition "

        ''' <summary>
        ''' Builds the one schema for this collection. Value, code and list properties are each
        ''' configured fully in a With block before s.Add, and the schema is registered with Schemas
        ''' only after every property is on it.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim s As CALNENIX.API.Core.ISchema

            s = New CALNENIX.API.Core.Schema
            ' Relies on _ListInterface having been set by InitializeClass before this runs; if it
            ' is Nothing, FullName throws a NullReferenceException.
            s.Name = Me._ListInterface.FullName

            ' Caption to identify the collection of Advertising Customers
            s.ItemCaption = "Advertising Customer"

            s.TableName = "ADV_CUSTOMER"

            ' Maps to a table rather than another database object type.
            s.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


            ' <dictionaryValuePropertyInfo seq="1" len="12" keySeq="1" nullsAllowed="N" dataLink="MASTER_CUSTOMER_ID" codeType="CUSTOMER_ID" gedanClassif="u" descr="[[@al Advertising Customer ID: []  tag used to reference the master customer record for this advertiser. ]]">
            ' </dictionaryValuePropertyInfo>
            Dim vpi_1 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_1
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Advertiser ID"
                .Description = "This value property displays the advertiser customer ID."
                .IsValueType = True
                .IsRequired = True
                ' First part of the composite primary key, required and read-only on update, so an
                ' advertiser's ID cannot be changed once the row exists. Fill filters on exactly
                ' this pair of key columns.
                .IsReadOnly.OnUpdate = True

                ' This value is part of the ordered Primary Key for the Entity
                '     ordinals should be greater than zero
                '     and unique within an entity
                .KeyPosition = 1

                ' < dictionaryStringValueProperty additionalTags="padChar="0" capIndicator="1" padDirection="L" padLen="10"" >
                '</ dictionaryStringValueProperty >
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                ' Upper-cased and left-padded with '0' to fit the runtime CustomerIDLength. If
                ' that length is 10, an entry of "123" is stored as "0000000123".
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(vpi_1)

            ' <dictionaryValuePropertyInfo seq="2" len="3" keySeq="2" dataLink="SUB_CUSTOMER_ID" nullsAllowed="N" codeType="" gedanClassif="u" descr="[[@al Advertising Subcustomer ID: This sub-sequence value defines which subcustomer, under the advertiser customer, is responsible for payment. (Default is 000)]]">
            Dim vpi_6 As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With vpi_6
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the advertiser subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                ' Second key part, also read-only on update. It defaults to 0 and is held to 0
                ' through 999, which fits three digits (000 to 999).
                .IsReadOnly.OnUpdate = True
                ' Field is part of ordered primary key
                .KeyPosition = 2

                .DefaultValue = 0

                ' < dictionaryNumericValueProperty maximum="999" minimum="000" />
                .MinValue = 0
                .MaxValue = 999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "SUB_SEQUENCE"

            End With
            s.Add(vpi_6)

            'Definition of AdvertiserStatusDate value field
            '<dictionaryValuePropertyInfo seq="3" len="-1" dataLink="ADVERTISER_STATUS_DATE" nullsAllowed="N" codeType="" gedanClassif="u" descr="[[@al Client ID: [key default to a specific client] The date last changed. (Defaults to the @fl ServerDateTime. static..since it's a default of this property." />]]">
            Dim vpi_11 As New CALNENIX.API.Core.DateValuePropertyInfo
            With vpi_11
                .Name = "AdvertiserStatusDate"
                .ColumnName = "ADVERTISER_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Status Date"
                .Description = "This value property displays the advertiser status date."
                .IsValueType = True
                ' Required. The default below is App.ServerDateTime as read while this schema is
                ' built, not at the moment a record is created.
                .IsRequired = True

                ' Could be a code, but represents a date value
                .DefaultValue = App.ServerDateTime

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "datetime"

            End With
            s.Add(vpi_11)

            ' <dictionaryValuePropertyInfo seq="4" len="-1" dataLink="DIRECTORY_NAME" nullsAllowed="N" codeType="" gedanClassif="u" descr="[[@al Directory Name: Allows for an override for the Advertising Name. ]]">
            Dim vpi_18 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_18
                .Name = "DirectoryName"
                .ColumnName = "DIRECTORY_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Directory Name"
                .Description = "This value property displays the directory name."
                .IsValueType = True
                .IsRequired = True

                ' Required, capped at 200 characters.
                .MaxLength = 200

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "varchar"

            End With
            s.Add(vpi_18)

            '<dictionaryValuePropertyInfo seq="5" len="-1" dataLink="DIRECTORY_DESCRIPTION" nullsAllowed="N" codeType="" gedanClassif="u"
            'descr="[[@al Directory Description: Allows for an override for the Advertising Description. ]]">
            Dim vpi_19 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_19
                .Name = "DirectoryDescription"
                .ColumnName = "DIRECTORY_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Directory Description"
                .Description = "This value property displays the directory description."
                ' Unlike DirectoryName, this is not marked required; MaxLength below caps it at
                ' 2000 characters.
                .IsValueType = True

                '<dictionaryStringValueProperty capIndicator="0" padChar="" padDirection="L" padLen="0" maximum="16000" minimum="0" default="" />

                .MaxLength = 2000

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "COMMENTS_LONG"
            End With
            s.Add(vpi_19)


            ' <dictionaryValuePropertyInfo seq="8" len="12" keySeq="0" dataLink="PRIMARY_AGENCY_MAST_CUST_ID" nullsAllowed="N" codeType="CUSTOMER_ID" gedanClassif="u" decr="[[@al Agency Master ID: [key default to a specific client] This value represents the agency selected as the Agency of Record. ]]">
            Dim vpi_20 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_20
                .Name = "PrimaryAgencyMasterCustomerId"
                .ColumnName = "PRIMARY_AGENCY_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Agency ID"
                .Description = "This value property displays the primary agency customer ID."
                .IsValueType = True

                ' <dictionaryStringValueProperty additionalTags="padChar=" " capIndicator="1" padDirection="L" padLen="10" maximum="20" minimum="20" />
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                ' Same rules as MasterCustomerId: upper case, left-padded with '0', length from
                ' CustomerIDLength. Not required, so an advertiser may have no primary agency.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "CUSTOMER_ID"
                ' Of the properties defined here, only this one is flagged for advanced search.
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(vpi_20)

            '<dictionaryValuePropertyInfo seq="9" len="3" keySeq="0" dataLink="PRIMARY_AGENCY_SUB_CUST_ID" nullsAllowed="N" gedanClassif="u" descr="[[@al Agency Sub-Sequence ID: Agency Sub-Sequence ID (not to exceed 000-999). ]]">
            Dim vpi_21 As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With vpi_21
                .Name = "PrimaryAgencySubCustomerId"
                .ColumnName = "PRIMARY_AGENCY_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the primary agency subcustomer ID."
                .IsValueType = True
                ' Required with a default of 0 even though the agency master ID is optional, so a
                ' record with no agency still carries sub ID 0. Range is 0 through 999.
                .IsRequired = True
                '     <dictionaryNumericValueProperty additionalTags="restrictionType="maximum" restrictionValue="999" restrictionType="minimum" restrictionValue="0" minAware="n" maxAware="n"/>
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(vpi_21)


            ' <dictionaryValuePropertyInfo seq="5" len="3" nullsAllowed="N" dataLink="GIVE_AGENCY_DISCOUNT_FLAG" codeType="YES_NO" gedanClassif="u" descr="[[@al Give Agency Discount: Flag (Y / N).]]">
            Dim vpi_22 As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With vpi_22
                .Name = "GiveAgencyDiscountFlag"
                .ColumnName = "GIVE_AGENCY_DISCOUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Give Agency Discount"
                .Description = "This value property allows for the setting of the Give Agency Discount flag."
                .IsValueType = True
                ' Exposed as a Boolean that defaults to False, while its TypeRef is the YES_NO
                ' type.
                .DefaultValue = False

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "YES_NO"
            End With
            s.Add(vpi_22)

            '<dictionaryValuePropertyInfo seq="5000" len="20" nullsAllowed="N" dataLink="ADDOPER" codeType="" gedanClassif="s" descr="ID of user who added the record">
            '     <dictionaryStringValueProperty capIndicator="1" padChar="" padDirection="L" padLen="0" maximum="0" minimum="0" default="" />
            'AddedBy value property
            Dim vpi_37_3 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_37_3
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' Required audit field, at most 20 characters and upper-cased.
                .IsRequired = True

                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "USER_ID"
            End With
            s.Add(vpi_37_3)

            '<dictionaryValuePropertyInfo seq="5001" len="-1" nullsAllowed="N" dataLink="ADDDATE" codeType="" gedanClassif="s" descr="Date record originally added - server date.">
            Dim vpi_38 As New CALNENIX.API.Core.DateValuePropertyInfo
            With vpi_38
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Date Added"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "datetime"

            End With
            s.Add(vpi_38)

            '<dictionaryValuePropertyInfo seq="5002" len="20" nullsAllowed="Y" dataLink="MODOPER" codeType="" gedanClassif="s" descr="ID of user who last changed the record">
            '    <dictionaryStringValueProperty capIndicator="1" padChar="" padDirection="L" padLen="0" maximum="0" minimum="0" default="" />
            Dim vpi_39 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_39
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                ' Not required, so a record that was never modified can leave this empty; the same
                ' applies to ChangedOn.
                .IsValueType = True

                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "USER_ID"
            End With
            s.Add(vpi_39)

            '<dictionaryValuePropertyInfo seq="5003" len="-1" dataLink="MODDATE" codeType="" gedanClassif="d" descr="Date record last changed - server date.">
            Dim vpi_40 As New CALNENIX.API.Core.DateValuePropertyInfo
            With vpi_40
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "datetime"
            End With
            s.Add(vpi_40)

            ' <dictionaryValuePropertyInfo seq="5004" len="-1" nullsAllowed="N" dataLink="CONCURRENCY_ID" codeType="" gedanClassif="s" descr="Date and time associated with when the record was last avaialable for change (initially read).">
            ' <dictionaryNumericValueProperty dataType="i8" restrictionIndicator="1"
            ' restrictionType="maximum" restrictionValue="999999999999" restrictionType="minimum" restrictionValue="-999999999999" minAware="n" maxAware="n" ddefault="125">
            ' </dictionaryNumericValueProperty>
            Dim vpi_41 As New CALNENIX.API.Core.LongValuePropertyInfo
            With vpi_41
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' Required and defaults to 0 for new rows.
                .DefaultValue = 0

                .MinValue = -999999999999
                ' Bounded to twelve digits either way, from -999999999999 through 999999999999.
                .MaxValue = 999999999999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "CONCURRENCY_ID"

            End With
            s.Add(vpi_41)

            '{Customer Address Id is Primary Key with Customer Id and Code field.
            '<dictionaryMultiValuePropertyInfo seq="1" len="12" keySeq="1" dataLink="CUS_ADDRESS_ID" nullsAllowed="N" codeType="CUSTOMER_ADDRESS_ID" gedanClassif="u" descr="[[@al key default to write down the address ID, we need an address pop up to get the next selection number. ]]">
            Dim vpi_5 As New CALNENIX.API.Core.LongValuePropertyInfo
            With vpi_5
                .Name = "CustomerAddressId"
                .ColumnName = "CUS_ADDRESS_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address ID"
                .Description = "This value property displays the customer address ID."
                ' Given a PropertySequenceNumber rather than a KeyPosition, so it is not part of
                ' this table's primary key.
                .IsValueType = True
                ' Key Position Relative to other value properties within the map
                .PropertySequenceNumber = 1

                ' <dictionaryNumericValueProperty dataType="i8" restrictionIndicator="1" maximum="999999999999" minimum="
                .MinValue = 0
                ' Address IDs range from 0 through 999999999999, twelve digits, and are never
                ' negative.
                .MaxValue = 999999999999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "NUMERIC_ID"

            End With
            s.Add(vpi_5)


            ' <dictionaryValuePropertyInfo seq="14" len="255" nullsAllowed="N" dataLink="COMMENTS" codeType="VALUE_LIST" gedanClassif="u" descr="[[@al Comments: This comment is a system-wide generic comment.  it shoiuld be used to enter anything and and is very valuable to the tracking of dual-value accounts. When a Dual-value account qualifies it's an require field.  this is not a required field.]]">
            Dim vpi_15 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_15
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays the Comments."
                .IsValueType = True

                ' Limited to 255 characters and not required.
                .MaxLength = 255

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "COMMENTS_MEDIUM"
            End With
            s.Add(vpi_15)


            '<dictionaryValuePropertyInfo seq="6" len="12" nullsAllowed="N" dataLink="PRIMARY_ADV_CONTACT_MAST_CUST_ID" codeType="CUSTOMER_ID" gedanClassif="u" descr="[[@al Advertising Contact Master ID: This field will initially default to the advertising customer address information and is retained only for searching capabilities (not to exceed 999,999,999,999).]]">
            '     <dictionaryStringValueProperty capIndicator="1" padChar="0" padDirection="L" padLen="10" maximum="20" minimum="20" />
            Dim vpi_31 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_31
                .Name = "PrimaryAdvertisingContactMasterCustomerId"
                .ColumnName = "PRIMARY_ADV_CONTACT_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Advertising Contact Master Customer Id"
                .Description = "This value property displays the Primary Advertising Contact's Master Customer ID."
                .IsValueType = True

                ' Contact master ID with the same rules as the other customer IDs: upper case, '0'
                ' left padding, runtime length. It is optional.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(vpi_31)

            ' <dictionaryValuePropertyInfo seq="7" len="3" nullsAllowed="N" dataLink="PRIMARY_ADV_CONTACT_SUB_CUST_ID" codeType="SUB_SEQUENCE_ID" gedanClassif="s" descr="[[@al Advertising Contact Sub-Sequence ID: (not to exceed 000-999) ]]">'
            Dim vpi_32 As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With vpi_32
                .Name = "PrimaryAdvertisingContactSubCustomerId"
                .ColumnName = "PRIMARY_ADV_CONTACT_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Advertising Contact Sub Customer Id"
                .Description = "This value property displays the Primary Advertising Contact's SubCustomer ID."
                .IsValueType = True
                ' Required with a default of 0 even when no contact master ID is set. Range is 0
                ' through 999.
                .IsRequired = True
                .DefaultValue = 0

                .MinValue = 0
                .MaxValue = 999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(vpi_32)

            '<dictionaryValuePropertyInfo seq="11" len="12" nullsAllowed="N" dataLink="PRIMARY_AGENCY_CONTACT_MAST_CUST_ID" codeType="CUSTOMER_ID" gedanClassif="u" descr="[[@al Primary Agency Contact Master ID: This field will initially default to the agency customer address information and is retained only for searching capabilities (not to exceed 999,999,999,999)]]">
            Dim vpi_33 As New CALNENIX.API.Core.StringValuePropertyInfo
            With vpi_33
                .Name = "PrimaryAgencyContactMasterCustomerId"
                .ColumnName = "PRIMARY_AGENCY_CONTACT_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Agency Contact Master Customer Id"
                .Description = "This value property displays the Primary Agency Contact's Master Customer ID."
                .IsValueType = True

                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(vpi_33)

            '<dictionaryValuePropertyInfo seq="12" len="3" nullsAllowed="N" dataLink="PRIMARY_AGENCY_CONTACT_SUB_CUST_ID" codeType="SUB_SEQUENCE_ID" gedanClassif="u" descr="[[@al Primary Agency Contact Sub-Sequence ID: Agency Contact Sub-Sequence ID. ]]">
            Dim vpi_36 As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With vpi_36
                .Name = "PrimaryAgencyContactSubCustomerId"
                .ColumnName = "PRIMARY_AGENCY_CONTACT_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Agency Contact Sub Customer Id"
                .Description = "This value property displays the Primary Agency Contact's Sub Customer ID."
                .IsValueType = True
                ' Same pattern as the advertising contact: required sub ID defaulting to 0, range
                ' 0 through 999.
                .IsRequired = True
                .DefaultValue = 0

                .MinValue = 0
                .MaxValue = 999

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(vpi_36)

            ' Code Class Properties

            '<dictionaryCodePropertyInfo seq="7" len="12" nullsAllowed="N" dataLink="ADVERTISER_CLASS_CODE" codeType="ADVERTISER_CLASS" gedanClassif="u" descr="[[@al Advertising Class: directed by the advertising class type.  This will be read from the blueprint file and will be a full list of selections. ]]">
            Dim cpi_4 As New CALNENIX.API.Core.CodePropertyInfo
            With cpi_4
                .Name = "AdvertiserClassCode"
                .ColumnName = "ADVERTISER_CLASS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Advertiser Class"
                .Description = "This code property displays a list of Advertiser Class codes."
                ' Required code. The Type and Subsystem parameters below select which code list
                ' supplies the allowed values.
                .IsRequired = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADVERTISER_CLASS", False))
                ' Advertiser class codes come from the ADV subsystem.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
            End With
            s.Add(cpi_4)

            '<dictionaryCodePropertyInfo seq="7" len="12" nullsAllowed="N" dataLink="ADVERTISER_STATUS_CODE" codeType="ADVERTISER_STATUS" gedanClassif="u" descr="[[@al Advertising Status: directed by the advertising Status Type. This will be read from the blueprint file and will be a full list of selections. ]]">
            Dim cpi_5 As New CALNENIX.API.Core.CodePropertyInfo
            With cpi_5
                .Name = "AdvertiserStatusCode"
                .ColumnName = "ADVERTISER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Advertiser Status"
                .Description = "This code property displays a list of Advertiser Status codes."
                .IsRequired = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADVERTISER_STATUS", False))
                ' Status codes also come from the ADV subsystem; the status date above is a
                ' separate required field.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ADV", False))
            End With
            s.Add(cpi_5)

            '<dictionaryCodePropertyInfo seq="12" len="12" nullsAllowed="N" dataLink="ADDRESS_TYPE_CODE" codeType="ADDRESS_TYPE" gedanClassif="u" descr="[[@al Address Type: this is an advertising field openly used throughout the system to display the customers various addresses.]]">
            Dim cpi_12 As New CALNENIX.API.Core.CodePropertyInfo
            With (cpi_12)
                .Name = "AddressTypeCode"
                .ColumnName = "ADDRESS_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Address Type"
                .Description = "This code property displays a list of Address Type codes."

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System

                ' Not required. The address type codes come from the CUS subsystem, not ADV, so
                ' they are shared with customer addresses.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            End With
            s.Add(cpi_12)

            ' List Class Properties

            '<dictionaryListPropertyInfo name="ADVERTISING_DETAIL" caption="Advertising Detail" descr="[[@al advertising Customer Card: this just holds the master ID number to link the advertising.]]">
            '	<dictionaryRelationship bizObjectClass="ADVERTISING_DETAIL" type="master/detail" minOccurs="0" maxOccurs="0">
            '		<dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="MASTER_CUSTOMER_ID" childAware="y" parentAware="n" />
            '	</dictionaryRelationship>
            'Advertisemnt list object
            Dim lpi_13 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_13)
                .Name = "Advertisements"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisements)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the different advertisements."
                .IsValueType = False

                '<dictionaryListPropertyInfo name="CUSTOMER_CARD" caption="Customer Card" notes="multiple addresses, custom name listings, customer ID key required.">
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisements)
                .Relationship.MinOccurs = 0
                ' In this schema MaxOccurs 0 is used for the many-valued child lists
                ' (advertisements and contracts), while each single linked customer uses 1.
                .Relationship.MaxOccurs = 0

                ' The advertiser key pair maps onto AdvertiserMasterCustomerId and
                ' AdvertiserSubCustomerId in each advertisement, with ReadWrite propagation.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "AdvertiserMasterCustomerId", True, Enumerations.ValuePropogationFlags.ReadWrite))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "AdvertiserSubCustomerId", True, Enumerations.ValuePropogationFlags.ReadWrite))
                ' The only MasterDetail relationship here; every other list is ListDetail.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.MasterDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_13)

            'Customer List object
            '<dictionaryListPropertyInfo name="Customer" required="y" caption="Customer Card"
            '                                   descr="[[@al Advertising Customer: this is the key value to require upon entry of the advertising category.]]">
            '<dictionaryRelationship bizObjectClass="CUSTOMER" type="list/detail" minOccurs="0" maxOccurs="1">
            '<dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="MASTER_CUSTOMER_ID" childAware="y" parentAware="n"/>
            '</dictionaryRelationship>
            '</dictionaryListPropertyInfo>
            Dim lpi_14 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_14)
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Customer Record"
                .Description = "This list property displays the customer."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                ' At most one customer record, linked on the same master and sub customer pair
                ' that keys the advertiser.
                .Relationship.MaxOccurs = 1

                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerID", "MasterCustomerID", True, Enumerations.ValuePropogationFlags.ReadWrite))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerID", "SubCustomerID", True, Enumerations.ValuePropogationFlags.ReadWrite))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ListDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_14)

            '<dictionaryListPropertyInfo name="AGENCY_CUSTOMER_ID" caption="Primary Agency Customer" required="y" descr="[[@al Primary Agency Customer Info: This comes from the agency customer and not from the advertising information.]]">
            '<dictionaryRelationship bizObjectClass="CUSTOMER" type="list/detail" minOccurs="0" maxOccurs="1">
            '<dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="PRIMARY_AGENCY_MAST_CUST_ID" childAware="y" parentAware="y"/>
            '</dictionaryRelationship>
            '</dictionaryListPropertyInfo>
            Dim lpi_15 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_15)
                .Name = "PrimaryAgencyCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Primary Agency Customer"
                .Description = "This list property displays customer information of primary agency customer."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' The agency ID pair on the advertiser, not the advertiser's own key, selects this
                ' customer record.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrimaryAgencyMasterCustomerId", "MasterCustomerID", True, Enumerations.ValuePropogationFlags.ReadWrite))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrimaryAgencySubCustomerId", "SubCustomerID", True, Enumerations.ValuePropogationFlags.ReadWrite))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ListDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_15)

            '<dictionaryListPropertyInfo name="CONTRACT" caption="Contracts" descr="[[@al key passthru values of the advertising sub-key..  ]]">
            '       <dictionaryRelationship bizObjectClass="CONTRACT" type="list/detail" minOccurs="0" maxOccurs="*">
            '           <dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="MASTER_CUSTOMER_ID" childAware="y" parentAware="n"/>
            '       </dictionaryRElationship >
            Dim lpi_16 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_16)
                .Name = "Contracts"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays Advertising Contracts."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                ' Contracts take the advertiser key with ReadFromParent propagation, not the
                ' ReadWrite used for advertisements.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "AdvertiserMasterCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "AdvertiserSubCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ListDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_16)

            '<dictionaryListPropertyInfo name = "ADVERTISING_ADDRESS_ID" caption="Advertiser." Notes="This relationship does not exist as we did not relate the MASTERCUSTOMER ID to this table. This is a familiy relationship required to show the customer ID." descr="[[@al .  ]]">
            '       <dictionaryRelationship bizObjectClass="CUSTOMER_ADDRESS" type="list/detail" minOccurs="0" maxOccurs="1">
            '           <dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="MASTER_CUSTOMER_ID" childAware="y" parentAware="y"/>
            '       </dictionaryRElationship>
            Dim lpi_17 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_17)
                .Name = "PrimaryAdvertisingContactCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays customer information of the primary contact customer."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Selected by the primary advertising contact ID pair; with the master ID
                ' optional, this may match no customer.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrimaryAdvertisingContactMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrimaryAdvertisingContactSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ListDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_17)

            '<dictionaryListPropertyInfo name="AGENCY_CONTACT_ID" caption="Primary Agency Contact." Notes="This relationship does not exist as we did not relate the MASTERCUSTOMER ID to this table. This is a familiy relationship required to show the customer ID." descr="[[@al .  ]]">
            '       <dictionaryRelationship bizObjectClass="CUSTOMER_ADDRESS" type="list/detail" minOccurs="0" maxOccurs="1">
            '           <dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="PRIMARY_AGENCY_CONTACT_MAST_CUST_ID" childAware="y" parentAware="y"/>
            '       </dictionaryRElationship>
            Dim lpi_18 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_18)
                .Name = "PrimaryAgencyContactCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Primary Agency Contact Customer"
                .Description = "This list property displays customer information of Primary Agency Contact Customer."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Selected by the primary agency contact ID pair, read from the parent.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrimaryAgencyContactMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrimaryAgencyContactSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ListDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_18)

            '<dictionaryListPropertyInfo name="AGENCY_CONTACT_ID" caption="Primary Agency Contact." Notes="This relationship does not exist as we did not relate the MASTERCUSTOMER ID to this table. This is a familiy relationship required to show the customer ID." descr="[[@al .  ]]">
            '<dictionaryRelationship bizObjectClass="CUSTOMER_ADDRESS" type="list/detail" minOccurs="0" maxOccurs="1">
            '<dictionaryRelationshipPair childProp="MASTER_CUSTOMER_ID" parentProp="PRIMARY_AGENCY_CONTACT_MAST_CUST_ID" childAware="y" parentAware="y"/>
            '</dictionaryRelationship>
            'section for allowing entry of data through inline propertyInfo entries (since I don't have a masterCustomerId defined prior to this.
            '<dictionaryRelationshipPair type="inline" childProp="CUS_ADDRESS_ID" codePropertyInfo="../config/supportCodes/addressType" childAware="y" parentAware="y">
            '<dictionaryCodePropertyInfo nullsAllowed="N" dataLink="CUS_ADDRESS_TYPE" codeType="ADDRESS_TYPE" descr="Type of address - specified adress code."/>
            '</dictionaryRelationshipPair>
            '</dictionaryRelationship>
            'List object for address detail
            Dim lpi_19 As New CALNENIX.API.Core.ListPropertyInfo
            With (lpi_19)
                .Name = "AddressDetailInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)

                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List

                .Caption = "Address Detail"
                .Description = "This list property displays the Address Detail information for Advertiser. "
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
                .Relationship.MinOccurs = 0
                ' At most one address detail row per advertiser.
                .Relationship.MaxOccurs = 1

                ' Address detail is matched on four values: master ID, sub ID, CustomerAddressId
                ' and AddressTypeCode, all read from the parent.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AddressTypeCode", "AddressTypeCode", True, Enumerations.ValuePropogationFlags.ReadFromParent))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ListDetail

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(lpi_19)

            ' Value Class properties
            '<dictionaryValuePropertyInfo seq="3" len="254" nullsAllowed="N" gedanClassif="t" descr="[[@al Address Label: This is a concatenated value of the address label for the particular line of the address being sent to the server. ]]">
            Dim vpi_7 As New CALNENIX.API.Core.StringValuePropertyInfo
            ' No ColumnName is set, so this property maps to no column; its description calls it
            ' transient.
            With (vpi_7)
                .Name = "AddressLabel"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address Label"
                .Description = "This transient property concatenates the advertising customer's address label."
                .IsValueType = True

                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.System
            End With
            s.Add(vpi_7)

            Schemas.Add(s)

        End Sub

#End Region

#Region " Property Descriptor Implementation "

        ' Cannot be static on base class, but defined only in interface
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared, so it can be called without an instance. It resolves the concrete item type
            ' registered for IAdvertisingCustomer and uses that type's own public static
            ' PropertyDescriptors, found with FlattenHierarchy so an inherited one counts. If the
            ' lookup for the type returns Nothing, GetMethod throws a NullReferenceException. If
            ' PropertyDescriptors is overloaded, GetMethod throws AmbiguousMatchException. Invoke
            ' passes no arguments, so a version that takes parameters fails with
            ' TargetParameterCountException.
            Dim mi As System.Reflection.MethodInfo
            Dim t As System.Type

            ' Get Concrete Type
            t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer))

            ' Get shared implementation, if present
            mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static)

            ' If the Shared method is not present, just return the basetype's properties
            If mi Is Nothing Then
                ' With no such shared method, the descriptors come from standard TypeDescriptor
                ' reflection over the concrete type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Descendants of Interface must implement a PropertyDescriptors shared function
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
