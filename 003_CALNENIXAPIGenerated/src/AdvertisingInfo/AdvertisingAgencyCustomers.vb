' Defines a typed, bindable and serializable collection of advertising agency customer records,
' each identified by a master customer ID and a sub customer ID. InitializeClass sets the
' collection name and asks App for the concrete list and item types behind the two API interfaces.
' InitializeSchema reads _ListInterface, so it depends on InitializeClass having run first. It
' then builds a schema that maps each property to a column of the ADV_AGENCY_CUSTOMER table, sets
' value rules and code lists, and links child collections through key pairs. The typed members
' cast between IBusinessObject and the item interface around the base collection, and the shared
' PropertyDescriptors exposes the item type's descriptors for binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace AdvertisingInfo
''' <summary>
''' The Serializable attribute goes with the info/context constructor below, and the two binding
''' attributes mark the class as a bindable list.
''' </summary>
<Serializable()> _
<Description("A collection of Advertising Agency Customer objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class AdvertisingAgencyCustomers
    Inherits BusinessObjectCollection
    Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers

    ''' <summary>
    ''' Creates a new instance of AdvertisingAgencyCustomers.
    ''' The owning organization is empty.
    ''' The OrgUnitId is empty.
    ''' </summary>
    Public Sub New()
        ' Name stays empty here, so InitializeClass will supply the default collection name.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of AdvertisingAgencyCustomers.
    ''' The owning organization is set to OrgId.
    ''' The OrgUnitId is set to OrgUnitId.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Only the organization context is passed on, so Name still starts empty and receives the
        ' default in InitializeClass.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new instance of AdvertisingAgencyCustomers as a child to 
    ''' a parent business object.
    ''' The ParentObject's organization information is inherited.
    ''' The Name is set to Name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' A non-empty Name passed here survives InitializeClass, which assigns the default name
        ' only when Name has length zero.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the AdvertisingAgencyCustomers object initialized
    ''' through Deserialization.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Used when the collection is rebuilt from a serialized stream; the info and context are
        ' handed unchanged to the base class.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the Name, Description, CALNENIXNamespace, _ListInterface,
    ''' _ListType, _ItemInterface, _ItemType
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default applies only to an empty name: a collection created with the name "Agencies"
        ' keeps it, while an empty name becomes "AdvertisingAgencyCustomers".
        If Name.Length = 0 Then
            Name = "AdvertisingAgencyCustomers"
        End If
        CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
        _ListInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers)
        ' The concrete list and item types are looked up from App by interface rather than named
        ' directly, so both follow whatever type App returns for each interface.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Allows the application code to access individual advertising agency customer items by index.
    ''' </summary>
    ''' <remarks>
    ''' This method works for valid indexes only. If invalid index is passed, a null is returned.
    ''' </remarks>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers.Item
        Get
            ' Both bounds are checked before the base indexer is reached. With three items,
            ' indexes 0 to 2 return items while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' CType throws an InvalidCastException if a stored object does not implement
                ' IAdvertisingAgencyCustomer, so every item must implement that interface.
                Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fills the collection with the records of the given customer.
    ''' </summary>
    ''' <param name="MasterCustomerId">The master customer ID to filter by.</param>
    ''' <param name="SubCustomerId">The sub customer ID to filter by.</param>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        ' Reset runs first so that conditions from an earlier Fill do not combine with the two key
        ' conditions added here.
        Filter.Reset()
        Filter.Add("MasterCustomerId", MasterCustomerId)
        ' The filter takes string values, so the integer sub ID is converted with CStr; 0 becomes
        ' "0" and -5 becomes "-5".
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        ' The parameterless Fill runs only after the filter is prepared, so it sees exactly these
        ' two key conditions.
        Fill()
    End Sub

    ''' <summary>
    ''' Adds a new Advertising Agency Customer to collection.
    ''' </summary>
    ''' <param name="Item">The Advertising Agency Customer to be added to collection.</param>
    ''' <returns>The added item's index.</returns>
    Public Function Add(ByVal Item As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer) As Integer Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers.Add

        ' The typed parameter only narrows what callers may pass; the base collection receives the
        ' object as IBusinessObject.
        MyBase.Add(CType(Item, IBusinessObject))
        ' Count is read after the add, so the result is the new item's index only if the base Add
        ' places it last. For example, a collection that held two items returns 2.
        Add = Count - 1
    End Function

    ''' <summary>
    ''' Adds a new object to the end of the collection.
    ''' </summary>
    Public Shadows Function AddNew() As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers.AddNew
        ' Shadows hides the base AddNew so callers get the typed item; the object itself comes
        ' from MyBase.AddNew and is only cast here.
        Return CType(MyBase.AddNew(), Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
    End Function

    ''' <summary>
    ''' Creates a new instance of the AdvertisingAgencyCustomer object without adding 
    ''' it to the collection.
    ''' </summary>
    Public Function CreateNew() As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers.CreateNew
        Dim NewObj As IBusinessObject
        NewObj = BaseCreateNew()
        ' The flag is set before the object is returned, so the caller receives it already marked
        ' as new; nothing in this method puts it into Items.
        NewObj.IsNewObjectFlag = True
        Return CType(NewObj, Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer)
    End Function

    ''' <summary>
    ''' Removes a Advertising Agency Customer from the collection.
    ''' </summary>
    ''' <param name="Item">The object to be removed from collection.</param>
    Public Shadows Sub Remove(ByVal Item As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer) Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers.Remove
        ' The removal itself is done by MyBase.Remove; this member only narrows the parameter type
        ' and casts back to IBusinessObject.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Initializes the Schema for the collection.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim newSchema As ISchema
        Dim vp As StringValuePropertyInfo

        newSchema = New Schema
        ' The schema is named after the list interface's full name, which InitializeClass must
        ' already have set.
        newSchema.Name = _ListInterface.FullName
        newSchema.ItemCaption = "Advertising Agency Customer"
        ' TableName and DatabaseObjectType tie the schema to one table; each ColumnName below
        ' names a column of that table.
        newSchema.TableName = "ADV_AGENCY_CUSTOMER"
        newSchema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        vp = New StringValuePropertyInfo
        With vp
            .name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Agency ID"
            .Description = "This value property displays the agency's customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' MasterCustomerId and SubCustomerId form the composite key in positions 1 and 2, and
            ' both are flagged read-only on update.
            .KeyPosition = 1
            ' The maximum length is read from the application's runtime parameters and converted
            ' with CInt, so it follows the configured customer ID length. Uppercase
            ' capitalization, left padding with the character 0 and an empty prefix are set with
            ' it.
            .maxlength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        newSchema.Add(vp)

        Dim ivp As IntegerValuePropertyInfo
        ivp = New IntegerValuePropertyInfo
        With ivp
            .name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .type = GetType(Integer)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the agency's subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            ' The sub ID defaults to 0 and is bounded from -999 to 999, so any value of up to
            ' three digits of either sign fits.
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        newSchema.Add(ivp)

        Dim dtp As DateValuePropertyInfo
        dtp = New DateValuePropertyInfo
        With dtp
            .name = "AgencyStatusDate"
            .ColumnName = "AGENCY_STATUS_DATE"
            .type = GetType(Date)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Status Date"
            .Description = "This value property displays the agency's status date."
            .IsValueType = True
            .IsRequired = True
            ' App.ServerDateTime is read once, while this schema is being built, and that single
            ' value is stored as the default status date.
            .DefaultValue = App.ServerDateTime
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        newSchema.Add(dtp)

        Dim dvp As DecimalValuePropertyInfo
        dvp = New DecimalValuePropertyInfo
        With dvp
            .name = "OverrideAgencyDiscountPercent"
            .ColumnName = "OVERRIDE_AGENCY_DISCOUNT_PCT"
            .type = GetType(Decimal)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Override Agency Discount"
            .Description = "This value property displays the agency's discount."
            .IsValueType = True
            .IsRequired = True
            ' The discount override is required, defaults to 0 and accepts 0 to 999.999, which
            ' allows up to three decimal places; the commission override below uses the same
            ' range.
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 999.999D
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With
        newSchema.Add(dvp)

        vp = New StringValuePropertyInfo
        With vp
            .name = "AddedBy"
            ' The added-by user and date are marked required, but the modified-by user and date
            ' further down are not. Both user IDs are capped at 20 characters and uppercased.
            .ColumnName = "ADDOPER"
            .type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .maxlength = 20
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(vp)

        dtp = New DateValuePropertyInfo
        With dtp
            .name = "AddedOn"
            .ColumnName = "ADDDATE"
            .type = GetType(Date)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Date Added"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        newSchema.Add(dtp)

        vp = New StringValuePropertyInfo
        With vp
            .name = "ChangedBy"
            .ColumnName = "MODOPER"
            .type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Modified by"
            ' The modified pair has no IsRequired setting, so a record can be validated with both
            ' left empty.
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .maxlength = 20
            .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(vp)

        dtp = New DateValuePropertyInfo
        With dtp
            .name = "ChangedOn"
            .ColumnName = "MODDATE"
            .type = GetType(Date)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        newSchema.Add(dtp)

        Dim lvp As LongValuePropertyInfo
        lvp = New LongValuePropertyInfo
        With lvp
            .name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .type = GetType(Long)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' The concurrency ID is a required Long that defaults to 0 and is bounded to twelve
            ' digits on either side of zero, well inside the Long range.
            .DefaultValue = 0
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        newSchema.Add(lvp)

        lvp = New LongValuePropertyInfo
        With lvp
            .name = "CustomerAddressId"
            .ColumnName = "CUS_ADDRESS_ID"
            .type = GetType(Long)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Address ID"
            .Description = "This value property displays the customer address ID."
            .IsValueType = True
            ' CustomerAddressId is the only property given a PropertySequenceNumber, it has no
            ' IsRequired or default, and it is one of the four key pairs of the AddressDetailInfo
            ' relationship.
            .PropertySequenceNumber = 1
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        newSchema.Add(lvp)

        vp = New StringValuePropertyInfo
        With vp
            .name = "Comments"
            .ColumnName = "COMMENTS"
            .type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Comments"
            .Description = "This value property displays the comments."
            .IsValueType = True
            ' Comments are limited to 255 characters, with no capitalization rule.
            .maxlength = 255
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_MEDIUM"
        End With
        newSchema.Add(vp)

        dvp = New DecimalValuePropertyInfo
        With dvp
            .name = "OverrideAgencyCommissionPercent"
            .ColumnName = "OVERRIDE_AGENCY_COMMISSION_PCT"
            .type = GetType(Decimal)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Override Agency Commission"
            .Description = "This value property displays the agency's commission."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 999.999D
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With
        newSchema.Add(dvp)

        Dim cp As CodePropertyInfo
        cp = New CodePropertyInfo
        With cp
            .name = "AgencyClassCode"
            .ColumnName = "AGENCY_CLASS_CODE"
            .IsValueType = True
            ' Code properties hold an AppCode instead of a raw value. The Type and Subsystem
            ' parameters select the code list, here AGENCY_CLASS in the ADV subsystem.
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.AppCodeProperty
            .type = GetType(Global.CALNENIX.API.Core.AppCode)
            .Caption = "Agency Class"
            .Description = "This code property displays a list of Agency Class codes."
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "AGENCY_CLASS", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
        End With
        newSchema.Add(cp)

        cp = New CodePropertyInfo
        With cp
            .name = "AgencyStatusCode"
            .ColumnName = "AGENCY_STATUS_CODE"
            .IsValueType = True
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.AppCodeProperty
            .type = GetType(Global.CALNENIX.API.Core.AppCode)
            .Caption = "Agency Status"
            .Description = "This code property displays a list of Agency Status codes."
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            ' The status list is chosen the same way as the class list, with AGENCY_STATUS as the
            ' type.
            .Parameters.Add(New CodeParameter("Type", "AGENCY_STATUS", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
        End With
        newSchema.Add(cp)

        cp = New CodePropertyInfo
        With cp
            .name = "AddressTypeCode"
            .ColumnName = "ADDRESS_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.AppCodeProperty
            .type = GetType(Global.CALNENIX.API.Core.AppCode)
            .Caption = "Address Type"
            .Description = "This code property displays a list of Address Type codes."
            ' The address type list comes from the CUS subsystem instead of ADV, and unlike the
            ' two agency codes it is not marked required.
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        End With
        newSchema.Add(cp)

        Dim objPropInf As ListPropertyInfo

        objPropInf = New ListPropertyInfo
        With objPropInf
            .Name = "Advertisements"
            .Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisements)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the different advertisements."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisements)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Child advertisements are matched by mapping this record's two key properties onto
            ' AgencyMasterCustomerId and AgencySubCustomerId of the target collection, and both
            ' pairs are flagged Bidirectional.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "AgencyMasterCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "AgencySubCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(objPropInf)
        objPropInf = New ListPropertyInfo
        With objPropInf
            .Name = "Contracts"
            .Type = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the contracts."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Contracts use the same agency key mapping and flags as Advertisements.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "AgencyMasterCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "AgencySubCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(objPropInf)
        objPropInf = New ListPropertyInfo
        With objPropInf
            .Name = "CustomerInfo"
            .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the Advertising agency customer information."
            .IsValueType = False
            ' The property type is the single ICustomer while the target collection is ICustomers
            ' with MaxOccurs 1, and the keys map onto properties of the same name.
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(objPropInf)
        objPropInf = New ListPropertyInfo
        With objPropInf
            .Name = "CustomerRelationships"
            .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelationships)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = "Customer Relationships"
            .Description = "This list property displays the Advertising agency customer relashion ships."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerRelationships)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' The customer relationships link on the same two same-named keys as CustomerInfo but
            ' use MaxOccurs 0, matching Advertisements and Contracts.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Bidirectional))
            .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(objPropInf)
        objPropInf = New ListPropertyInfo
        With objPropInf
            .Name = "AddressDetailInfo"
            .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = "Address Detail"
            .Description = "This list property displays Address Detail information for the Advertising Agency."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' These four pairs use ValuePropogationFlags.None rather than Bidirectional, and add
            ' CustomerAddressId and AddressTypeCode to the two customer keys, so a matching
            ' address detail must agree on all four.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("CustomerAddressId", "CustomerAddressId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("AddressTypeCode", "AddressTypeCode", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.None))
            .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(objPropInf)

        Dim ovp As ObjectValuePropertyInfo
        ovp = New ObjectValuePropertyInfo
        With ovp
            ' Neither AdAgencyAdvertisers nor AddressLabel sets a ColumnName, unlike every value
            ' and code property above. AdAgencyAdvertisers holds a whole ICustomers collection as
            ' an object value.
            .Name = "AdAgencyAdvertisers"
            .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Ad Agency Advertisers"
            .Description = "This transient property returns the Ad Agency Advertisers."
            .IsValueType = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(ovp)

        vp = New StringValuePropertyInfo
        With vp
            .name = "AddressLabel"
            .type = GetType(String)
            .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Address Label"
            .Description = "This transient property concatenates the agency customer's address label."
            .IsValueType = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        End With
        newSchema.Add(vp)

        ' The schema is added to Schemas only after it is complete, so no partly built schema is
        ' registered.
        Schemas.Add(newSchema)
    End Sub

    ''' <summary>
    ''' Shared, so binding code can get the item properties without a collection instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        'The actual object type to fetch property descriptors from.
        Dim ObjType As Type
        Dim pdc As PropertyDescriptorCollection
        Dim miPropertyDescriptors As Reflection.MethodInfo

        ' Descriptors come from the concrete item type that App returns for the interface, not
        ' from the interface itself.
        ObjType = App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer))
        ' FlattenHierarchy with Static and Public also finds a public shared PropertyDescriptors
        ' method that the item type inherits from a base class.
        miPropertyDescriptors = ObjType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
        If miPropertyDescriptors Is Nothing Then
            ' If the item type offers no such method, the standard TypeDescriptor lookup on the
            ' type is used instead.
            pdc = TypeDescriptor.GetProperties(ObjType)
        Else
            ' The method is shared, so it is invoked with no target and no arguments, and its
            ' result is cast to PropertyDescriptorCollection.
            pdc = CType(miPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
        Return pdc
    End Function
End Class
End Namespace
