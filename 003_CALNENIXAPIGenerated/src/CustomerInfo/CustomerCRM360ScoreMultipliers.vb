' Defines a bindable, serializable collection of customer score multiplier items and the table
' that stores them. InitializeClass names the collection and resolves the list and item types from
' their interfaces. InitializeSchema builds one schema that maps each property to a column of
' CUS_CRM360_Score_Multiplier, with its type, limits and default. InitializeSchema depends on
' InitializeClass having run first, because it names the schema after the list interface set
' there. The interface members mostly pass through to the base collection: Fill narrows the base
' filter to one id and then loads, Add and AddNew put items in the list, CreateNew builds an item
' flagged as new, and Item reads by index without throwing. The shared PropertyDescriptors
' function supplies binding descriptors for the item type and prefers any that the item type
' defines itself.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Namespace CustomerInfo


''' <summary>
''' A collection of Customer CRM360 Score Multiplier objects
''' </summary>
<Serializable(),
System.ComponentModel.Description("A collection of Customer CRM360 Score Multiplier objects"),
System.ComponentModel.ListBindable(True),
System.ComponentModel.Bindable(True)> _
Public Class CustomerCRM360ScoreMultipliers
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers

#Region "Constructors"

    ''' <summary>
    ''' Creates a new instance, setting the organizational identifiers from the calling user's session variables.
    ''' </summary>
    Public Sub New()
        ' All setup is passed to the base constructor. This class contributes only through the
        ' overridden InitializeClass and InitializeSchema hooks, which take effect when the base
        ' calls them.
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Creates a new instance, setting the organizational identifiers to the specified values.
    ''' </summary>
    ''' <param name="OrgId">Defines the organization id to set.</param>
    ''' <param name="OrgUnitId">Defines the organization unit id to set.</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Both identifiers go to the base unchanged and are not checked here for empty or Nothing
        ' values, so any checking of them belongs to the base class.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new instance, setting the organizational identifiers from the calling user's session variables 
    ''' and naming the object the specified value.
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <remarks>
    ''' This is called by CreateChildObject() and other routines that create a child object from a parent "parent" object.
    ''' </remarks>
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        ' The name and parent go straight to the base. InitializeClass replaces the name only when
        ' it is empty, so a name already set when that hook runs, such as "Multipliers", is kept.
        ' An empty name becomes "CustomerCRM360ScoreMultipliers".
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new instance from the specified serialized data.
    ''' </summary>
    ''' <param name="info">Defines the <see cref="System.Runtime.Serialization.SerializationInfo"/> with the serialized data.</param>
    ''' <param name="context">Defines the streaming context.</param>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
                      context As System.Runtime.Serialization.StreamingContext)
        ' The class carries the Serializable attribute, and this (info, context) signature is the
        ' one .NET serialization uses to rebuild an instance. Restoring the stored state is left
        ' entirely to the base constructor.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity the base collection works from: a default name, the namespace tag, and the
    ''' list and item interfaces together with the concrete types resolved for them.
    ''' InitializeSchema reads _ListInterface, so this method must run before it or the schema name
    ''' lookup meets a Nothing reference.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced. A name supplied through a constructor survives, so two
        ' collections of this type can carry different names.
        If Name.Length = 0 Then
            Name = "CustomerCRM360ScoreMultipliers"
        End If
        ' Tags the collection with the CustomerInfo member of the namespace enumeration; nothing
        ' in this class reads the value back.
        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers)
        ' The concrete list type comes from App at run time, looked up from the interface rather
        ' than fixed to this class. For that reason the interface field must be assigned on the
        ' line above before this lookup runs.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier)
        ' The item type is resolved the same way from the item interface. PropertyDescriptors
        ' repeats this lookup on its own, so both paths reach whatever type App returns for that
        ' interface.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region


