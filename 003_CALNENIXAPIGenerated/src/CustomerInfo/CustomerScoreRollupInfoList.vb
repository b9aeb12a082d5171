' Defines a typed, bindable collection of customer score rollup records and the schema that maps
' each record to the CUS_SCORE_ROLLUP_INFO table. InitializeClass fixes the list and item
' interfaces and resolves their concrete classes at run time through App.GetAPITypeForInterface.
' InitializeSchema then reads _ListInterface to name the schema, so it depends on InitializeClass
' having run first. The typed members (Item, Add, AddNew, CreateNew, Remove) wrap the inherited
' collection calls behind the ICustomerScoreRollupInfo interface, and Fill narrows the inherited
' Filter to one key before loading. The shared PropertyDescriptors function returns descriptors
' for the concrete item class without needing a list instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' Serializable lets the runtime serializer include instances of this list, and the constructor
''' taking SerializationInfo and StreamingContext hands restored state to the base collection.
''' ListBindable and Bindable mark the list as usable in data binding, and Description supplies the
''' text that component designers display. The class declares no fields of its own. All the state it
''' sets (Name, the list and item types, the schema) lives in inherited members, which is why each
''' override below writes to inherited names instead of declaring its own.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Customer Score Rollup Info objects")> _
Public Class CustomerScoreRollupInfoList
    Inherits BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerScoreRollupInfoList

    ''' <summary>
    ''' Builds an empty list with no organization or parent. Visual Basic inserts an implicit call
    ''' to the base parameterless constructor here, so any default setup the base performs still
    ''' runs. None of the constructors does anything specific to score rollups, because that work is
    ''' kept in the InitializeClass and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base collection
    ''' without checking them, so empty or null strings reach the base exactly as given. No other
    ''' setup happens here; the list and item types still come from InitializeClass.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list as a named child of another business object. The Name given here matters to
    ''' InitializeClass: when Name already has text at that point, the default is not applied. For
    ''' example, a list built with the name Scores and a parent keeps the name Scores, provided the
    ''' base has stored it before InitializeClass runs.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
    ''' signature. It forwards both arguments unchanged to the matching base constructor, so all
    ''' restoring of list contents and settings is done there. Keep the parameter types exactly as
    ''' they are, because serialization locates this constructor by that signature.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Establishes the identity of the list before use: its default name, the namespace it belongs
    ''' to, and the list and item types. The interfaces are fixed at compile time, while the
    ''' concrete classes behind them are looked up at run time, so this class never names the
    ''' concrete item class directly. InitializeSchema reads _ListInterface, so this method must run
    ''' before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Keeps a Name already supplied, for example through the Name and parent constructor, and
        ' fills in the type name only when Name is an empty string. Name is read through .Length
        ' directly, so it is expected to be a non-null string at this point. A null Name would
        ' raise NullReferenceException here rather than fall back to the default.
        If Name.Length = 0 Then Name = "CustomerScoreRollupInfoList"
        ' Tags the list with the CustomerInfo member of NamespaceEnum, which matches the
        ' CustomerInfo namespace the class is declared in and the API.CustomerInfo interfaces it
        ' implements.
        CALNENIXNamespace = NamespaceEnum.CustomerInfo
        ' _ListInterface is the interface that callers program against. InitializeSchema also uses
        ' its FullName as the schema name, so changing this type changes the schema name as well.
        _ListInterface = GetType(API.CustomerInfo.ICustomerScoreRollupInfoList)
        ' The concrete list class is whatever App maps _ListInterface to. It is looked up here
        ' rather than written as a type name, so the mapping in App decides which class that is.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' The item interface is the type that every typed member of this list returns or accepts:
        ' Item, Add, AddNew, CreateNew and Remove are all declared with ICustomerScoreRollupInfo.
        ' PropertyDescriptors resolves the same interface.
        _ItemInterface = GetType(API.CustomerInfo.ICustomerScoreRollupInfo)
        ' _ItemType is the concrete class mapped to the item interface. Item, AddNew and CreateNew
        ' cast what the base hands back to ICustomerScoreRollupInfo. Whatever class App maps here
        ' must therefore implement that interface, or those casts raise InvalidCastException.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed, zero-based, read-only indexer that replaces the untyped base Item for callers that
    ''' use this class or its interface. An out-of-range index returns Nothing instead of throwing.
    ''' Callers must therefore test the result for Nothing rather than rely on an exception to
    ''' detect a bad index.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomerScoreRollupInfo Implements API.CustomerInfo.ICustomerScoreRollupInfoList.Item
        Get
            ' Both bounds are tested against Items.Count before the base indexer is touched. With
            ' three items, indexes 0, 1 and 2 return the cast item, while 3 and -1 fail the test
            ' and give Nothing. And evaluates both comparisons even when the first is false, which
            ' does no harm here because neither has side effects. The CType cast raises
            ' InvalidCastException if a stored object does not implement ICustomerScoreRollupInfo.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerScoreRollupInfo) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the records whose CustomerScoreRollupInfoId equals the given value. It rebuilds the
    ''' inherited Filter from scratch and then calls the inherited parameterless Fill, so the
    ''' criterion passed to Fill depends only on this argument and not on criteria a caller set
    ''' earlier. Because the method is Overridable, a derived list can change how this single-key
    ''' load is done.
    ''' </summary>
    Public Overridable Overloads Sub Fill(CustomerScoreRollupInfoId As Integer)
        ' Clearing the filter first is what makes this overload independent of earlier calls.
        ' Without it, a criterion left over from a previous Fill or from caller code could stay in
        ' the filter alongside the key added below and narrow or empty the result.
        Filter.Reset()
        ' The criterion is keyed by the property Name that InitializeSchema gives to the
        ' CUS_SCORE_ROLLUP_INFO_ID column, not by the column name itself. Renaming that property
        ' in the schema without changing this string would leave the two out of step.
        Filter.Add("CustomerScoreRollupInfoId", CustomerScoreRollupInfoId)
        ' Runs the inherited parameterless Fill only after the filter has been reset and given
        ' this one criterion, so that Fill sees no other condition.
        Fill()
    End Sub


    ''' <summary>
    ''' Appends an existing score rollup object and returns its position. The parameter is typed as
    ''' the item interface, so at compile time only objects that implement ICustomerScoreRollupInfo
    ''' can be passed. Nothing is not rejected here; it is handed to the base Add as is.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.CustomerInfo.ICustomerScoreRollupInfo) As Integer Implements API.CustomerInfo.ICustomerScoreRollupInfoList.Add
        MyBase.Add(Item)
        ' The index is worked out after the base call as the last position in the list. Adding to
        ' a list of two items makes Count 3, so 2 is returned. This equals the new item's index
        ' when the base Add places the item at the end.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew. Shadows hides every base member named AddNew, so code
    ''' that holds this class or the interface gets ICustomerScoreRollupInfo back. Code that holds
    ''' the same object through a BusinessObjectCollection variable still calls the base AddNew and
    ''' receives its untyped result.
    ''' </summary>
    Public Shadows Function AddNew() As API.CustomerInfo.ICustomerScoreRollupInfo Implements API.CustomerInfo.ICustomerScoreRollupInfoList.AddNew
        ' The base AddNew decides how the new item is created and stored; this line only casts the
        ' result. A Nothing result passes through the cast as Nothing, while an object that does
        ' not implement ICustomerScoreRollupInfo raises InvalidCastException.
        Return CType(MyBase.AddNew, API.CustomerInfo.ICustomerScoreRollupInfo)
    End Function

    ''' <summary>
    ''' Returns a fresh item marked as new and does not call Add itself, unlike AddNew, which goes
    ''' through the base AddNew. It suits callers that want to set values first and then decide
    ''' whether to put the object into this list with Add.
    ''' </summary>
    Public Overloads Function CreateNew() As API.CustomerInfo.ICustomerScoreRollupInfo Implements API.CustomerInfo.ICustomerScoreRollupInfoList.CreateNew
        Dim obj As IBusinessObject
        ' BaseCreateNew is the inherited factory. Its result is held as IBusinessObject so that
        ' IsNewObjectFlag, reached through that interface, can be set before the cast to the
        ' item-specific interface.
        obj = Me.BaseCreateNew()
        ' The flag is set before the object is returned, so callers never receive it unmarked. If
        ' BaseCreateNew returned Nothing, this line would raise NullReferenceException; the
        ' factory is therefore expected to produce an object every time.
        obj.IsNewObjectFlag = True
        ' The cast succeeds only when the created object implements ICustomerScoreRollupInfo.
        ' Otherwise InvalidCastException is raised after the flag has already been set on an
        ' object that the caller never receives.
        Return CType(obj, API.CustomerInfo.ICustomerScoreRollupInfo)
    End Function

    ''' <summary>
    ''' Removes the given item through the base collection. The typed parameter keeps callers of the
    ''' interface from passing other business objects. What happens for an item that is not in the
    ''' list, or for Nothing, is decided by the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.CustomerInfo.ICustomerScoreRollupInfo) Implements API.CustomerInfo.ICustomerScoreRollupInfoList.Remove
        MyBase.Remove(Item)
    End Sub


    ''' <summary>
    ''' Builds the schema describing one record: stored properties that map to columns of
    ''' CUS_SCORE_ROLLUP_INFO, followed by transient Display properties that have no column. Each
    ''' block follows one pattern: create a typed property info, set its members through a With on a
    ''' cast of prop, add it to the local schema, then clear prop. The finished schema is registered
    ''' on the list only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' The variable is declared as the ISchema interface while the object is created as the
        ' concrete Schema class. Every member used below is therefore bound through the interface.
        Dim Schema As CALNENIX.API.Core.ISchema
        Schema = New Schema()
        ' The schema is named after the full name of the list interface recorded by
        ' InitializeClass. If InitializeClass has not run, _ListInterface is Nothing and reading
        ' FullName raises NullReferenceException, which is the order dependency between the two
        ' overrides.
        Schema.Name = _ListInterface.FullName

        Schema.ItemCaption = "Customer Score Detail Rollup Info"
        ' The schema targets the CUS_SCORE_ROLLUP_INFO table. The next lines mark that object as a
        ' table through DatabaseObjectType. ItemCaption above is a separate label for a single
        ' record; it is neither the table name nor the list Name.
        Schema.TableName = "CUS_SCORE_ROLLUP_INFO"
        Schema.UsePrimarySearchGroup = "False"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' One variable is reused for every property. It is typed as IPropertyInfo so that
        ' Schema.Add accepts each kind. Each block casts it to the concrete class it has just
        ' created in order to reach members of that class, such as MaxLength, the padding settings
        ' or KeyPosition.
        Dim prop As CALNENIX.API.Core.IPropertyInfo



        ' MASTER_CUSTOMER_ID native type is nvarchar mapping to System.String type
        prop = New StringValuePropertyInfo
        ' The cast cannot fail, because prop was assigned a new StringValuePropertyInfo on the
        ' line above. The With makes every setting below apply to that one instance through its
        ' concrete type.
        With CType(prop, StringValuePropertyInfo)
            ' Name is the property name that the rest of the code uses; the filter in Fill, for
            ' example, refers to a property by Name. ColumnName on the next line ties the property
            ' to the table column. The two follow different conventions, so search for both when
            ' renaming.
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            ' IsValueType is set to True on every property in this schema, including this
            ' String-typed id and the transient Display entries.
            .IsValueType = True
            .IsRequired = True
            ' MaxLength is not fixed in the schema. It is read from the application runtime
            ' parameters when InitializeSchema runs, so the allowed customer id length follows the
            ' configured CustomerIDLength at the time the schema is built.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            ' Capitalization is set to the Customer member of CapitalizationRuleEnum. This class
            ' only records the choice; it does not apply the rule anywhere.
            .Capitalization = CapitalizationRuleEnum.Customer
            ' Padding direction, character and prefix together describe how a short id is filled
            ' out: on the left, with the character 0, and with no prefix. With a MaxLength of 8,
            ' these settings describe turning 123 into 00000123.
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"
            .PaddingPrefix = ""
            ' AccessModifier is Private on every property in this schema, stored and transient
            ' alike.
            .AccessModifier = AccessModifiers.Private
            ' TypeRef names a reference type as text. Here it is CUSTOMER_ID; later blocks use
            ' SUB_SEQUENCE, float, datetime and int. The score columns pair TypeRef float with the
            ' .NET Type Decimal, so TypeRef and Type are set independently of each other.
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(prop)
        ' Clearing prop after every Add means that a block missing its New line would fail at once
        ' with NullReferenceException inside the With. Without the clear, such a block would
        ' quietly reconfigure the property object already added to the schema.
        prop = Nothing

        ' SUB_CUSTOMER_ID native type is bigint mapping to System.Int32 type
        prop = New IntegerValuePropertyInfo
        ' The sub customer id is built with IntegerValuePropertyInfo. Like the master id, it is
        ' required but sets no DefaultValue, unlike the score columns that follow.
        With CType(prop, IntegerValuePropertyInfo)
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            ' PropertyType is DataProperty on every entry in this schema, including the transient
            ' Display properties that have no column.
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            ' SUB_SEQUENCE is the TypeRef for this id. It differs from the plain int used for the
            ' rollup key further down, although both properties use the .NET Integer type.
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MEETING_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        ' First of the per-category score properties. Each category appears as a Lifetime and Fytd
        ' pair, with each half mapped to its own column. Nothing in this class derives one half
        ' from the other, so both are stored as separate values.
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MeetingScoreLifetime"
            .ColumnName = "MEETING_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Meeting Score Lifetime"
            .Description = "Meeting Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            ' A default of 0 is set on every category score property, Lifetime and Fytd alike,
            ' including the meeting attendance pair after the key. The Total properties further
            ' down set no DefaultValue.
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            ' TypeRef float describes the column's reference type, while Type makes the .NET
            ' property a Decimal. The two are set separately in every score block.
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MEETING_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' The Fytd half of the meeting pair. The category names end in Fytd, while the Total
            ' properties further down use the upper-case FYTD suffix. Keep each spelling as
            ' declared when referring to a property by name.
            .Name = "MeetingScoreFytd"
            .ColumnName = "MEETING_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Meeting Score Fytd"
            .Description = "Meeting Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' INV_PRODUCT_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' Property names can expand the abbreviations used in column names:
            ' INV_PRODUCT_SCORE_LIFETIME becomes InventoryProductScoreLifetime. Code that refers
            ' to a property by name, like the filter in Fill, uses the expanded Name, while the
            ' table column is reached through ColumnName.
            .Name = "InventoryProductScoreLifetime"
            .ColumnName = "INV_PRODUCT_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Inventory Product Score Lifetime"
            .Description = "Inventory Product Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' INV_PRODUCT_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "InventoryProductScoreFytd"
            .ColumnName = "INV_PRODUCT_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Inventory Product Score Fytd"
            .Description = "Inventory Product Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' GIFT_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "GiftScoreLifetime"
            .ColumnName = "GIFT_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Gift Score Lifetime"
            .Description = "Gift Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' GIFT_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "GiftScoreFytd"
            .ColumnName = "GIFT_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Gift Score Fytd"
            .Description = "Gift Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' PLEDGE_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "PledgeScoreLifetime"
            .ColumnName = "PLEDGE_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Pledge Score Lifetime"
            .Description = "Pledge Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' PLEDGE_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "PledgeScoreFytd"
            .ColumnName = "PLEDGE_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Pledge Score Fytd"
            .Description = "Pledge Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SUBSCRIPTIONS_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SubscriptionsScoreLifetime"
            .ColumnName = "SUBSCRIPTIONS_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Subscriptions Score Lifetime"
            .Description = "Subscriptions Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SUBSCRIPTIONS_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SubscriptionsScoreFytd"
            .ColumnName = "SUBSCRIPTIONS_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Subscriptions Score Fytd"
            .Description = "Subscriptions Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' EXHIBITS_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "ExhibitsScoreLifetime"
            .ColumnName = "EXHIBITS_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Exhibits Score Lifetime"
            .Description = "Exhibits Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' EXHIBITS_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "ExhibitsScoreFytd"
            .ColumnName = "EXHIBITS_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Exhibits Score Fytd"
            .Description = "Exhibits Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ADVERTISING_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AdvertisingScoreLifetime"
            .ColumnName = "ADVERTISING_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Advertising Score Lifetime"
            .Description = "Advertising Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ADVERTISING_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AdvertisingScoreFytd"
            .ColumnName = "ADVERTISING_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Advertising Score Fytd"
            .Description = "Advertising Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' OTHERTRANSACTIONS_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' The Name keeps the lower-case t in Othertransactions. The matching Display entries
            ' below use the same spelling in their Name and their Description, so a rename has to
            ' change all of them together.
            .Name = "OthertransactionsScoreLifetime"
            .ColumnName = "OTHERTRANSACTIONS_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Othertransactions Score Lifetime"
            .Description = "Othertransactions Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' OTHERTRANSACTIONS_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "OthertransactionsScoreFytd"
            .ColumnName = "OTHERTRANSACTIONS_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Othertransactions Score Fytd"
            .Description = "Othertransactions Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SPONSORSHIPS_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SponsorshipsScoreLifetime"
            .ColumnName = "SPONSORSHIPS_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sponsorships Score Lifetime"
            .Description = "Sponsorships Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SPONSORSHIPS_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SponsorshipsScoreFytd"
            .ColumnName = "SPONSORSHIPS_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sponsorships Score Fytd"
            .Description = "Sponsorships Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' COMMITTEE_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CommitteeScoreLifetime"
            .ColumnName = "COMMITTEE_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Committee Score Lifetime"
            .Description = "Committee Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' COMMITTEE_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CommitteeScoreFytd"
            .ColumnName = "COMMITTEE_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Committee Score Fytd"
            .Description = "Committee Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MEMBERSHIP_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipScoreLifetime"
            .ColumnName = "MEMBERSHIP_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Membership Score Lifetime"
            .Description = "Membership Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MEMBERSHIP_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipScoreFytd"
            .ColumnName = "MEMBERSHIP_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Membership Score Fytd"
            .Description = "Membership Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ABS_AUTHORED_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' ABS_AUTHORED maps to AbstractAuthored. On the Fytd half of this pair, the Caption
            ' spells FYTD in upper case while the Description uses Fytd; this affects only the
            ' displayed text.
            .Name = "AbstractAuthoredScoreLifetime"
            .ColumnName = "ABS_AUTHORED_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Abstract Authored Score Lifetime"
            .Description = "Abstract Authored Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ABS_AUTHORED_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractAuthoredScoreFytd"
            .ColumnName = "ABS_AUTHORED_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Abstract Authored Score FYTD"
            .Description = "Abstract Authored Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ABS_REVIEWED_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractReviewedScoreLifetime"
            .ColumnName = "ABS_REVIEWED_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Abstract Reviewed Score Lifetime"
            .Description = "Abstract Reviewed Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ABS_REVIEWED_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractReviewedScoreFytd"
            .ColumnName = "ABS_REVIEWED_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Abstract Reviewed Score FYTD"
            .Description = "Abstract Reviewed Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' VOL_JOB_ASSIGNMENT_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' VOL_JOB_ASSIGNMENT maps to VolunteerJobAssignment. As with the other pairs, the Fytd
            ' column follows immediately after the Lifetime column.
            .Name = "VolunteerJobAssignmentScoreLifetime"
            .ColumnName = "VOL_JOB_ASSIGNMENT_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Volunteer Job Assignment Score Lifetime"
            .Description = "Volunteer Job Assignment Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' VOL_JOB_ASSIGNMENT_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "VolunteerJobAssignmentScoreFytd"
            .ColumnName = "VOL_JOB_ASSIGNMENT_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Volunteer Job Assignment Score Fytd"
            .Description = "Volunteer Job Assignment Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' AWD_NOMINEE_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' The AWD_ prefix maps to Award in the property names of the award pairs that follow:
            ' nominee, nomination submitted and reviewed.
            .Name = "AwardNomineeScoreLifetime"
            .ColumnName = "AWD_NOMINEE_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Nominee Score Lifetime"
            .Description = "Award Nominee Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' AWD_NOMINEE_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNomineeScoreFytd"
            .ColumnName = "AWD_NOMINEE_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Nominee Score Fytd"
            .Description = "Award Nominee Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' AWD_NOMINATION_SUBMITTED_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNominationSubmittedScoreLifetime"
            .ColumnName = "AWD_NOMINATION_SUBMITTED_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Nomination Submitted Score Lifetime"
            .Description = "Award Nomination Submitted Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' AWD_NOMINATION_SUBMITTED_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNominationSubmittedScoreFytd"
            .ColumnName = "AWD_NOMINATION_SUBMITTED_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Nomination Submitted Score Fytd"
            .Description = "Award Nomination Submitted Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' AWD_REVIEWED_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardReviewedScoreLifetime"
            .ColumnName = "AWD_REVIEWED_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Reviewed Score Lifetime"
            .Description = "Award Reviewed Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' AWD_REVIEWED_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardReviewedScoreFytd"
            .ColumnName = "AWD_REVIEWED_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Reviewed Score Fytd"
            .Description = "Award Reviewed Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' ADDDATE native type is datetime mapping to System.DateTime type
        prop = New DateValuePropertyInfo
        With CType(prop, DateValuePropertyInfo)
            ' AddedOn and ChangedOn use DateValuePropertyInfo, the .NET Date type and TypeRef
            ' datetime. Their property names differ from the ADDDATE and MODDATE columns.
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated when InitializeSchema runs, so the default is the date on
            ' which this schema was built, not the date on which a record is later created.
            ' Date.Today already carries a midnight time, so the extra .Date changes nothing.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MODDATE native type is datetime mapping to System.DateTime type
        prop = New DateValuePropertyInfo
        ' ChangedOn is the only stored property here without IsRequired and without a
        ' DefaultValue. The schema therefore does not require a new record to carry a change date.
        With CType(prop, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MEMBERSHIP_DUES_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        ' The membership dues, certification and social pairs come after the dates but are built
        ' the same way as the earlier score pairs, with the same default of 0.
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipDuesScoreLifetime"
            .ColumnName = "MEMBERSHIP_DUES_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Membership Dues Score Lifetime"
            .Description = "Membership Dues Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MEMBERSHIP_DUES_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipDuesScoreFytd"
            .ColumnName = "MEMBERSHIP_DUES_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Membership Dues Score Fytd"
            .Description = "Membership Dues Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' CERTIFICATION_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CertificationScoreLifetime"
            .ColumnName = "CERTIFICATION_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Certification Score Lifetime"
            .Description = "Certification Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' CERTIFICATION_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CertificationScoreFytd"
            .ColumnName = "CERTIFICATION_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Certification Score Fytd"
            .Description = "Certification Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SOCIAL_COMMUNITY_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityScoreLifetime"
            .ColumnName = "SOCIAL_COMMUNITY_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Social Community Score Lifetime"
            .Description = "Social Community Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SOCIAL_COMMUNITY_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityScoreFytd"
            .ColumnName = "SOCIAL_COMMUNITY_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Social Community Score Fytd"
            .Description = "Social Community Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SOCIAL_COMMUNITY_CONTRIBUTOR_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityContributorScoreLifetime"
            .ColumnName = "SOCIAL_COMMUNITY_CONTRIBUTOR_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Social Community Contributor Score Lifetime"
            .Description = "Social Community Contributor Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SOCIAL_COMMUNITY_CONTRIBUTOR_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityContributorScoreFytd"
            .ColumnName = "SOCIAL_COMMUNITY_CONTRIBUTOR_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Social Community Contributor Score Fytd"
            .Description = "Social Community Contributor Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SOCIAL_INFLUENCER_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialInfluencerScoreLifetime"
            .ColumnName = "SOCIAL_INFLUENCER_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Social Influencer Score Lifetime"
            .Description = "Social Influencer Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' SOCIAL_INFLUENCER_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialInfluencerScoreFytd"
            .ColumnName = "SOCIAL_INFLUENCER_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Social Influencer Score Fytd"
            .Description = "Social Influencer Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Involvement_Lifetime native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' Start of the Total pairs for involvement, transaction, social and score. They are
            ' required like the category scores but set no DefaultValue. Nothing in this class
            ' sums the categories into them; they are ordinary stored columns.
            .Name = "TotalInvolvementLifetime"
            ' These column names are written in mixed case, such as Total_Involvement_Lifetime,
            ' unlike the upper-case names elsewhere. ColumnName is passed exactly as written.
            .ColumnName = "Total_Involvement_Lifetime"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Involvement Lifetime"
            .Description = "Total Involvement Lifetime"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Involvement_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalInvolvementFYTD"
            .ColumnName = "Total_Involvement_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Involvement FYTD"
            .Description = "Total Involvement FYTD"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Transaction_Lifetime native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalTransactionLifetime"
            .ColumnName = "Total_Transaction_Lifetime"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Transaction Lifetime"
            .Description = "Total Transaction Lifetime"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Transaction_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalTransactionFYTD"
            .ColumnName = "Total_Transaction_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Transaction FYTD"
            .Description = "Total Transaction FYTD"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Social_Lifetime native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalSocialLifetime"
            .ColumnName = "Total_Social_Lifetime"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Social Lifetime"
            .Description = "Total Social Lifetime"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Social_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalSocialFYTD"
            .ColumnName = "Total_Social_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Social FYTD"
            .Description = "Total Social FYTD"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Score_Lifetime native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalScoreLifetime"
            .ColumnName = "Total_Score_Lifetime"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Score Lifetime"
            .Description = "Total Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' Total_Score_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalScoreFYTD"
            .ColumnName = "Total_Score_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Total Score FYTD"
            .Description = "Total Score FYTD"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' CUS_SCORE_ROLLUP_INFO_ID native type is bigint mapping to System.Int32 type
        prop = New IntegerValuePropertyInfo
        With CType(prop, IntegerValuePropertyInfo)
            ' The rollup record's own id. Its Name is the string that Fill puts into the filter,
            ' so the two must stay identical.
            .Name = "CustomerScoreRollupInfoId"
            .ColumnName = "CUS_SCORE_ROLLUP_INFO_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Customer Score Rollup Info ID"
            ' The only stored property with an empty Description. Its Caption ends in ID rather
            ' than Id.
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 is set on this property alone, which makes it the single key of the
            ' schema. The customer id properties above have no key position.
            .KeyPosition = 1
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "int"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MTG_ATTENDANCE_SCORE_FYTD native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' The meeting attendance pair comes after the key and lists Fytd before Lifetime. It
            ' is separate from the MeetingScore pair at the top and has its own columns and its
            ' own Display entries.
            .Name = "MeetingAttendanceScoreFytd"
            .ColumnName = "MTG_ATTENDANCE_SCORE_FYTD"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Meeting Attendance Score Fytd"
            .Description = "Meeting Attendance Score Fytd"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' MTG_ATTENDANCE_SCORE_LIFETIME native type is real mapping to System.Decimal type
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MeetingAttendanceScoreLifetime"
            .ColumnName = "MTG_ATTENDANCE_SCORE_LIFETIME"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Meeting Attendance Score Lifetime"
            .Description = "Meeting Attendance Score Lifetime"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "float"
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        ' Transient Display properties set no ColumnName, TypeRef, IsRequired or DefaultValue, so
        ' none of them is tied to a table column, yet PropertyType is still DataProperty. Each is
        ' named after a stored score with Display appended. Nothing in this class copies the
        ' stored value into it.
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractAuthoredScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            ' On transient entries the Caption is the property name itself, not the spaced label
            ' used on stored properties.
            .Caption = "AbstractAuthoredScoreFytdDisplay"
            ' The link to the stored property exists only in this Description text, and nothing
            ' checks it. Renaming AbstractAuthoredScoreFytd leaves this text unchanged unless it
            ' is edited by hand.
            .Description = "This transient property is used to display the value of AbstractAuthoredScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractAuthoredScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AbstractAuthoredScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of AbstractAuthoredScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractReviewedScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AbstractReviewedScoreFytdDisplay"
            .Description = "This transient property is used to display the value of AbstractReviewedScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AbstractReviewedScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AbstractReviewedScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of AbstractReviewedScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AdvertisingScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AdvertisingScoreFytdDisplay"
            .Description = "This transient property is used to display the value of AdvertisingScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AdvertisingScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AdvertisingScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of AdvertisingScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNominationSubmittedScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AwardNominationSubmittedScoreFytdDisplay"
            .Description = "This transient property is used to display the value of AwardNominationSubmittedScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNominationSubmittedScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AwardNominationSubmittedScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of AwardNominationSubmittedScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNomineeScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AwardNomineeScoreFytdDisplay"
            .Description = "This transient property is used to display the value of AwardNomineeScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardNomineeScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AwardNomineeScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of AwardNomineeScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardReviewedScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AwardReviewedScoreFytdDisplay"
            .Description = "This transient property is used to display the value of AwardReviewedScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "AwardReviewedScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "AwardReviewedScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of AwardReviewedScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CertificationScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "CertificationScoreFytdDisplay"
            .Description = "This transient property is used to display the value of CertificationScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CertificationScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "CertificationScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of CertificationScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CommitteeScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "CommitteeScoreFytdDisplay"
            .Description = "This transient property is used to display the value of CommitteeScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "CommitteeScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "CommitteeScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of CommitteeScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "ExhibitsScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "ExhibitsScoreFytdDisplay"
            .Description = "This transient property is used to display the value of ExhibitsScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "ExhibitsScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "ExhibitsScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of ExhibitsScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "GiftScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "GiftScoreFytdDisplay"
            .Description = "This transient property is used to display the value of GiftScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "GiftScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "GiftScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of GiftScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "InventoryProductScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "InventoryProductScoreFytdDisplay"
            .Description = "This transient property is used to display the value of InventoryProductScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "InventoryProductScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "InventoryProductScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of InventoryProductScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MeetingScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MeetingScoreFytdDisplay"
            .Description = "This transient property is used to display the value of MeetingScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MeetingScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MeetingScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of MeetingScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipDuesScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MembershipDuesScoreFytdDisplay"
            .Description = "This transient property is used to display the value of MembershipDuesScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipDuesScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MembershipDuesScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of MembershipDuesScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MembershipScoreFytdDisplay"
            .Description = "This transient property is used to display the value of MembershipScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MembershipScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MembershipScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of MembershipScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' Display counterpart of the Othertransactions Fytd score. Its Name keeps the same
            ' lower-case t as the stored property.
            .Name = "OthertransactionsScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "OthertransactionsScoreFytdDisplay"
            .Description = "This transient property is used to display the value of OthertransactionsScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "OthertransactionsScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "OthertransactionsScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of OthertransactionsScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "PledgeScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "PledgeScoreFytdDisplay"
            .Description = "This transient property is used to display the value of PledgeScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "PledgeScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "PledgeScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of PledgeScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityContributorScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SocialCommunityContributorScoreFytdDisplay"
            .Description = "This transient property is used to display the value of SocialCommunityContributorScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityContributorScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SocialCommunityContributorScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of SocialCommunityContributorScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SocialCommunityScoreFytdDisplay"
            .Description = "This transient property is used to display the value of SocialCommunityScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialCommunityScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SocialCommunityScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of SocialCommunityScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialInfluencerScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SocialInfluencerScoreFytdDisplay"
            .Description = "This transient property is used to display the value of SocialInfluencerScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SocialInfluencerScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SocialInfluencerScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of SocialInfluencerScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SponsorshipsScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SponsorshipsScoreFytdDisplay"
            .Description = "This transient property is used to display the value of SponsorshipsScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SponsorshipsScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SponsorshipsScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of SponsorshipsScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SubscriptionsScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SubscriptionsScoreFytdDisplay"
            .Description = "This transient property is used to display the value of SubscriptionsScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "SubscriptionsScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "SubscriptionsScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of SubscriptionsScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "VolunteerJobAssignmentScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "VolunteerJobAssignmentScoreFytdDisplay"
            .Description = "This transient property is used to display the value of VolunteerJobAssignmentScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "VolunteerJobAssignmentScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "VolunteerJobAssignmentScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of VolunteerJobAssignmentScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' The Total Display entries keep their sources' suffixes, so the Fytd halves are
            ' spelled FYTDDisplay, as in TotalInvolvementFYTDDisplay below.
            .Name = "TotalInvolvementLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalInvolvementLifetimeDisplay"
            .Description = "This transient property is used to display the value of TotalInvolvementLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalInvolvementFYTDDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalInvolvementFYTDDisplay"
            .Description = "This transient property is used to display the value of TotalInvolvementFYTD"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalTransactionLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalTransactionLifetimeDisplay"
            .Description = "This transient property is used to display the value of TotalTransactionLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalTransactionFYTDDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalTransactionFYTDDisplay"
            .Description = "This transient property is used to display the value of TotalTransactionFYTD"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalSocialLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalSocialLifetimeDisplay"
            .Description = "This transient property is used to display the value of TotalSocialLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalSocialFYTDDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalSocialFYTDDisplay"
            .Description = "This transient property is used to display the value of TotalSocialFYTD"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of TotalScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "TotalScoreFYTDDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "TotalScoreFYTDDisplay"
            .Description = "This transient property is used to display the value of TotalScoreFYTD"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            ' The last Display entries, for the meeting attendance pair. They use the same
            ' settings as the other transient properties.
            .Name = "MeetingAttendanceScoreFytdDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MeetingAttendanceScoreFytdDisplay"
            .Description = "This transient property is used to display the value of MeetingAttendanceScoreFytd"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing

        ' TRANSIENT
        prop = New DecimalValuePropertyInfo
        With CType(prop, DecimalValuePropertyInfo)
            .Name = "MeetingAttendanceScoreLifetimeDisplay"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "MeetingAttendanceScoreLifetimeDisplay"
            .Description = "This transient property is used to display the value of MeetingAttendanceScoreLifetime"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        Schema.Add(prop)
        prop = Nothing


        ' The schema is added to the list's Schemas only after every property has been added. If
        ' any block above raises an exception, this line is never reached and the list is left
        ' without this schema.
        Me.Schemas.Add(Schema)
        ' Only the local variable is cleared; the schema object stays referenced from Schemas.
        Schema = Nothing
    End Sub

    ''' <exclude />
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Because the function is Shared, it needs no list instance. When the concrete item class
        ' exposes its own public static PropertyDescriptors method, that method's result is
        ' returned. Otherwise the standard TypeDescriptor view of the class is returned.
        Dim objectType As System.Type
        Dim method As System.Reflection.MethodInfo

        ' The concrete class is resolved from the item interface through App, the same lookup
        ' InitializeClass uses for _ItemType, so both see the same class.
        objectType = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo))
        ' FlattenHierarchy combined with Public and Static lets GetMethod find a public static
        ' PropertyDescriptors declared on a base class of the item type as well as on the type
        ' itself. If the name matches more than one overload, GetMethod raises
        ' AmbiguousMatchException.
        method = objectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)

        ' GetMethod returns Nothing rather than throwing when no matching method is found, and
        ' this test uses that to pick the branch.
        If method Is Nothing Then
            ' Fallback when no such method exists: TypeDescriptor.GetProperties describes the
            ' public properties of the class through its type descriptor.
            PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(objectType)

        Else
            ' Invoke with Nothing as the target and the arguments calls the static method with no
            ' parameters; a found method that expects parameters would raise
            ' TargetParameterCountException. The cast raises InvalidCastException for any other
            ' return type, and a Nothing result is returned as Nothing. Assigning to the function
            ' name sets the return value.
            PropertyDescriptors = CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

        End If
    End Function
End Class
End Namespace
