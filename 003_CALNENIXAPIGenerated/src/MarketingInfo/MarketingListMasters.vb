' Defines a bindable, serializable collection of marketing list master business objects and the
' schema that maps each item onto the MKT_LIST_MASTER table. InitializeClass fixes the collection
' name and resolves the concrete list and item types from their interfaces. InitializeSchema names
' its schema from the list interface set there, then registers one property description per
' column, plus transient values and child lists joined on key values. Fill narrows the collection
' by OrganizationId, OrganizationUnitId and ListCode, the same properties given key positions 1 to
' 3 and used to join most child lists. The typed members wrap base operations and cast results to
' the item interface, and the shared PropertyDescriptors call forwards to the item type's own
' descriptor source.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace MarketingInfo

''' <summary>
''' Serializable is why the SerializationInfo constructor below exists, and ListBindable and
''' Bindable expose the collection and its items to data-binding designers. The class implements
''' IMarketingListMasters, so each member marked Implements turns an interface call into a
''' base-class operation, adding only a cast to the item interface or, in Fill and CreateNew, a
''' small extra step.
''' </summary>
<Serializable(), _
Description("A collection of MarketingListMaster objects."), _
ListBindable(True), Bindable(True)> _
Public Class MarketingListMasters
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingListMasters

    #Region "Constructors"

    ''' <summary>
    ''' No name or organization context is passed on, so InitializeClass later supplies the default
    ''' name "MarketingListMasters" because Name is still empty.
    ''' </summary>
    Public Sub New()
        ' Auto-generated default constructor
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Organization and org-unit identifiers go straight to the base without any check here. This
    ''' class does not copy them into Filter; only the three-argument Fill below places key criteria
    ''' there.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' Used when the collection is a child property of another business object. The name given here
    ''' survives InitializeClass, which only replaces an empty Name, so a child created with the
    ''' name "MailLists" keeps it.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
        ' Auto-generated constructor for a child BO
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the signature the .NET serialization runtime calls for
    ''' ISerializable types. All state restoration is left to the base, and this class declares no
    ''' fields of its own that would need restoring.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub


    #End Region

    #Region "Initialization Methods"

    ''' <summary>
    ''' Sets the identity the base collection works from: the collection name, a numeric namespace
    ''' value, and the list and item interfaces with the concrete types App resolves for them. Each
    ''' type lookup reads the interface field assigned on the line before it, so those pairs must
    ''' stay in this order. InitializeSchema reads _ListInterface.FullName, so the schema name
    ''' depends on this method having run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Set the Namespace, Interface, and class for this collection

        If Me.Name.Length = 0 Then Me.Name = "MarketingListMasters"
        Me.CALNENIXNamespace = 14
        Me._ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMasters)
        ' The stored list type is whatever App.GetAPITypeForInterface returns for the interface,
        ' not GetType of this class, so the base sees the type App maps rather than necessarily
        ' this one.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster)
        ' Item type resolution mirrors the list line. PropertyDescriptors below repeats the same
        ' lookup for IMarketingListMaster because it is shared and cannot read these instance
        ' fields.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    #End Region


    #Region "Collection Indexer"

    ''' <summary>
    ''' Typed indexer required by the interface. Out-of-range positions give Nothing rather than an
    ''' exception: with three items, indexes 0, 1 and 2 return items, while 3 or -1 return Nothing,
    ''' so callers must test the result before use.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingListMaster _
        Implements CALNENIX.API.MarketingInfo.IMarketingListMasters.Item
        Get
            ' And does not short-circuit, so both bounds are always evaluated. Neither comparison
            ' has side effects, so the outcome is the same as with AndAlso.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' MyBase.Item returns an untyped element, and CType throws InvalidCastException if
                ' the stored element does not implement IMarketingListMaster. Elements added
                ' through this class's Add already carry that type.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingListMaster)
            Else
                ' Reached for any negative index or any index equal to or above Items.Count,
                ' including every index when the collection is empty.
                Return Nothing
            End If
        End Get
    End Property

    #End Region


    #Region "IndexedAccess Methods"


    ''' <summary>
    ''' Loads the collection with the rows matching one full key. Reset runs first, so criteria left
    ''' by an earlier Fill or by caller code are cleared before the three key values are added. The
    ''' names are schema property names, not column names, and match the properties given
    ''' KeyPosition 1, 2 and 3 in InitializeSchema. Overloads is needed because the base already has
    ''' a parameterless Fill, which this method calls.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ListCode As String) _
            Implements CALNENIX.API.MarketingInfo.IMarketingListMasters.Fill
        ' Without this reset, a second call could leave the previous list's key values in Filter
        ' alongside the new ones.
        Me.Filter.Reset()
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Me.Filter.Add("ListCode", ListCode)

        ' The parameterless base Fill does the retrieval using whatever Filter now holds, so the
        ' three Add calls above must come before it.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base and reports Count - 1 as the new item's position. That is correct when
    ''' the base appends at the end: a collection holding 4 items has 5 afterwards and returns 4.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMaster) As Integer _
        Implements CALNENIX.API.MarketingInfo.IMarketingListMasters.Add

        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creation is left entirely to the base AddNew, and the result is only cast to the item
    ''' interface. Unlike CreateNew, this method sets no flag itself.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingListMaster _
        Implements CALNENIX.API.MarketingInfo.IMarketingListMasters.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingListMaster)
    End Function

    ''' <summary>
    ''' Obtains a fresh item from BaseCreateNew and sets IsNewObjectFlag before returning it. This
    ''' method itself calls no Add, so whether the object joins this collection depends on the base
    ''' or the caller. The object stays typed as IBusinessObject while the flag is set and is cast
    ''' to the marketing interface only on return, so that cast throws InvalidCastException if
    ''' BaseCreateNew produced another type.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingListMaster _
        Implements CALNENIX.API.MarketingInfo.IMarketingListMasters.CreateNew

        Dim NewItem As IBusinessObject
        NewItem = MyBase.BaseCreateNew()

        ' Set before the object leaves this method, so every caller receives it already flagged as
        ' new, whatever state BaseCreateNew left it in.
        NewItem.IsNewObjectFlag = True

        Return CType(NewItem, CALNENIX.API.MarketingInfo.IMarketingListMaster)

    End Function

    ''' <summary>
    ''' Typed wrapper over the base Remove with no lookup or check of its own. What happens for
    ''' Nothing or for an item not in the collection is decided by the base.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingListMaster) _
        Implements CALNENIX.API.MarketingInfo.IMarketingListMasters.Remove

        MyBase.Remove(Item)
    End Sub

    #End Region


    #Region "Schema Init"

    ''' <summary>
    ''' Builds one schema describing both the MKT_LIST_MASTER columns and the extra values an item
    ''' carries, and registers it in Schemas only at the end. Each block creates a property-info
    ''' object, fills it inside a With and adds it. Every block starts with New, so reusing a local
    ''' never alters an entry already added. Entries with a ColumnName map to the table, entries
    ''' without one are transient, and ListPropertyInfo entries describe child collections joined on
    ''' property values.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()


        Dim sSchema As CALNENIX.API.Core.ISchema
        ' A new Schema is built on every call, and nothing here looks in Schemas for an entry with
        ' the same name before the final Add.
        sSchema = New CALNENIX.API.Core.Schema()


        'Set the schema name
        sSchema.Name = _ListInterface.FullName

        ' ItemCaption, TableName and DatabaseObjectType tie the schema to MKT_LIST_MASTER as a
        ' table rather than a view. Each ColumnName set below refers to a column of that table.
        sSchema.ItemCaption = "Marketing List Master"
        sSchema.TableName = "MKT_LIST_MASTER"
        sSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


        ' Typed locals reused across the blocks. The decimal and object-valued entries get their
        ' own locals, declared where they are built, because none of these has their type.
        Dim propInfo As StringValuePropertyInfo
        Dim propDateInfo As DateValuePropertyInfo
        Dim listPropInfo As ListPropertyInfo

        Dim propBoolInfo As BooleanValuePropertyInfo
        Dim propIntegerInfo As IntegerValuePropertyInfo
        Dim propLongInfo As LongValuePropertyInfo

        Dim propCodeInfo As CodePropertyInfo

        'OrganizationId
        propInfo = New StringValuePropertyInfo
        ' KeyPosition 1 makes this the first part of the three-part key, with OrganizationUnitId
        ' and ListCode after it. Its Name is what Fill filters on and what most child
        ' relationships join on, so renaming it means changing those string literals too.
        ' MaxLength 8 and the Uppercase capitalization rule constrain the value.
        With propInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        sSchema.Add(propInfo)


        'OrganizationUnitId 

        propInfo = New StringValuePropertyInfo
        ' Second key part, copying the OrganizationId settings: the same ORG type reference,
        ' length 8 and uppercase rule. Like OrganizationId, and unlike ListCode, it is not
        ' read-only on update.
        With propInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        sSchema.Add(propInfo)


        'Description


        propInfo = New StringValuePropertyInfo
        ' Required, capped at 255 characters and available for advanced search. No capitalization
        ' rule is set, unlike the key and user-id strings.
        With propInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "LONG_DESCRIPTION"
            .IsAvailableforAdvancedSearch = True
        End With
        sSchema.Add(propInfo)


        'ListCost

        Dim ListCost As DecimalValuePropertyInfo
        ' Needs its own DecimalValuePropertyInfo local because none of the shared locals has the
        ' decimal type. The bounds 0 to 9999999999999.99 allow thirteen integer digits and two
        ' decimal places, and IsRequired is not set here.
        ListCost = New DecimalValuePropertyInfo()
        With ListCost
            .Name = "ListCost"
            .ColumnName = "LIST_COST"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Cost"
            .Description = "This value property displays the list cost."
            .IsValueType = True
            .MinValue = 0D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "AMOUNT"
        End With
        sSchema.Add(ListCost)


        'ListCreationDate 

        propDateInfo = New DateValuePropertyInfo
        ' Required and read-only on update, so the creation date is supplied when the row is
        ' inserted and cannot be changed afterwards through this schema.
        With propDateInfo
            .Name = "ListCreationDate"
            .ColumnName = "LIST_CREATION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Creation"
            .Description = "This value property displays the list creation date."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        sSchema.Add(propDateInfo)


        'ListExpirationDate 

        propDateInfo = New DateValuePropertyInfo
        ' No read-only or required flag is set, so, unlike ListCreationDate, the expiration date
        ' can be changed after insert.
        With propDateInfo
            .Name = "ListExpirationDate"
            .ColumnName = "LIST_EXPIRATION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Expiration"
            .Description = "This value property displays the list expiration date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sSchema.Add(propDateInfo)


        'ExcludeRemovalFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Defaults to True, like the five channel use flags further down. ListDeletedFlag, the
        ' send and segment flags, the promotional and member-only flags, and the transient
        ' ModifiedUsageLimit default to False.
        With propBoolInfo
            .Name = "ExcludeRemovalFlag"
            .ColumnName = "EXCLUDE_REMOVAL_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Exclude Removals"
            .Description = "This value property allows for the setting of the Exclude Removal flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'RecordsUploaded 

        propLongInfo = New LongValuePropertyInfo
        ' Counts use Int64 because the upper bound 9999999999 has ten digits and exceeds the Int32
        ' maximum of 2147483647. The same 0 to 9999999999 range repeats for every COUNT_LARGE
        ' column below except HouseholdsReferenced, which sets no bounds.
        With propLongInfo
            .Name = "RecordsUploaded"
            .ColumnName = "RECORDS_UPLOADED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Records Uploaded"
            .Description = "This value property displays the records that have been uploaded."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
            .IsAvailableforAdvancedSearch = True
        End With
        sSchema.Add(propLongInfo)


        'RecordsRejected 

        propLongInfo = New LongValuePropertyInfo
        ' Read-only on both insert and update, so this count cannot be written through the schema
        ' on either path. RemovalsRejected, UsageExhaustedFlag, ListDeletedFlag, ListDeletedDate,
        ' SubmittedJobId and the send flag follow the same pattern.
        With propLongInfo
            .Name = "RecordsRejected"
            .ColumnName = "RECORDS_REJECTED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Records Rejected"
            .Description = "This value property displays the records that have been rejected."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
        End With
        sSchema.Add(propLongInfo)


        'CustomersReferenced 

        propLongInfo = New LongValuePropertyInfo
        ' Unlike the two rejection counts, CustomersReferenced, ProspectsReferenced and
        ' NewProspectsAdded are fully writable, with the same ten-digit non-negative range.
        With propLongInfo
            .Name = "CustomersReferenced"
            .ColumnName = "CUSTOMERS_REFERENCED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Customers Referenced"
            .Description = "This value property displays the customers that have been referenced."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
        End With
        sSchema.Add(propLongInfo)


        'ProspectsReferenced 

        propLongInfo = New LongValuePropertyInfo
        With propLongInfo
            .Name = "ProspectsReferenced"
            .ColumnName = "PROSPECTS_REFERENCED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Prospect Referenced"
            .Description = "This value property displays the prospects that have been referenced."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
        End With
        sSchema.Add(propLongInfo)


        'NewProspectsAdded 

        propLongInfo = New LongValuePropertyInfo
        With propLongInfo
            .Name = "NewProspectsAdded"
            .ColumnName = "NEW_PROSPECTS_ADDED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "New Prospects Added"
            .Description = "This value property displays the new prospects added."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
        End With
        sSchema.Add(propLongInfo)


        'RemovalsRejected 

        propLongInfo = New LongValuePropertyInfo
        ' Same read-only pair as RecordsRejected. These two rejection counts are the only
        ' COUNT_LARGE fields locked on insert.
        With propLongInfo
            .Name = "RemovalsRejected"
            .ColumnName = "REMOVALS_REJECTED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Removals Rejected"
            .Description = "This value property displays the removals rejected."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
        End With
        sSchema.Add(propLongInfo)


        'MailUseFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Starts the channel pairs: mail, phone, fax, email and combined each have a YES_NO flag
        ' defaulting to True and a required use number from 0 to 99999, five digits held in an
        ' Int32. Nothing in this schema ties a flag to its number, so each pair's two entries must
        ' be kept in step by hand when a channel is added or renamed.
        With propBoolInfo
            .Name = "MailUseFlag"
            .ColumnName = "MAIL_USE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Mail"
            .Description = "This value property allows for the setting of the Mail flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'MailUseNumber 

        propIntegerInfo = New IntegerValuePropertyInfo
        ' Required even when MailUseFlag is False, because IsRequired here does not depend on the
        ' flag's value.
        With propIntegerInfo
            .Name = "MailUseNumber"
            .ColumnName = "MAIL_USE_NUMBER"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Mail Use Number"
            .Description = "This value property displays the mail allowed usage number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        sSchema.Add(propIntegerInfo)


        'PhoneUseFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Phone follows the mail pattern exactly, with the same default and the same required 0 to
        ' 99999 number.
        With propBoolInfo
            .Name = "PhoneUseFlag"
            .ColumnName = "PHONE_USE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Phone"
            .Description = "This value property allows for the setting of the Phone flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'PhoneUseNumber 

        propIntegerInfo = New IntegerValuePropertyInfo
        ' The range 0 to 99999 fits Int32, so, unlike the COUNT_LARGE fields, these use
        ' IntegerValuePropertyInfo.
        With propIntegerInfo
            .Name = "PhoneUseNumber"
            .ColumnName = "PHONE_USE_NUMBER"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Phone Use Number"
            .Description = "This value property displays the phone allowed usage number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        sSchema.Add(propIntegerInfo)


        'FaxUseFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Fax repeats the flag-and-number layout. The caption is the single word "Fax", like the
        ' other channel flags.
        With propBoolInfo
            .Name = "FaxUseFlag"
            .ColumnName = "FAX_USE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Fax"
            .Description = "This value property allows for the setting of the Fax flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'FaxUseNumber 

        propIntegerInfo = New IntegerValuePropertyInfo
        With propIntegerInfo
            .Name = "FaxUseNumber"
            .ColumnName = "FAX_USE_NUMBER"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Fax Use Number"
            .Description = "This value property displays the fax allowed usage number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        sSchema.Add(propIntegerInfo)


        'EmailUseFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Email repeats the layout. Like the other channel flags it has no read-only setting, so
        ' it can be changed on both insert and update.
        With propBoolInfo
            .Name = "EmailUseFlag"
            .ColumnName = "EMAIL_USE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Email"
            .Description = "This value property allows for the setting of the Email flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'EmailUseNumber 

        propIntegerInfo = New IntegerValuePropertyInfo
        With propIntegerInfo
            .Name = "EmailUseNumber"
            .ColumnName = "EMAIL_USE_NUMBER"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Email Use Number"
            .Description = "This value property displays the email allowed usage number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        sSchema.Add(propIntegerInfo)


        'CombinedUseFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' The combined channel is declared exactly like the four single channels. This schema sets
        ' no rule linking it to them.
        With propBoolInfo
            .Name = "CombinedUseFlag"
            .ColumnName = "COMBINED_USE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Combined"
            .Description = "This value property allows for the setting of the Combined flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'CombinedUseNumber 

        propIntegerInfo = New IntegerValuePropertyInfo
        With propIntegerInfo
            .Name = "CombinedUseNumber"
            .ColumnName = "COMBINED_USE_NUMBER"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Combined Use Number"
            .Description = "This value property displays the combined allowed usage number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        sSchema.Add(propIntegerInfo)


        'Comments 

        propInfo = New StringValuePropertyInfo
        ' The longest text column here, at 2000 characters. It is optional and has no
        ' capitalization rule.
        With propInfo
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COMMENTS_LONG"
        End With
        sSchema.Add(propInfo)


        'UsageExhaustedFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Locked on insert and update and given no DefaultValue. The transient
        ' ShowUsageExhaustedFlag near the end is a separate, writable entry with the same caption.
        With propBoolInfo
            .Name = "UsageExhaustedFlag"
            .ColumnName = "USAGE_EXHAUSTED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Usage Exhausted"
            .Description = "This value property alllows for the setting of the Usage Exhausted flag."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'ListDeletedFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Read-only on insert and update, with a default of False. ListDeletedDate matches that
        ' locking, while ListDeletedOperator is read-only on insert only, so of the three deletion
        ' fields only the operator stays writable on update.
        With propBoolInfo
            .Name = "ListDeletedFlag"
            .ColumnName = "LIST_DELETED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Deleted"
            .Description = "This value property allows for the setting of the List Deleted flag."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'ListDeletedDate 

        propDateInfo = New DateValuePropertyInfo
        With propDateInfo
            .Name = "ListDeletedDate"
            .ColumnName = "LIST_DELETED_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Deleted"
            .Description = "This value property displays the date the list was deleted."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sSchema.Add(propDateInfo)


        'ListDeletedOperator 

        propInfo = New StringValuePropertyInfo
        ' USER_ID strings here use MaxLength 20 and uppercase capitalization, as AddedBy and
        ' ChangedBy do. ListOwner has the same type reference but sets no MaxLength.
        With propInfo
            .Name = "ListDeletedOperator"
            .ColumnName = "LIST_DELETED_OPERATOR"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Deleted by"
            .Description = "This value property displays the name of the person who deleted the list."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        sSchema.Add(propInfo)


        'ListFilePath 

        propInfo = New StringValuePropertyInfo
        ' Optional text of up to 200 characters. The schema only describes the value; nothing in
        ' this file checks the path.
        With propInfo
            .Name = "ListFilePath"
            .ColumnName = "LIST_FILE_PATH"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "File Path"
            .Description = "This value property displays the list file path."
            .IsValueType = True
            .MaxLength = 200
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_PATH"
        End With
        sSchema.Add(propInfo)


        'ListQueryName 

        propInfo = New StringValuePropertyInfo
        ' Up to 30 characters. It is the parent value of the MetaQueryInfo relationship, matched
        ' against QueryName of the saved-query collection.
        With propInfo
            .Name = "ListQueryName"
            .ColumnName = "LIST_QUERY_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Query Name"
            .Description = "This value property displays the list query name."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        sSchema.Add(propInfo)


        'SubmittedJobId 

        propLongInfo = New LongValuePropertyInfo
        ' A twelve-digit non-negative id, 0 to 999999999999, locked on insert and update. TRSJobId
        ' near the end is a separate transient Int64 with no bounds.
        With propLongInfo
            .Name = "SubmittedJobId"
            .ColumnName = "SUBMITTED_JOB_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Job"
            .Description = "This value property displays the job ID."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        sSchema.Add(propLongInfo)


        'AddedBy 

        propInfo = New StringValuePropertyInfo
        ' The audit properties map to ADDOPER, ADDDATE, MODOPER and MODDATE. Of the four, only
        ' AddedBy is required, and none is read-only in this schema.
        With propInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        sSchema.Add(propInfo)


        'AddedOn 

        propDateInfo = New DateValuePropertyInfo
        With propDateInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sSchema.Add(propDateInfo)


        'ChangedBy 

        propInfo = New StringValuePropertyInfo
        With propInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        sSchema.Add(propInfo)


        'ChangedOn 

        propDateInfo = New DateValuePropertyInfo
        ' Holds the last-change time. It has no read-only flag and no required flag.
        With propDateInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sSchema.Add(propDateInfo)


        'ConcurrencyId 

        propLongInfo = New LongValuePropertyInfo
        ' Stored in CONCURRENCY_ID with a twelve-digit non-negative range and no read-only flags.
        ' The schema itself states no rule for when the value changes.
        With propLongInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        sSchema.Add(propLongInfo)


        'ListCode 

        propInfo = New StringValuePropertyInfo
        ' Third key part and the last Fill criterion: 24 characters, uppercase, required and
        ' read-only on update, so a list's code is fixed once inserted. Every OwnedBy relationship
        ' below except MetaQueryInfo joins on ListCode, as does ExcludedListsInfo.
        With propInfo
            .Name = "ListCode"
            .ColumnName = "LIST_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Code"
            .Description = "This value property displays the list code."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sSchema.Add(propInfo)


        'ListCategory 

        propInfo = New StringValuePropertyInfo
        ' Its caption reads "List Mapping". Together with ListSourceCode it forms the
        ' ListCategoryInfo join, so a changed ListCategory points the item at different mapping
        ' rows.
        With propInfo
            .Name = "ListCategory"
            .ColumnName = "LIST_CATEGORY"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Mapping"
            .Description = "This value property displays the list category."
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sSchema.Add(propInfo)


        'SendToLyrisFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Read-only on insert and update with a default of False, so callers cannot set this flag
        ' through the schema on either path.
        With propBoolInfo
            .Name = "SendToLyrisFlag"
            .ColumnName = "SEND_TO_LYRIS_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Send to Lyris"
            .Description = "This value property allows for the setting of the Send To Lyris flag."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'ListOwner 

        propInfo = New StringValuePropertyInfo
        ' Uppercase and searchable, with no MaxLength. ListOwnerInfo joins it to UserId of the
        ' security users, so the value should hold a user id for that relationship to find a
        ' match.
        With propInfo
            .Name = "ListOwner"
            .ColumnName = "LIST_OWNER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Assigned to"
            .Description = "This value property displays who is the owner of this list."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        sSchema.Add(propInfo)


        'LyrisSegmentFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' Writable with a default of False, unlike the send flag above. The segment name that
        ' follows is independent optional text of up to 60 characters.
        With propBoolInfo
            .Name = "LyrisSegmentFlag"
            .ColumnName = "LYRIS_SEGMENT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Lyris Segment"
            .Description = "This value property allows for the setting of the Lyris Segment flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'LyrisSegmentName 

        propInfo = New StringValuePropertyInfo
        With propInfo
            .Name = "LyrisSegmentName"
            .ColumnName = "LYRIS_SEGMENT_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Lyris Segment Name"
            .Description = "This value property displays the Lyris segment's name."
            .IsValueType = True
            .MaxLength = 60
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sSchema.Add(propInfo)


        'QueryCustomerField 

        propInfo = New StringValuePropertyInfo
        ' No MaxLength is set, so this schema gives no length bound here, unlike ListQueryName,
        ' which caps the same TABLE_VIEW_NAME reference at 30.
        With propInfo
            .Name = "QueryCustomerField"
            .ColumnName = "QUERY_CUSTOMER_FIELD"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Query Customer Field"
            .Description = "This value property displays the customer field for the query."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        sSchema.Add(propInfo)


        'PromotionalCommunicationListFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        ' This flag and MemberOnlyFlag below have empty descriptions, so their captions are the
        ' only text given for them. Both default to False.
        With propBoolInfo
            .Name = "PromotionalCommunicationListFlag"
            .ColumnName = "PROMOTIONAL_COMMUNICATION_LIST_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Promotional Communication"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'MemberOnlyFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        With propBoolInfo
            .Name = "MemberOnlyFlag"
            .ColumnName = "MEMBER_ONLY_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Only Include Current Members on the List"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sSchema.Add(propBoolInfo)


        'DataAnalyzerQueryCategory 

        propInfo = New StringValuePropertyInfo
        ' Maps to DA_QUERY_CATEGORY, a column name that is not a spelled-out form of the property
        ' name. The transient QueryCategoryCode later shares the "Category" caption but has no
        ' column.
        With propInfo
            .Name = "DataAnalyzerQueryCategory"
            .ColumnName = "DA_QUERY_CATEGORY"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Category"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        sSchema.Add(propInfo)


        'BOQueryName 

        propInfo = New StringValuePropertyInfo
        ' BOQueryName and BOParentFolder are plain optional strings of up to 150 and 50
        ' characters. No relationship in this schema uses either as a join key.
        With propInfo
            .Name = "BOQueryName"
            .ColumnName = "BO_QUERY_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "BO Query Name"
            .Description = "Identifies the BO Query Name"
            .IsValueType = True
            .MaxLength = 150
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sSchema.Add(propInfo)


        'BOParentFolder 

        propInfo = New StringValuePropertyInfo
        With propInfo
            .Name = "BOParentFolder"
            .ColumnName = "BO_PARENT_FOLDER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "BO Parent Folder"
            .Description = "Identifies the parent folder of the webi query"
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sSchema.Add(propInfo)


        'HouseholdsReferenced 

        propLongInfo = New LongValuePropertyInfo
        ' The only COUNT_LARGE field without MinValue or MaxValue, and the only one with an
        ' explicit DefaultValue of 0.
        With propLongInfo
            .Name = "HouseholdsReferenced"
            .ColumnName = "HOUSEHOLDS_REFERENCED"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Households Referenced"
            .Description = "HouseholdsReferenced returns the count for the housed refreneced in the llist"
            .IsValueType = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_LARGE"
        End With
        sSchema.Add(propLongInfo)


        'ExcludedProductId 

        propLongInfo = New LongValuePropertyInfo
        ' A NUMERIC_ID like SubmittedJobId, but writable and with no range. No relationship below
        ' joins on it.
        With propLongInfo
            .Name = "ExcludedProductId"
            .ColumnName = "EXCLUDED_PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Excluded Product Id"
            .Description = "Excluded Product Id from the Mkt list"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        sSchema.Add(propLongInfo)


        'ExcludedCampaignFundAppeal 

        propInfo = New StringValuePropertyInfo
        ' Uppercase CODE_CODE text rather than a CodePropertyInfo, so no Subsystem or Type
        ' parameters constrain the value in this schema.
        With propInfo
            .Name = "ExcludedCampaignFundAppeal"
            .ColumnName = "EXCLUDED_CAMPAIGN_FUND_APPEAL"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Excluded Campaign Fund Appeal"
            .Description = "ExcludedCampaignFundAppeal determines what campaign,Fund or Appeal should be excluded from the list."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CODE_CODE"
        End With
        sSchema.Add(propInfo)


        'CreationMethodCode 

        propCodeInfo = New CodePropertyInfo
        ' Code properties are typed AppCode and carry Subsystem and Type parameters, here MKT and
        ' CREATION_METHOD, naming the code set they draw on. Like ListSourceCode next, it is
        ' required and read-only on update, so both values must be supplied at insert and stay
        ' fixed afterwards.
        With propCodeInfo
            .Name = "CreationMethodCode"
            .ColumnName = "CREATION_METHOD_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Creation Method"
            .Description = "Creation Method Code"
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.ReadWrite
            ' The False third argument appears on every parameter holding a literal code type.
            ' Only the subcode's Code parameter near the end passes True.
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "CREATION_METHOD", False))
        End With
        sSchema.Add(propCodeInfo)


        'ListSourceCode 

        propCodeInfo = New CodePropertyInfo
        ' Also the first join key of ListCategoryInfo. Because it is read-only on update, only
        ' ListCategory can change which mapping rows relate to an existing list.
        With propCodeInfo
            .Name = "ListSourceCode"
            .ColumnName = "LIST_SOURCE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "List Source Type"
            .Description = "List Source Code"
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "LIST_SOURCE", False))
        End With
        sSchema.Add(propCodeInfo)


        'DepartmentCode 

        propCodeInfo = New CodePropertyInfo
        ' Optional and searchable. DepartmentCode, CampaignCode and CreationMethodCode are the
        ' only code properties flagged for advanced search.
        With propCodeInfo
            .Name = "DepartmentCode"
            .ColumnName = "DEPARTMENT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Department"
            .Description = "Department Code"
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "DEPARTMENT", False))
        End With
        sSchema.Add(propCodeInfo)


        'CampaignCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "CampaignCode"
            .ColumnName = "CAMPAIGN_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Campaign"
            .Description = "Campaign Code"
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "CAMPAIGN", False))
        End With
        sSchema.Add(propCodeInfo)


        'UsageLimitCode 

        propCodeInfo = New CodePropertyInfo
        ' Required but, unlike the creation-method and list-source codes, still writable on
        ' update.
        With propCodeInfo
            .Name = "UsageLimitCode"
            .ColumnName = "USAGE_LIMIT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Usage Limit"
            .Description = "Usage Limit Code"
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "USAGE_LIMIT", False))
        End With
        sSchema.Add(propCodeInfo)


        'RegenerationFrequencyCode 

        propCodeInfo = New CodePropertyInfo
        ' Parameter names are upper case here and in the five upper-case blocks that follow. This
        ' one and LyrisTemplate also list TYPE before SUBSYSTEM, while the others give the
        ' subsystem first.
        With propCodeInfo
            .Name = "RegenerationFrequencyCode"
            .ColumnName = "REGENERATION_FREQUENCY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Regeneration Frequency"
            .Description = "Regeneration Frequency Code"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("TYPE", "REGENERATION_FREQUENCY", False))
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
        End With
        sSchema.Add(propCodeInfo)


        'LyrisTemplate 

        propCodeInfo = New CodePropertyInfo
        ' A code property even though its name lacks "Code"; its parameters select the template
        ' code set in the MKT subsystem.
        With propCodeInfo
            .Name = "LyrisTemplate"
            .ColumnName = "LYRIS_TEMPLATE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Lyris Template"
            .Description = "Lyris Template"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("TYPE", "LYRIS_TEMPLATE", False))
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
        End With
        sSchema.Add(propCodeInfo)


        'CommunicationPurposeCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "CommunicationPurposeCode"
            .ColumnName = "COMMUNICATION_PURPOSE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Communication Purpose"
            .Description = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "COMMUNICATION_PURPOSE", False))
        End With
        sSchema.Add(propCodeInfo)


        'OptInInterestAreaCode 

        propCodeInfo = New CodePropertyInfo
        ' Uses subsystem CUS instead of MKT. The subcode property at the end of the code block
        ' repeats this CUS and OPT_IN_INTEREST_AREA pair.
        With propCodeInfo
            .Name = "OptInInterestAreaCode"
            .ColumnName = "OPT_IN_INTEREST_AREA_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Opt-In Category"
            .Description = "This value property displays Opt-In Category."
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CodeParameter("Type", "OPT_IN_INTEREST_AREA", False))
        End With
        sSchema.Add(propCodeInfo)


        'OptInProcessingCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "OptInProcessingCode"
            .ColumnName = "OPT_IN_PROCESSING_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Opt-In Processing Type"
            .Description = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "OPT_IN_PROCESSING", False))
        End With
        sSchema.Add(propCodeInfo)


        'ListSubjectCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "ListSubjectCode"
            .ColumnName = "LIST_SUBJECT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "List Subject"
            .Description = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            .Parameters.Add(New CodeParameter("Type", "LIST_SUBJECT", False))
        End With
        sSchema.Add(propCodeInfo)


        'HouseholdInclusionRuleCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "HouseholdInclusionRuleCode"
            .ColumnName = "HOUSEHOLD_INCLUSION_RULE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Household Inclusion Rule"
            .Description = "HouseholdInclusionRuleCode determines what  has to be included in the MKT list for households"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
            .Parameters.Add(New CodeParameter("TYPE", "HOUSEHOLD_INCLUSION_RULE", False))
        End With
        sSchema.Add(propCodeInfo)


        'ExclusionOrderTypeCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "ExclusionOrderTypeCode"
            .ColumnName = "EXCLUSION_ORDER_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Exclusion Order Type"
            .Description = "ExclusionOrderTypeCode determines what kinf of orders have to be excluded"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
            .Parameters.Add(New CodeParameter("TYPE", "EXCLUSION_ORDER_TYPE", False))
        End With
        sSchema.Add(propCodeInfo)


        'ExclusionOrderObjectCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "ExclusionOrderObjectCode"
            .ColumnName = "EXCLUSION_ORDER_OBJECT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Exclusion Order Object"
            .Description = "ExclusionOrderObjectCode allows user to select what specific type of order tyoe they want to omit"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
            .Parameters.Add(New CodeParameter("TYPE", "EXCLUSION_ORDER_OBJECT", False))
        End With
        sSchema.Add(propCodeInfo)


        'ExclusionTimeFrameCode 

        propCodeInfo = New CodePropertyInfo
        With propCodeInfo
            .Name = "ExclusionTimeFrameCode"
            .ColumnName = "EXCLUSION_TIMEFRAME_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Time Frame"
            .Description = "TimeFrameCode indicates the period of time which needs to be excluded from the list"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
            .Parameters.Add(New CodeParameter("TYPE", "EXCLUSION_TIMEFRAME", False))
        End With
        sSchema.Add(propCodeInfo)


        'OptInInterestAreaSubcode 

        propCodeInfo = New CodePropertyInfo
        ' Typed AppSubcode rather than AppCode, with a third parameter, Code, whose value is the
        ' OPT_IN_INTEREST_AREA_CODE column name. Its flag is True where every other parameter
        ' passes False, and this is what pairs the subcode with the row's OptInInterestAreaCode.
        ' Renaming that column would need a matching change here.
        With propCodeInfo
            .Name = "OptInInterestAreaSubcode"
            .ColumnName = "OPT_IN_INTEREST_AREA_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppSubcode)
            .Caption = "Opt-In Choice"
            .Description = "This value property displays Opt-In Choice"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CodeParameter("Type", "OPT_IN_INTEREST_AREA", False))
            .Parameters.Add(New CodeParameter("Code", "OPT_IN_INTEREST_AREA_CODE", True))
        End With
        sSchema.Add(propCodeInfo)


        'Details 

        listPropInfo = New ListPropertyInfo()
        ' Child list joined on all three key parts. Each RelationshipPair names this object's
        ' property first and the child's property second, as the ListOwner to UserId pair below
        ' shows, and each pair here is flagged True and propagated AtReference. MinOccurs 0 lets a
        ' master exist with no details.
        With listPropInfo
            .Name = "Details"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListDetails)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = ""
            .Description = "This list property displays the details."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.AtReference))

            ' OwnedBy is shared with ServeHistories, MailMasters, RelatedLists, CombinedListsInfo
            ' and MetaQueryInfo. ListCategoryInfo, ListOwnerInfo and ExcludedListsInfo use HasA.
            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'ServeHistories 

        listPropInfo = New ListPropertyInfo()
        ' Serve histories use the same three-key OwnedBy join as Details.
        With listPropInfo
            .Name = "ServeHistories"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListServeHistories)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = ""
            .Description = "This list property displays the serve histories."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListServeHistories)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'MailMasters 

        listPropInfo = New ListPropertyInfo()
        ' Same pattern again. Adding a key column to the master would mean adding a fourth pair to
        ' each of the three-key joins in this block.
        With listPropInfo
            .Name = "MailMasters"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = ""
            .Description = "This list property displays the mail masters."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'RelatedLists 

        listPropInfo = New ListPropertyInfo()
        ' RelatedLists, ExcludedListsInfo and CombinedListsInfo all target IMarketingRelatedLists
        ' with identical three-key pairs. They differ only in RelationshipType, HasA for
        ' ExcludedListsInfo and OwnedBy for the other two, so nothing in the schema itself
        ' separates which related rows each returns.
        With listPropInfo
            .Name = "RelatedLists"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = ""
            .Description = "This list property displays any related lists."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'ListCategoryInfo 

        listPropInfo = New ListPropertyInfo()
        ' Joined on ListSourceCode and ListCategory rather than the master key, and declared HasA
        ' rather than OwnedBy.
        With listPropInfo
            .Name = "ListCategoryInfo"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapMasters)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = "List Category Info"
            .Description = "This list property displays information about the list category."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMapMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListSourceCode", "ListSourceCode", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCategory", "ListCategory", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.HasA

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'ListOwnerInfo 

        listPropInfo = New ListPropertyInfo()
        ' The only relationship with MaxOccurs 1, matching ListOwner to UserId. Type is the
        ' single-user interface while TargetCollectionInterface is the users collection; every
        ' other list property uses the same interface for both.
        With listPropInfo
            .Name = "ListOwnerInfo"
            .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = "List Owner Info"
            .Description = "This list property displays information about the list owner."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListOwner", "UserId", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.HasA

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'ExcludedListsInfo 

        listPropInfo = New ListPropertyInfo()
        ' The caption repeats the property name. See RelatedLists for how this join matches the
        ' other related-list entries.
        With listPropInfo
            .Name = "ExcludedListsInfo"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = "ExcludedListsInfo"
            .Description = "This list property displays information about any excluded lists."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.HasA

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'CombinedListsInfo 

        listPropInfo = New ListPropertyInfo()
        ' Declared exactly like RelatedLists, including the OwnedBy type, apart from its name,
        ' caption and description.
        With listPropInfo
            .Name = "CombinedListsInfo"
            .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = "CombinedListsInfo"
            .Description = "This list property displays information about any combined lists."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AtReference))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'MetaQueryInfo 

        listPropInfo = New ListPropertyInfo()
        ' OwnedBy, but joined on ListQueryName to QueryName of the saved queries instead of on the
        ' master key, so the related rows follow the query name stored on the list.
        With listPropInfo
            .Name = "MetaQueryInfo"
            .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys)
            .PropertyType = PropertyTypeEnum.ListObject
            .Caption = "MetaQueryInfo"
            .Description = "This list property displays information about the META query."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ListQueryName", "QueryName", True, ValuePropogationFlags.AtReference))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy

            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(listPropInfo)


        'LoadXRecords 

        propInfo = New StringValuePropertyInfo
        ' First of the transient values: it has no ColumnName, so it maps to no table column. It
        ' is a string defaulting to "1" even though it describes a record interval, so numeric use
        ' requires converting it.
        With propInfo
            .Name = "LoadXRecords"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Load Every X Records"
            .Description = "This transient property displays the amount of records to be loaded."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = "1"
        End With
        sSchema.Add(propInfo)


        'AbortYErrors 

        propInfo = New StringValuePropertyInfo
        ' A transient string defaulting to "100", matching the caption's error threshold. Like
        ' LoadXRecords it is held as text, not as a number.
        With propInfo
            .Name = "AbortYErrors"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Abort After Y Errors"
            .Description = "This transient property displays the number of years allowed to pass before abortion."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = "100"
        End With
        sSchema.Add(propInfo)


        'QueryCategoryCode 

        Dim QueryCategoryCode As ObjectValuePropertyInfo
        ' Gets its own ObjectValuePropertyInfo local. The value is an ICodeList object rather than
        ' a code string, and QueryCategoryField and QueryCategoryName below are built the same
        ' way.
        QueryCategoryCode = New ObjectValuePropertyInfo()
        With QueryCategoryCode
            .Name = "QueryCategoryCode"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Category"
            .Description = "This transient property displays the query category code."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(QueryCategoryCode)


        'QueryNoOFRecords 

        propLongInfo = New LongValuePropertyInfo
        ' A transient Int64 with no bounds, unlike the stored counts, which all declare or default
        ' their ranges.
        With propLongInfo
            .Name = "QueryNoOFRecords"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Records to be obtained"
            .Description = "This transient property displays the records to be obtained."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(propLongInfo)


        'QueryCategoryField 

        Dim QueryCategoryField As ObjectValuePropertyInfo
        QueryCategoryField = New ObjectValuePropertyInfo()
        With QueryCategoryField
            .Name = "QueryCategoryField"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Query Customer Field"
            .Description = "This transient property displays the query category field."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(QueryCategoryField)


        'QueryCategoryName 

        Dim QueryCategoryName As ObjectValuePropertyInfo
        QueryCategoryName = New ObjectValuePropertyInfo()
        With QueryCategoryName
            .Name = "QueryCategoryName"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Query Name"
            .Description = "This transient property displays the query category name."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(QueryCategoryName)


        'ListQuerySQL 

        propInfo = New StringValuePropertyInfo
        ' The registered Name is "ListQuerySql" in mixed case, although the comment above spells
        ' SQL. The Name string is what this schema records.
        With propInfo
            .Name = "ListQuerySql"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Sql"
            .Description = "This transient property displays the SQL list query."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(propInfo)


        'ModifiedUsageLimit 

        propBoolInfo = New BooleanValuePropertyInfo
        ' A transient flag defaulting to False. The schema only declares it; nothing in this file
        ' sets it when the use flags or use numbers change.
        With propBoolInfo
            .Name = "ModifiedUsageLimit"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = ""
            .Description = "This property is used to find the Usage Limit falgs fields are modified by the user"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = False
        End With
        sSchema.Add(propBoolInfo)


        'ShowUsageExhaustedFlag 

        propBoolInfo = New BooleanValuePropertyInfo
        With propBoolInfo
            .Name = "ShowUsageExhaustedFlag"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Usage Exhausted"
            .Description = "This transient property displays the show usage exhausted flag."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(propBoolInfo)


        'TRSJobId 

        propLongInfo = New LongValuePropertyInfo
        ' Transient and unbounded, and kept separate from the stored SubmittedJobId.
        With propLongInfo
            .Name = "TRSJobId"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "TRS Job ID"
            .Description = "This transient property displays TRS Job ID."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sSchema.Add(propLongInfo)


        ' Only this final call makes the schema visible through Schemas, so an exception in any
        ' block above leaves nothing registered.
        Schemas.Add(sSchema)
    End Sub

    #End Region


    #Region "PropertyDescriptors"

    ''' <summary>
    ''' Shared, so it cannot use the instance fields, and it resolves the item type through App
    ''' again. With FlattenHierarchy, Static and Public, GetMethod also finds a public shared
    ''' PropertyDescriptors inherited from a base class of that type. A method found this way is
    ''' invoked with no target and no arguments, so it must be shared and parameterless.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim ProxyInterface As System.Type
        ProxyInterface = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster))

        Dim shared_method As MethodInfo = ProxyInterface.GetMethod( _
            "PropertyDescriptors", _
            BindingFlags.FlattenHierarchy Or BindingFlags.Static _
            Or BindingFlags.Public)

        ' If it doesn't exist (shouldn't happen), use the default method
        If shared_method Is Nothing Then
            ' The fallback asks TypeDescriptor for the properties of the concrete item type
            ' itself, not of the interface.
            Return TypeDescriptor.GetProperties(ProxyInterface)
        Else
            ' DirectCast needs the invoked method to return a PropertyDescriptorCollection, and
            ' any other return type throws InvalidCastException here. Exceptions raised inside the
            ' invoked method arrive wrapped in TargetInvocationException.
            Return DirectCast(shared_method.Invoke(Nothing, Nothing), _
                PropertyDescriptorCollection)
        End If

    End Function

    #End Region


End Class
End Namespace
