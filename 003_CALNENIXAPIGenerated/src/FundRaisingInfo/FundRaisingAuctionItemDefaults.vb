' Defines a bindable, serializable collection of auction item default records whose rows map to
' the FND_AUCTION_ITEM_DEFAULT table. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then builds
' one Schema of column, range and code-lookup metadata and registers it in Schemas. The typed
' Item, Add, AddNew, CreateNew and Remove members wrap the untyped base collection with casts to
' IFundRaisingAuctionItemDefault. Fill by id narrows the shared Filter to one key before running
' the general fill, and the shared PropertyDescriptors lets list-bound user interfaces sort by the
' item type's properties.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.PersonnelInfo
Imports System.Reflection

Namespace FundRaisingInfo
''' <summary>
''' This is the auto generated base class providing the property and object + fill methods for the FundRaisingAuctionItemDefaults class.
''' </summary>
<Serializable(), _
 ComponentModel.Description("A collection of Fund Raising Auction Item Default objects"), _
 ComponentModel.ListBindable(True), _
 ComponentModel.Bindable(True)> _
Public Class FundRaisingAuctionItemDefaults
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemDefaults

#Region " Public Constructors "
    ''' <summary>
    ''' Parameterless constructor that leaves all setup to the base collection; the overrides below
    ''' supply the class-specific type and schema data.
    ''' </summary>
    Public Sub New()
        ' Call the base constructor
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor;
    ''' this class does nothing further with them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)

    End Sub
    ''' <summary>
    ''' Creates the collection under a given name and parent object, so the Name test in
    ''' InitializeClass keeps a name supplied here.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Call the base constructor
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor used with the Serializable attribute; all restored state is
    ''' handled by the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Initialize the Class "
    ''' <summary>
    ''' Sets the identity and type information the base collection needs before it can create, cast
    ''' or describe items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name applies only when no name has been set, so a name passed to the
        ' Name/ParentObject constructor is kept.
        If Name.Length = 0 Then Name = "FundRaisingAuctionItemDefaults"
        CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
        ' The list and item types are found from their interfaces rather than named directly, so
        ' whichever concrete class App maps to each interface is the one used.
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemDefaults)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemDefault)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Typed indexer; an out-of-range index yields Nothing instead of an exception, e.g. with 3
    ''' items, index 3 or -1 both return Nothing.
    ''' </summary>
    Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingAuctionItemDefault
        Get
            ' Both bounds are tested with And, which evaluates both sides; that is harmless here
            ' because neither comparison can fail.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return DirectCast(Me.Items(nIndex), IFundRaisingAuctionItemDefault)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region " Public Fill methods "

    ''' <summary>
    ''' This will fill a type of "FundRaisingAuctionItemDefaults" with with data from the database.
    ''' </summary>

    Public Overloads Overridable Sub Fill(ByVal FundRaisingAuctionItemDefaultId As Long)
        ' The filter is cleared first so criteria left from an earlier fill are not combined with
        ' the id condition.
        Filter.Reset()
        ' The Long id is stored as text in the filter, e.g. 42 becomes "42", under the property
        ' name defined in the schema.
        Filter.Add("FundRaisingAuctionItemDefaultId", CStr(FundRaisingAuctionItemDefaultId))
        ' Runs the general Fill, which uses whatever is in Filter at this point, here only the id
        ' condition.
        Me.Fill()
    End Sub


#End Region

