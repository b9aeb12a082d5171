' Defines a strongly typed, data-bindable collection of market master records. Column mapping,
' keys, validation limits and related lists are described as schema metadata rather than as code.
' The class wraps the generic BusinessObjectCollection. InitializeClass resolves the concrete list
' and item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then
' builds a single schema for table MKT_MARKET_MASTER, named after the list interface that
' InitializeClass stored, so it depends on InitializeClass having run first. The typed Item, Fill,
' Add, AddNew, CreateNew and Remove members only cast between the item interface and
' IBusinessObject, set up the filter or the new-object flag, and hand the work to the base
' collection.
Imports CALNENIX.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ExtensionMethods
Imports CALNENIX.Enumerations

Namespace MarketingInfo
#Region " MarketingMarketMasters "

''' <summary>
''' A collection of MarketingMarketMaster objects.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of MarketingMarketMaster objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class MarketingMarketMasters
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingMarketMasters

#Region " BindingList overrides "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a New <see cref="Edit"/> INSTANCE of the <see cref="MarketingMarketMasters"/> class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        ' Parameterless form; the collection gets no organization context or parent from this
        ' constructor, so Name starts empty unless the base sets it, and InitializeClass then
        ' supplies the default name.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor that provides an 'orphan' list.
    ''' </summary>
    ''' <param name="OrgId">Organization ID.</param>
    ''' <param name="OrgUnitId">OrgUnit ID.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' The organization and org unit values are passed straight to the base constructor; this
        ' class keeps no copy of them and adds no behaviour of its own.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructor that accepts a parent object reference and a property name.
    ''' </summary>
    ''' <param name="Name">The name of the property that represents this collection.</param>
    ''' <param name="ParentObject">The parent object.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        ' Used when the collection is a list property of another business object; Name is expected
        ' to match the list property name declared in the parent's schema, such as MailMasters or
        ' Details in the schema below.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Standard deserialization constructor signature for a Serializable type; all stored state is
    ''' handed to the base so the collection is rebuilt through the same base logic as the other
    ''' constructors.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes metadata describing the class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()
        'This will be the default name of the object unless
        'this value is overridden when the object is created
        If Name.Length = 0 Then
            ' Only an empty Name is replaced, so a name already set before this runs is kept; for
            ' example, a collection created for the Details property keeps "Details" instead of
            ' becoming "MarketingMarketMasters".
            Name = "MarketingMarketMasters"
        End If

        ' Tags the collection with the MarketingInfo namespace value from the enumeration rather
        ' than with a free-form string.
        CALNENIXNamespace = Enumerations.NamespaceEnum.MarketingInfo

        ' _ListInterface must be set here before InitializeSchema runs, because InitializeSchema
        ' reads _ListInterface.FullName for the schema name and would throw a
        ' NullReferenceException if this field were still Nothing.
        _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMasters)
        ' The concrete list type is looked up from the interface at run time instead of being
        ' hard-coded, so whichever class App maps to the interface is the one recorded in
        ' _ListType.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
        ' The item type is resolved the same way as the list type; PropertyDescriptors below
        ' repeats this lookup on its own because it is Shared and cannot read these instance
        ' fields.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Properties "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the <see cref="IMarketingMarketMaster" /> object at the position
    ''' specified by the subscript value.  The collection is considered
    ''' a zero-based array of objects.
    ''' </summary>
    ''' <value>The object being sought.</value>
    ''' ----------------------------------------------------------------------------
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMarketMaster Implements CALNENIX.API.MarketingInfo.IMarketingMarketMasters.Item
        Get
            ' Out-of-range indexes give Nothing instead of an exception. With three items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing, so callers must check for Nothing
            ' rather than catch ArgumentOutOfRangeException.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast succeeds only if the stored object really implements
                ' IMarketingMarketMaster; an item of another type would raise InvalidCastException
                ' here rather than return Nothing.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' See <see cref="O:IBusinessObjectCollection.Fill"/>.  The signature for a strongly-typed
    ''' collection is enhanced by adding strongly-typed parameters.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MarketCode As String)

        ' Filter is instance state shared with the parameterless Fill called at the end, so
        ' criteria are reset and added first; the order of these four calls and Fill() is
        ' required.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The three criteria are exactly the schema's key columns (KeyPosition 1, 2 and 3), so one
        ' call is aimed at the single record with that organization, org unit and market code.
        Filter.Add("MarketCode", MarketCode)
        ' The parameterless Fill is called only after the filter is fully built; calling it
        ' earlier would load with whatever criteria Filter held at that moment.
        Fill()

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Add an item to the list.
    ''' </summary>
    ''' <param name="Item">The item to add to the list.  This item is initially defined
    ''' as the abstract business object interface.  The calling syntax must know to send
    ''' the specific business object interface of the object.</param>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketMaster) As Integer _
                   Implements CALNENIX.API.MarketingInfo.IMarketingMarketMasters.Add
        ' The typed item is widened to IBusinessObject for the base Add. A Nothing argument passes
        ' through DirectCast unchanged, and what happens to it is decided by the base Add.
        MyBase.Add(DirectCast(Item, IBusinessObject))
        ' The index is computed from Count after the add rather than taken from the base call;
        ' with three items already present, Count becomes 4 and 3 is returned, the last position.
        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Creates a new item (<see cref="MarketingMarketMaster"/>) in the collection.
    ''' </summary>
    ''' <returns>New object.</returns>
    Public Shadows Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster _
                           Implements CALNENIX.API.MarketingInfo.IMarketingMarketMasters.AddNew

        ' The base creates the item, and this wrapper only narrows the result to the item
        ' interface for callers.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)

    End Function

    ''' <summary>
    ''' Creates a new item (<see cref="MarketingMarketMaster"/>) and flags it as new.
    ''' </summary>
    ''' <returns>The new object.</returns>
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster _
                                               Implements CALNENIX.API.MarketingInfo.IMarketingMarketMasters.CreateNew

        ' BaseCreateNew is used instead of AddNew; whether the object is also placed in the list
        ' is decided by the base, not here.
        Dim oBusinessObject As IBusinessObject = MyBase.BaseCreateNew

        ' The flag is set before the object is returned, so the caller always receives an object
        ' already marked as new; AddNew above does not set this flag itself.
        oBusinessObject.IsNewObjectFlag = True
        Return DirectCast(oBusinessObject, CALNENIX.API.MarketingInfo.IMarketingMarketMaster)

    End Function

    ''' <summary>
    ''' Removes the specified item from the list.
    ''' </summary>
    ''' <param name="Item">The item to remove from the list.</param>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketMaster) _
                       Implements CALNENIX.API.MarketingInfo.IMarketingMarketMasters.Remove
        ' Removal is by object reference passed to the base Remove; the caller must pass an item
        ' obtained from this collection for the base to find it.
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes the schema information about this class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        ' One schema describes both the table mapping and the item properties; each property info
        ' is built in full and then added, and the finished schema is registered only at the end
        ' of the method.
        Dim oSchema As ISchema = New Schema
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Marketing Market Master"
        ' Value properties below map to columns of this table through ColumnName; properties with
        ' no ColumnName, such as IsActive and IsCodeValid, have no column mapping.
        oSchema.TableName = "MKT_MARKET_MASTER"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim oOrganizationId As New StringValuePropertyInfo
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition orders the composite key: OrganizationId is 1, OrganizationUnitId is 2
            ' and MarketCode is 3, the same three fields that the typed Fill filters on.
            .KeyPosition = 1
            .MaxLength = 8
            ' Uppercase capitalization is set on all three key strings, on the customer ID and on
            ' the user ID fields, but not on Description or FreeShippingId.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationId)

        Dim oOrganizationUnitId As New StringValuePropertyInfo
        With oOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        oSchema.Add(oOrganizationUnitId)

        Dim oDescription As New StringValuePropertyInfo
        With oDescription
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Market Code"
            .Description = "This value property displays the description (market code)."
            .IsValueType = True
            .IsRequired = True
            ' Description allows up to 255 characters, far more than the 8-character organization
            ' fields and the 24-character market code.
            .MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"
        End With
        oSchema.Add(oDescription)

        Dim oMarketDate As New DateValuePropertyInfo
        With oMarketDate
            .Name = "MarketDate"
            .ColumnName = "MARKET_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Marketing Date"
            .Description = "This value property displays the marketing date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
            ' MarketDate, ValidFrom, ValidTo, AgencyMasterCustomer and PromotionCode are the
            ' properties marked available for advanced search in this schema.
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(oMarketDate)

        Dim oAgencyMasterCustomer As New StringValuePropertyInfo
        With oAgencyMasterCustomer
            .Name = "AgencyMasterCustomer"
            .ColumnName = "AGENCY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Agency ID"
            .Description = "This value property displays the ageny's customer ID."
            .IsValueType = True
            ' The length limit comes from the application's runtime parameters, not from a
            ' constant, so the allowed customer ID length follows that setting.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Leading padding with the character "0" and an empty prefix is configured for the
            ' agency customer ID, unlike every other string property here.
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeadingPadding
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(oAgencyMasterCustomer)

        Dim oAgencySubCustomer As New IntegerValuePropertyInfo
        With oAgencySubCustomer
            .Name = "AgencySubCustomer"
            .ColumnName = "AGENCY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the agency's subcustomer ID."
            .IsValueType = True
            ' The sub-customer ID is limited to the range -999 through 999, which includes
            ' negative values.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(oAgencySubCustomer)

        Dim oMarketingCost As New DecimalValuePropertyInfo
        With oMarketingCost
            .Name = "MarketingCost"
            .ColumnName = "MARKETING_COST"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Marketing Cost"
            .Description = "This value property displays the marketing cost."
            .IsValueType = True
            ' The default of zero is also the lower bound set on the next line, so a new record
            ' starts at the smallest allowed cost.
            .DefaultValue = 0.0
            .MinValue = 0D
            ' Costs are limited to 0 through 9999999999999.99, which allows two decimal places.
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(oMarketingCost)

        Dim oActiveFlag As New BooleanValuePropertyInfo
        With oActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' New records start active, while QualifiesForFreeShippingFlag below defaults to
            ' False.
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oActiveFlag)

        Dim oValidFrom As New DateValuePropertyInfo
        With oValidFrom
            .Name = "ValidFrom"
            .ColumnName = "VALID_FROM"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Valid from"
            .Description = "This value property displays the 'valid from' date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(oValidFrom)

        ' ValidTo is not marked required, unlike ValidFrom, so a record may have a start date and
        ' no end date.
        Dim oValidTo As New DateValuePropertyInfo
        With oValidTo
            .Name = "ValidTo"
            .ColumnName = "VALID_TO"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Valid thru"
            .Description = "This value property displays the 'valid to' date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.Add(oValidTo)

        Dim oAddedBy As New StringValuePropertyInfo
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' Of the four audit fields, only AddedBy is marked required; AddedOn, ChangedBy and
            ' ChangedOn may be empty.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oAddedBy)

        Dim oAddedOn As New DateValuePropertyInfo
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oAddedOn)

        Dim oChangedBy As New StringValuePropertyInfo
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oChangedBy)

        Dim oChangedOn As New DateValuePropertyInfo
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oSchema.Add(oChangedOn)

        Dim oConcurrencyId As New LongValuePropertyInfo
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0L
            ' The concurrency value is a Long limited to 0 through 999999999999.
            .MaxValue = 999999999999L
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oConcurrencyId)

        Dim oMarketCode As New StringValuePropertyInfo
        With oMarketCode
            .Name = "MarketCode"
            .ColumnName = "MARKET_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Market Code"
            .Description = "This value property displays the market code."
            .IsValueType = True
            .IsRequired = True
            ' MarketCode is the only property marked read-only on update. Once a record exists,
            ' its market code cannot be changed through an update, even though the other two key
            ' fields are not flagged this way.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(oMarketCode)

        Dim oQualifiesForFreeShippingFlag As New BooleanValuePropertyInfo
        With oQualifiesForFreeShippingFlag
            .Name = "QualifiesForFreeShippingFlag"
            .ColumnName = "QUALIFIES_FOR_FREE_SHIPPING_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Qualifies for Free Shipping"
            .Description = "When set to Y indicates that this Market when entered for an order will qualify for free shipping."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oQualifiesForFreeShippingFlag)

        Dim oFreeShippingId As New StringValuePropertyInfo
        With oFreeShippingId
            .Name = "FreeShippingId"
            .ColumnName = "FREE_SHIPPING_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Free Shipping ID"
            .Description = "Free Shipping ID referenced in ORD_FREE_SHIPPING table"
            .IsValueType = True
            ' FreeShippingId is the local half of the FreeShippingInfo relationship below and is
            ' limited to 12 characters.
            .MaxLength = 12
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oSchema.Add(oFreeShippingId)

        ' Code properties are typed as AppCode rather than String. The Subsystem and Type
        ' parameters (MKT with CAMPAIGN, DEPARTMENT or PROMOTION) select which code list each
        ' property uses.
        Dim oCampaignCode As New CodePropertyInfo
        With oCampaignCode
            .Name = "CampaignCode"
            .ColumnName = "CAMPAIGN_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(Core.AppCode)
            .Caption = "Campaign"
            .Description = "Campaign Code"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "CAMPAIGN", False))
        End With
        oSchema.Add(oCampaignCode)

        Dim oDepartmentCode As New CodePropertyInfo
        With oDepartmentCode
            .Name = "DepartmentCode"
            .ColumnName = "DEPARTMENT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(Core.AppCode)
            .Caption = "Department"
            .Description = "Department Code"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "DEPARTMENT", False))
        End With
        oSchema.Add(oDepartmentCode)

        Dim oPromotionCode As New CodePropertyInfo
        With oPromotionCode
            .Name = "PromotionCode"
            .ColumnName = "PROMOTION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(Core.AppCode)
            .Caption = "Promotion"
            .Description = "Promotion Code"
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "PROMOTION", False))
        End With
        oSchema.Add(oPromotionCode)

        ' Child lists are linked by RelationshipPair entries that map a property on this item to a
        ' property of the same name on the target items.
        Dim oMailMasters As New ListPropertyInfo
        With oMailMasters
            .Name = "MailMasters"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the mail masters."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
                .MinOccurs = 0
                .MaxOccurs = 0
                ' Target propagation is set on all three key pairs here, as it is for Details,
                ' AgencyCustomerInfo and MarketUsageList; FreeShippingInfo is the only
                ' relationship that uses ValuePropogationFlags.None.
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("MarketCode", "MarketCode", True, ValuePropogationFlags.Target))
                ' MailMasters and Details are the two ParentChild relationships; their MinOccurs
                ' and MaxOccurs are both 0, unlike the 0 and 1 used by the AgencyCustomerInfo and
                ' FreeShippingInfo lookups.
                .RelationshipType = RelationshipTypeEnum.ParentChild
            End With
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oMailMasters)

        Dim oDetails As New ListPropertyInfo
        With oDetails
            .Name = "Details"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketDetails)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the details."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketDetails)
                .MinOccurs = 0
                .MaxOccurs = 0
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("MarketCode", "MarketCode", True, ValuePropogationFlags.Target))
                .RelationshipType = RelationshipTypeEnum.ParentChild
            End With
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oDetails)

        Dim oAgencyCustomerInfo As New ListPropertyInfo
        With oAgencyCustomerInfo
            .Name = "AgencyCustomerInfo"
            ' The property type is the single ICustomer interface, while the relationship targets
            ' the ICustomers collection, so the related record is taken from that collection by
            ' matching on customer IDs.
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Agency Customer Information"
            .Description = "This list property displays information about the agency customer."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .MinOccurs = 0
                .MaxOccurs = 1
                ' The pairs map differently named fields: AgencyMasterCustomer to MasterCustomerId
                ' and AgencySubCustomer to SubCustomerId, which is why the padding and range rules
                ' above have to fit the customer fields.
                .Add(New RelationshipPair("AgencyMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("AgencySubCustomer", "SubCustomerId", True, ValuePropogationFlags.Target))
                .RelationshipType = RelationshipTypeEnum.OneToOne
            End With
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oAgencyCustomerInfo)

        Dim oMarketUsageList As New ListPropertyInfo
        With oMarketUsageList
            .Name = "MarketUsageList"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Market Usage List"
            .Description = "This list property displays the market usage list."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList)
                .MinOccurs = 0
                .MaxOccurs = 0
                ' MarketUsageList lists MarketCode first and is matched on the market code,
                ' organization and org unit.
                .Add(New RelationshipPair("MarketCode", "MarketCode", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Target))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitID", True, ValuePropogationFlags.Target))
                .RelationshipType = RelationshipTypeEnum.OneToOne
            End With
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oMarketUsageList)

        Dim oFreeShippingInfo As New ListPropertyInfo
        With oFreeShippingInfo
            .Name = "FreeShippingInfo"
            .Type = GetType(CALNENIX.API.OrderInfo.IOrderFreeShipping)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Free Shipping Info"
            .Description = "Free Shipping Info"
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderFreeShippings)
                .MinOccurs = 0
                .MaxOccurs = 1
                ' This is the only relationship whose pairs use ValuePropogationFlags.None, and
                ' its match relies on FreeShippingId as well as the organization keys.
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Add(New RelationshipPair("FreeShippingId", "FreeShippingId", True, ValuePropogationFlags.None))
                .RelationshipType = RelationshipTypeEnum.OneToOne
            End With
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oFreeShippingInfo)

        ' IsActive and IsCodeValid carry no ColumnName or TypeRef, so the schema gives them no
        ' table mapping.
        Dim oIsActive As New BooleanValuePropertyInfo
        With oIsActive
            .Name = "IsActive"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Active?"
            .Description = "This transient property specifies whether it is active."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oIsActive)

        Dim oIsCodeValid As New BooleanValuePropertyInfo
        With oIsCodeValid
            .Name = "IsCodeValid"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Is Valid?"
            .Description = "This transient property specifies whether the market code is valid."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        oSchema.Add(oIsCodeValid)

        ' The completed schema is registered only after every property has been added, so it is
        ' never added to Schemas while half-built.
        Schemas.Add(oSchema)

    End Sub

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' This method gets redirected to the item type's PropertyDescriptors() method,
    ''' if that type has one.
    ''' </summary>
    ''' <seealso cref="MarketingMarketMaster"/>
    ''' ---------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim mi As System.Reflection.MethodInfo
        ' The item type is resolved again here because a Shared method cannot use the instance
        ' field _ItemType; if no type is mapped to the interface, t is Nothing and the next call
        ' throws NullReferenceException.
        Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMaster))
        ' FlattenHierarchy together with Static and Public lets a public Shared
        ' PropertyDescriptors declared on a base class of the item type be found. GetMethod by
        ' name throws AmbiguousMatchException if more than one such overload exists.
        mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or _
        System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' When the item type has no such method, the standard TypeDescriptor properties of the
            ' item type are returned, so callers always get a descriptor collection.
            Return ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' The method is invoked as Shared with no arguments, and its result is cast directly.
            ' A method that returns some other type would raise InvalidCastException here.
            Return DirectCast(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
#End Region
End Namespace