#Region "Agent Interface"

    ''' <summary>
    ''' Defines the item indexer.
    ''' </summary>
    ''' <param name="nIndex">Defines the index of the item to be returned.</param>
    ''' <returns>Returns the item at the specified index.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing. With three items, indexes
            ' 0 to 2 return items, while 3 or -1 return Nothing, so callers must test the result
            ' before using it.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' Items holds the stored objects under their base type. CType raises
                ' InvalidCastException if an element does not implement the item interface, so
                ' only objects of that kind should be placed in the list.
                Return CType(Items(nIndex), CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Populates a collection of Customer CRM360 Score Multiplier objects.
    ''' </summary>
    ''' <param name="CustomerCRM360ScoreMultiplierId">Defines the Customer CRM360 Score Multiplier Id to filter on.</param>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Overloads Sub Fill(ByVal CustomerCRM360ScoreMultiplierId As String) _
      Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers.Fill
        ' Reset runs before the single criterion is added, so the filter for this load is set up
        ' on each call rather than simply appended to whatever a previous caller left in it.
        Filter.Reset()
        ' The filter key matches the Name of the key entry in InitializeSchema, not its column
        ' name CUS_CRM360_Score_Multiplier_ID. If either string changes, the two must be kept
        ' identical.
        Filter.Add("CustomerCRM360ScoreMultiplierId", CustomerCRM360ScoreMultiplierId)
        ' The parameterless Fill inherited from the base performs the actual load using the filter
        ' just set; this overload only prepares the criterion.
        Fill()
    End Sub

     ''' <summary>
     ''' Adds a Customer CRM360 Score Multiplier object to the collection.
     ''' </summary>
     ''' <param name="Item">Defines the Customer CRM360 Score Multiplier object.</param>
     ''' <remarks>
     ''' </remarks>
     Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier) _
       As Integer Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers.Add
        ' The item goes into the base list as given, with no type or duplicate check here, so
        ' adding the same object twice is handled however the base handles it.
        MyBase.Add(Item)
        ' The index is derived from Count after the add, which equals the new item's position when
        ' the base appends at the end. For example, with two items present, adding one makes Count
        ' 3 and the function returns 2.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new Customer CRM360 Score Multiplier object to the collection.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers.AddNew
        ' Me is cast to BindingList(Of IBusinessObject) to reach that class's AddNew; an
        ' unqualified AddNew() here would bind to this same function and recurse.
        ' BindingList.AddNew creates the item through AddNewCore and places it in the list before
        ' returning it. The call relies on the base chain deriving from that BindingList type. The
        ' result is then cast to the item interface and fails if it does not implement it.
        Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier)
    End Function

    ''' <summary>
    ''' Creates a new, empty Customer CRM360 Score Multiplier object for the collection.
    ''' </summary>
    ''' <remarks>
    ''' This routine is part of the standard requirement to support list binding of non data bound collection objects.
    ''' </remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier _
      Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers.CreateNew
        ' Declared as the base type because that is what BaseCreateNew returns; the conversion to
        ' the item interface happens only on return.
        Dim NewObject As IBusinessObject
        NewObject = MyBase.BaseCreateNew()
        ' Marks the object as new before it reaches the caller, however BaseCreateNew built it.
        ' Whether the object is also placed in the list is up to BaseCreateNew, because this
        ' method adds nothing itself.
        NewObject.IsNewObjectFlag = True
        ' The cast raises InvalidCastException if the created object's type does not implement the
        ' item interface, so the item type resolved in InitializeClass must implement it.
        Return CType(NewObject, CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier)
    End Function

    ''' <summary>
    ''' Removes a Customer CRM360 Score Multiplier object from the collection.
    ''' </summary>
    ''' <param name="Item">Defines the object to be removed.</param>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier) _
        Implements CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultipliers.Remove
        ' Removal passes straight to the base. The parameter's type only limits callers to objects
        ' exposed through the item interface.
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Class Overrides"

    ''' <summary>
    ''' Builds the single schema for this collection. Table details come first, then one property
    ''' entry per column: each is created fresh, configured inside a With block and added to the
    ''' schema in turn. The schema is finally registered in Schemas. The order of the Add calls is
    ''' the order of the properties in the schema, so MeetingAttendance and its description come
    ''' after the audit and concurrency entries.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' ValueProperty is typed as the common base so it can hold the string key and the two date
        ' entries. The typed locals declared below are reused for the many decimal and string
        ' entries.
        Dim Schema As ISchema, ValueProperty As ValuePropertyInfo
        Dim StringValueProperty As StringValuePropertyInfo
        Dim DecimalValueProperty As DecimalValuePropertyInfo

        ' Define the database table being read from and/or updated
        Schema = New Core.Schema
        ' Naming the schema after the list interface's full name ties this method to
        ' InitializeClass, which must already have set _ListInterface.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Customer CRM360 Score Multiplier"
        ' TableName and DatabaseObjectType together identify the storage as a table named
        ' CUS_CRM360_Score_Multiplier.
        Schema.TableName = "CUS_CRM360_Score_Multiplier"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' The key is declared as a string of at most 9 characters even though its TypeRef is
        ' NUMERIC_ID. It is the only entry in this schema given a KeyPosition, so it alone
        ' identifies a row, and it is the value the Fill overload filters on.
        ValueProperty = New StringValuePropertyInfo
        ' The With block works on the object through its StringValuePropertyInfo type, because
        ' ValueProperty itself is declared as the base type.
        With CType(ValueProperty, StringValuePropertyInfo)
            .Name = "CustomerCRM360ScoreMultiplierId"
            .ColumnName = "CUS_CRM360_Score_Multiplier_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            ' Caption and Description carry the same text for this entry, as they do for every
            ' entry in this method except MeetingAttendance and its description.
            .Caption = "Customer CRM360 Score Multiplier Id"
            .Description = "Customer CRM360 Score Multiplier Id"
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 places this column first in the key; no other entry in the schema sets
            ' a key position.
            .KeyPosition = 1
            .MaxLength = 9
            ' AccessModifier Private is set on every entry in this schema, the key included.
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ValueProperty)

        ' This is the first of the decimal multiplier entries. Every decimal entry in this method
        ' has the same settings apart from its name, caption and column: required, default 1,
        ' range -99.99 to 99.99, TypeRef "decimal". A change to the allowed range has to be
        ' repeated in each block.
        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "MeetingTransaction"
            .ColumnName = "Meeting_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Meeting Transaction"
            .Description = "Meeting Transaction"
            .IsValueType = True
            .IsRequired = True
            ' The MeetingAttendance description calls these values multipliers used in an
            ' engagement score. A default of 1 leaves a multiplied value unchanged (40 × 1 = 40),
            ' so a new record starts with no weighting effect.
            .DefaultValue = 1
            ' The D suffix makes these Decimal literals, matching the declared type. The range
            ' allows negative weights: -2.5 and 99.99 fall inside, while 100 and -100 fall
            ' outside.
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        ' Assigning a new instance to DecimalValueProperty leaves the entry already added to the
        ' schema untouched. Each block needs its own New, because reusing one object would make
        ' every added entry the same object.
        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "InventoryProductTransaction"
            ' Column names do not always copy the property name. Here the prefix is shortened to
            ' INV, whereas the Committee and Membership entries use the same text for both name
            ' and column.
            .ColumnName = "INV_Product_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Inventory Product Transaction"
            .Description = "Inventory Product Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "GiftTransaction"
            .ColumnName = "Gift_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Gift Transaction"
            .Description = "Gift Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "PledgeTransaction"
            .ColumnName = "Pledge_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Pledge Transaction"
            .Description = "Pledge Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            ' Subscription follows the same pattern as the other transaction multipliers: a
            ' property name ending in Transaction maps to a column ending in _TXN.
            .Name = "SubscriptionTransaction"
            .ColumnName = "Subscription_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Subscription Transaction"
            .Description = "Subscription Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "ExhibitTransaction"
            .ColumnName = "Exhibit_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Exhibit Transaction"
            .Description = "Exhibit Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "AdvertisingTransaction"
            .ColumnName = "Advertising_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Advertising Transaction"
            .Description = "Advertising Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "OtherTransaction"
            .ColumnName = "Other_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Other Transaction"
            .Description = "Other Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "SponsorshipTransaction"
            .ColumnName = "Sponsorship_TXN"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Sponsorship Transaction"
            .Description = "Sponsorship Transaction"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            ' Committee keeps an identical property name and column name, so renaming either one
            ' requires changing only that single string.
            .Name = "Committee"
            .ColumnName = "Committee"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Committee"
            .Description = "Committee"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "Membership"
            .ColumnName = "Membership"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Membership"
            .Description = "Membership"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            ' The two abstract entries share the ABS column prefix, and the three award entries
            ' below share AWD; each one still needs its own description entry further down.
            .Name = "AbstractAuthored"
            .ColumnName = "ABS_Authored"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Abstract Authored"
            .Description = "Abstract Authored"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "AbstractReviewed"
            .ColumnName = "ABS_Reviewed"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Abstract Reviewed"
            .Description = "Abstract Reviewed"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            ' The VOL prefix shortens the column name, while the property and caption spell the
            ' words out in full.
            .Name = "VolunteerJobAssignment"
            .ColumnName = "VOL_Job_Assignment"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Volunteer Job Assignment"
            .Description = "Volunteer Job Assignment"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "AwardNominee"
            .ColumnName = "AWD_Nominee"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Nominee"
            .Description = "Award Nominee"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "AwardNominationSubmitted"
            .ColumnName = "AWD_Nomination_Submitted"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Nomination Submitted"
            .Description = "Award Nomination Submitted"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "AwardReviewed"
            .ColumnName = "AWD_Reviewed"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Reviewed"
            .Description = "Award Reviewed"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            ' MembershipDues maps to its own column, separate from the Membership entry above, so
            ' the two multipliers are stored and validated independently.
            .Name = "MembershipDues"
            .ColumnName = "Membership_Dues"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Membership Dues"
            .Description = "Membership Dues"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "SocialCommunity"
            .ColumnName = "Social_Community"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Social Community"
            .Description = "Social Community"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "SocialCommunityContributor"
            .ColumnName = "Social_Community_Contributor"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Social Community Contributor"
            .Description = "Social Community Contributor"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "SocialInfluencer"
            .ColumnName = "Social_Influencer"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Social Influencer"
            .Description = "Social Influencer"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            ' Certification is the last multiplier entry before the description entries begin;
            ' MeetingAttendance is the only multiplier added later.
            .Name = "Certification"
            .ColumnName = "Certification"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Certification"
            .Description = "Certification"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        ' This is the first of the description entries. Each is a required string of up to 2000
        ' characters, defaulting to "Pending Description", with TypeRef LONG_DESCRIPTION. It is
        ' paired with the multiplier that shares its name prefix only by naming; the schema holds
        ' no link between the two.
        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "MeetingTransactionDescription"
            .ColumnName = "Meeting_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Meeting Transaction Description"
            .Description = "Meeting Transaction Description"
            .IsValueType = True
            .IsRequired = True
            ' The default text gives each new record a non-empty value in this required column; a
            ' description longer than 2000 characters, such as one of 2001, exceeds MaxLength.
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "InventoryProductTransactionDescription"
            ' Description columns repeat the multiplier's column name and add _Descr, so
            ' INV_Product_TXN pairs with INV_Product_TXN_Descr.
            .ColumnName = "INV_Product_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Inventory Product Transaction Description"
            .Description = "Inventory Product Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "GiftTransactionDescription"
            .ColumnName = "Gift_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Gift Transaction Description"
            .Description = "Gift Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "PledgeTransactionDescription"
            .ColumnName = "Pledge_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Pledge Transaction Description"
            .Description = "Pledge Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "SubscriptionTransactionDescription"
            .ColumnName = "Subscription_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Subscription Transaction Description"
            .Description = "Subscription Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "ExhibitTransactionDescription"
            .ColumnName = "Exhibit_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Exhibit Transaction Description"
            .Description = "Exhibit Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AdvertisingTransactionDescription"
            .ColumnName = "Advertising_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Advertising Transaction Description"
            .Description = "Advertising Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "OtherTransactionDescription"
            .ColumnName = "Other_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Other Transaction Description"
            .Description = "Other Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "SponsorshipTransactionDescription"
            .ColumnName = "Sponsorship_TXN_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Sponsorship Transaction Description"
            .Description = "Sponsorship Transaction Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            ' Committee_Descr follows the same suffix rule as the transaction descriptions, even
            ' though its multiplier column has no _TXN ending.
            .Name = "CommitteeDescription"
            .ColumnName = "Committee_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Committee Description"
            .Description = "Committee Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "MembershipDescription"
            .ColumnName = "Membership_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Membership Description"
            .Description = "Membership Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AbstractAuthoredDescription"
            .ColumnName = "ABS_Authored_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Abstract Authored Description"
            .Description = "Abstract Authored Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AbstractReviewedDescription"
            .ColumnName = "ABS_Reviewed_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Abstract Reviewed Description"
            .Description = "Abstract Reviewed Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "VolunteerJobAssignmentDescription"
            .ColumnName = "VOL_Job_Assignment_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Volunteer Job Assignment Description"
            .Description = "Volunteer Job Assignment Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AwardNomineeDescription"
            .ColumnName = "AWD_Nominee_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Nominee Description"
            .Description = "Award Nominee Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AwardNominationSubmittedDescription"
            .ColumnName = "AWD_Nomination_Submitted_Descr"
            ' This is the longest column name in the set; any storage limit on column name length
            ' would need to accommodate it.
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Nomination Submitted Description"
            .Description = "Award Nomination Submitted Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AwardReviewedDescription"
            .ColumnName = "AWD_Reviewed_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Reviewed Description"
            .Description = "Award Reviewed Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "MembershipDuesDescription"
            .ColumnName = "Membership_Dues_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Membership Dues Description"
            .Description = "Membership Dues Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "SocialCommunityDescription"
            .ColumnName = "Social_Community_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Social Community Description"
            .Description = "Social Community Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "SocialCommunityContributorDescription"
            .ColumnName = "Social_Community_Contributor_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Social Community Contributor Description"
            .Description = "Social Community Contributor Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "SocialInfluencerDescription"
            .ColumnName = "Social_Influencer_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Social Influencer Description"
            .Description = "Social Influencer Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "CertificationDescription"
            .ColumnName = "Certification_Descr"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Certification Description"
            .Description = "Certification Description"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        ' The audit entries start here. AddedBy is required, limited to 20 characters and declared
        ' UpperCase, so "admin01" would be held as "ADMIN01" wherever the capitalization rule is
        ' applied. No default is set, so the value has to be supplied from elsewhere.
        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "AddOper"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        Schema.Add(StringValueProperty)

        ' The default Date.Today.Date is evaluated once, when this method runs, not when each
        ' record is created. A schema built on one day therefore supplies that day's date, with
        ' its time at midnight, to records created from it later.
        ValueProperty = New DateValuePropertyInfo
        With CType(ValueProperty, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "AddDate"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        Schema.Add(ValueProperty)

        ' Unlike AddedBy, ChangedBy is not marked required and has no default, so a record that
        ' has never been changed can leave it empty. It shares the same 20-character upper-case
        ' rule.
        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "ModOper"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        Schema.Add(StringValueProperty)

        ' ChangedOn likewise sets neither IsRequired nor DefaultValue, unlike AddedOn, so it can
        ' stay empty until a change is recorded.
        ValueProperty = New DateValuePropertyInfo
        With CType(ValueProperty, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "ModDate"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        Schema.Add(ValueProperty)

        ' ConcurrencyId is a required string of at most 9 characters, and its default is the text
        ' "0" rather than a number.
        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "Concurrency_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "0"
            .MaxLength = 9
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(StringValueProperty)

        ' MeetingAttendance uses the same multiplier settings as the earlier decimals but carries
        ' a fuller description. Its column name is upper case, MTG_ATTENDANCE, unlike the
        ' mixed-case columns above.
        DecimalValueProperty = New DecimalValuePropertyInfo
        With CType(DecimalValueProperty, DecimalValuePropertyInfo)
            .Name = "MeetingAttendance"
            .ColumnName = "MTG_ATTENDANCE"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Meeting Attendance"
            .Description = "Identifies the multiplier value to be used in calculating the engagment score value for customers who attended meetings and events, including free webinars and events."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = -99.99D
            .MaxValue = 99.99D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "decimal"
        End With
        Schema.Add(DecimalValueProperty)

        StringValueProperty = New StringValuePropertyInfo
        With CType(StringValueProperty, StringValuePropertyInfo)
            .Name = "MeetingAttendanceDescription"
            ' MTG_ATTENDANCE_DESCR follows the upper-case style of its multiplier's column and
            ' ends in _DESCR rather than the mixed-case _Descr used by the other description
            ' columns.
            .ColumnName = "MTG_ATTENDANCE_DESCR"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Meeting Attendance Description"
            ' The doubled quotes inside the literal produce single quote characters in the stored
            ' text, so the description reads with "More Info" and the event label in quotes.
            .Description = "Description displayed when the user mouses over the ""More Info"" icon for ""Attendance/Participation at Events and Webinars"" on the Engagement Score Details screen."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "Pending Description"
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(StringValueProperty)

        ' Schema is a local variable, so without this Add every entry built above would be
        ' discarded when the method returns.
        Schemas.Add(Schema)

    End Sub
   
    ''' <summary>
    ''' Defines the UI property descriptors for Customer CRM360 Score Multiplier objects.
    ''' </summary>
    ''' <returns>Returns a System.ComponentModel.PropertyDescriptorCollection.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Shared, so it can be called without a collection instance. It works from the item
        ' interface rather than from this collection, which means it describes the properties of
        ' the items, not of the list.
        Dim Type As System.Type, MethodInfo As System.Reflection.MethodInfo
        ' Note that the class name inside the brackets needs to be the "implementation" class, not the interface.
        Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier))
        ' First see if the business object has defined its own custom property descriptors; if so, we'll let it worry 
        ' about its subordinate objects.
        MethodInfo = Type.GetMethod("PropertyDescriptors", _
          System.Reflection.BindingFlags.Static Or _
          System.Reflection.BindingFlags.Public Or _
          System.Reflection.BindingFlags.FlattenHierarchy)
        ' GetMethod with Static, Public and FlattenHierarchy finds a public shared
        ' PropertyDescriptors declared on the item type or inherited from its bases. More than one
        ' such overload raises AmbiguousMatchException. A method that is found must take no
        ' parameters, because Invoke passes none, and it must return a
        ' PropertyDescriptorCollection for the cast to succeed. If none exists, TypeDescriptor
        ' supplies the descriptors for the type's public properties.
        If MethodInfo Is Nothing Then
            ' If not, that means we can manage on our own to return the standard property descriptors for this object.
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        Else
            ' OK, the business object knows what it's doing; return the custom property descriptors.
            Return CType(MethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class


End Namespace