#Region " Add / AddNew / CreateNew /Remove "

    ''' <summary>
    ''' Adds an existing item and reports its position as Count - 1, so a collection holding 2 items
    ''' returns 2 after the call.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFundRaisingAuctionItemDefault) As Integer
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew; the cast succeeds only if the base returns an object
    ''' implementing IFundRaisingAuctionItemDefault.
    ''' </summary>
    Public Overloads Function AddNew() As IFundRaisingAuctionItemDefault
        Return DirectCast(MyBase.AddNew, IFundRaisingAuctionItemDefault)
    End Function
    ''' <summary>
    ''' Builds a new item through BaseCreateNew; unlike Add and AddNew, this method adds nothing to
    ''' the collection itself.
    ''' </summary>
    Public Overloads Function CreateNew() As IFundRaisingAuctionItemDefault
        Dim o As IBusinessObject
        o = MyBase.BaseCreateNew
        ' Marks the created object as new before it is handed out.
        o.IsNewObjectFlag = True
        Return DirectCast(o, IFundRaisingAuctionItemDefault)
    End Function

    ''' <summary>
    ''' Typed wrapper that removes an item via the base Remove after casting it to IBusinessObject.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingAuctionItemDefault)
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema Initialization "
    ''' <summary>
    ''' Describes each persisted property, its column, type, limits and code lookups, and registers
    ''' the finished schema in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' A fresh Schema is built on every call and filled completely before being added to
        ' Schemas.
        Dim _Schema As ISchema = New Schema
        Dim AddedBy As StringValuePropertyInfo
        Dim AddedOn As DateValuePropertyInfo
        Dim BidLines As IntegerValuePropertyInfo
        Dim ChangedBy As StringValuePropertyInfo
        Dim ChangedOn As DateValuePropertyInfo
        Dim ConcurrencyId As LongValuePropertyInfo
        Dim FundRaisingAuctionItemDefaultId As LongValuePropertyInfo
        Dim FundRaisingEventDetailId As LongValuePropertyInfo
        Dim GuaranteedBidPercent As DecimalValuePropertyInfo
        Dim MapCategoryCode As CodePropertyInfo
        Dim MapCategoryCodeList As ObjectValuePropertyInfo
        Dim MapCategorySubcode As CodePropertyInfo
        Dim MapTypeCode As CodePropertyInfo
        Dim MapTypeCodeList As ObjectValuePropertyInfo
        Dim MinBidPercent As DecimalValuePropertyInfo
        Dim OrganizationId As StringValuePropertyInfo
        Dim OrganizationUnitId As StringValuePropertyInfo
        Dim SpecialTaxableFlag As BooleanValuePropertyInfo
        Dim TaxableFlag As BooleanValuePropertyInfo

        '******************************************
        ' Set the persistence information of 
        ' the collection
        '******************************************
        With _Schema
            ' The schema is named after the list interface's full name, not the concrete class
            ' name.
            .Name = _ListInterface.FullName
            .ItemCaption = "Fund Raising Auction Item Default"
            .TableName = "FND_AUCTION_ITEM_DEFAULT"
            ' Marks the source as a table named by TableName.
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
        End With

        '******************************************
        ' Create the PropertyInfo objects
        ' and add them to the Schema
        '******************************************
        FundRaisingAuctionItemDefaultId = New LongValuePropertyInfo
        ' Primary identifier; it is the only property in this schema given a KeyPosition, so the
        ' key has one column.
        With FundRaisingAuctionItemDefaultId
            .Name = "FundRaisingAuctionItemDefaultId"
            .ColumnName = "FND_AUCTION_ITEM_DEFAULT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Fund Raising Auction Item Default Id"
            .Description = "Fund Raising Auction Item Default Id"
            .IsValueType = True
            ' Auto-numbered with the number generated up front, which sets it apart from every
            ' other property here.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines bound the id, so any value from 0 to 999999999999 is accepted.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "BIGINT"
        End With
        _Schema.Add(FundRaisingAuctionItemDefaultId)


        ' OrganizationId and OrganizationUnitId share one pattern: required, at most 8 characters,
        ' uppercased, TypeRef "ORG".
        OrganizationId = New StringValuePropertyInfo
        With OrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "ORG"
        End With
        _Schema.Add(OrganizationId)


        OrganizationUnitId = New StringValuePropertyInfo
        With OrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "ORG"
        End With
        _Schema.Add(OrganizationUnitId)


        FundRaisingEventDetailId = New LongValuePropertyInfo
        With FundRaisingEventDetailId
            .Name = "FundRaisingEventDetailId"
            .ColumnName = "FND_EVENT_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Fund Raising Event Detail Id"
            .Description = "Fund Raising Event Detail Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "BIGINT"
        End With
        _Schema.Add(FundRaisingEventDetailId)


        ' MinBidPercent and GuaranteedBidPercent are both optional decimals with the same range
        ' and TypeRef "PERCENTAGE_MEDIUM".
        MinBidPercent = New DecimalValuePropertyInfo
        With MinBidPercent
            .Name = "MinBidPercent"
            .ColumnName = "MIN_BID_PCT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Min Bid Percent"
            .Description = "Min Bid Percent"
            .IsValueType = True
            .MinValue = 0D
            ' The upper bound 999.9999 allows four decimal places, so 12.5 and 150.0001 are both
            ' inside the range.
            .MaxValue = 999.9999D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "PERCENTAGE_MEDIUM"
        End With
        _Schema.Add(MinBidPercent)


        GuaranteedBidPercent = New DecimalValuePropertyInfo
        With GuaranteedBidPercent
            .Name = "GuaranteedBidPercent"
            .ColumnName = "GUARANTEED_BID_PCT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Guaranteed Bid Percent"
            .Description = "Gtd Bid Percent"
            .IsValueType = True
            .MinValue = 0D
            .MaxValue = 999.9999D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "PERCENTAGE_MEDIUM"
        End With
        _Schema.Add(GuaranteedBidPercent)


        ' Optional whole-number count limited to 0 through 9999.
        BidLines = New IntegerValuePropertyInfo
        With BidLines
            .Name = "BidLines"
            .ColumnName = "BID_LINES"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Bid Lines"
            .Description = "Bid Lines"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "COUNT_SMALL"
        End With
        _Schema.Add(BidLines)


        ' TaxableFlag and SpecialTaxableFlag both start as False through DefaultValue and use
        ' TypeRef "YES_NO".
        TaxableFlag = New BooleanValuePropertyInfo
        With TaxableFlag
            .Name = "TaxableFlag"
            .ColumnName = "TAXABLE_Flag"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Taxable"
            .Description = "Taxable"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        _Schema.Add(TaxableFlag)


        SpecialTaxableFlag = New BooleanValuePropertyInfo
        With SpecialTaxableFlag
            .Name = "SpecialTaxableFlag"
            .ColumnName = "SPECIAL_TAXABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Special Taxable"
            .Description = "Special Taxable"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        _Schema.Add(SpecialTaxableFlag)


        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not marked
        ' required.
        AddedBy = New StringValuePropertyInfo
        With AddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        _Schema.Add(AddedBy)


        AddedOn = New DateValuePropertyInfo
        With AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        _Schema.Add(AddedOn)


        ' At most 20 characters and uppercased, the same rules as AddedBy.
        ChangedBy = New StringValuePropertyInfo
        With ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        _Schema.Add(ChangedBy)


        ChangedOn = New DateValuePropertyInfo
        With ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        _Schema.Add(ChangedOn)


        ' Unlike the other numeric properties, negative values are allowed, giving a range from
        ' -999999999999 to 999999999999.
        ConcurrencyId = New LongValuePropertyInfo
        With ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        _Schema.Add(ConcurrencyId)


        ' Code property typed as AppCode whose lookup is narrowed by the Type and Subsystem
        ' parameters added next.
        MapCategoryCode = New CodePropertyInfo With _
            {.Name = "MapCategoryCode", _
            .ColumnName = "MAP_CATEGORY_CODE", _
            .IsValueType = True, _
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty, _
            .Type = GetType(AppCode), _
            .Caption = "Category", _
            .Description = "Map Category Code", _
            .AccessModifier = Enumerations.AccessModifiers.Private}
        ' Both parameters take fixed values, flagged False, selecting MAP_CATEGORY codes of the
        ' FND subsystem.
        MapCategoryCode.Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
        MapCategoryCode.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        _Schema.Add(MapCategoryCode)


        ' Subcode property typed as AppSubcode; it alone in this schema sets DatabaseFillPriority,
        ' here Priority6.
        MapCategorySubcode = New CodePropertyInfo With _
            {.Name = "MapCategorySubcode", _
            .ColumnName = "MAP_CATEGORY_SUBCODE", _
            .IsValueType = True, _
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty, _
            .Type = GetType(AppSubcode), _
            .Caption = "Map Category Subcode ", _
            .Description = "Map Category Subcode ", _
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Priority6, _
            .AccessModifier = Enumerations.AccessModifiers.Private}
        ' The first two parameters mirror MapCategoryCode's fixed Subsystem and Type values.
        MapCategorySubcode.Parameters.Add(New CodeParameter("SubSystem", "FND", False))
        MapCategorySubcode.Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
        ' The third parameter names the MAP_CATEGORY_CODE column and is the only one here passed
        ' True, so the subcode lookup depends on this row's category code.
        MapCategorySubcode.Parameters.Add(New CodeParameter("CODE", "MAP_CATEGORY_CODE", True))
        _Schema.Add(MapCategorySubcode)


        ' Same fixed-parameter pattern as MapCategoryCode, selecting MAP_TYPE codes of the FND
        ' subsystem.
        MapTypeCode = New CodePropertyInfo With _
            {.Name = "MapTypeCode", _
            .ColumnName = "MAP_TYPE_CODE", _
            .IsValueType = True, _
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty, _
            .Type = GetType(AppCode), _
            .Caption = "Type", _
            .Description = "Map Type Code", _
            .AccessModifier = Enumerations.AccessModifiers.Private}
        MapTypeCode.Parameters.Add(New CodeParameter("Type", "MAP_TYPE", False))
        MapTypeCode.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
        _Schema.Add(MapTypeCode)


        ' An ICodeList property with no ColumnName, unlike the persisted properties above.
        MapCategoryCodeList = New ObjectValuePropertyInfo With _
            {.Name = "MapCategoryCodeList", _
            .Type = GetType(ICodeList), _
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty, _
            .Caption = "Map Category Code List", _
            .Description = "Map Category Code List", _
            .IsValueType = True, _
            .AccessModifier = Enumerations.AccessModifiers.Private}

        _Schema.Add(MapCategoryCodeList)


        ' Same shape as MapCategoryCodeList, set up for map type codes.
        MapTypeCodeList = New ObjectValuePropertyInfo With _
            {.Name = "MapTypeCodeList", _
            .Type = GetType(ICodeList), _
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty, _
            .Caption = "Map Type Code List", _
            .Description = "Map Type Code List", _
            .IsValueType = True, _
            .AccessModifier = Enumerations.AccessModifiers.Private}

        _Schema.Add(MapTypeCodeList)


        ' Add the schema object to the schema collection
        ' (allowing polymorphic types to inherit the schema 
        ' It should be the last thing we do in this sub)
        Schemas.Add(_Schema)

    End Sub
#End Region

#Region " Property Descriptors "
    ''' <summary>
    ''' This provides the user interface type information for the class and is provided to
    ''' enable the creation of user interfaces that allow sorting of the list reflecting
    ''' a particular property in the list.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The descriptors come from the item type, not this collection, because sorting a bound
        ' list works on the properties of its rows.
        Dim t As Type
        Dim mi As MethodInfo
        t = App.GetAPITypeForInterface(GetType(IFundRaisingAuctionItemDefault))
        ' FlattenHierarchy lets a public static PropertyDescriptors method inherited by the item
        ' type be found as well as one declared on it.
        mi = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the standard TypeDescriptor properties of that
        ' type are returned instead.
        If mi Is Nothing Then
            Return TypeDescriptor.GetProperties(t)
        Else
            ' The method is static, so it is invoked with no instance and no arguments, and its
            ' result is cast to PropertyDescriptorCollection.
            Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
#End Region



End Class

End Namespace
