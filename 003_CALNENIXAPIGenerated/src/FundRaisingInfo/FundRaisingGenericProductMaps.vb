' Defines a typed collection of fund raising generic product map records, built on a shared
' business-object collection base class. Class setup resolves the list and item types from their
' interfaces, and the schema setup maps each item property to a column of the
' FND_GENERIC_PRODUCT_MAP table, with its key position, range and casing rules. Callers narrow a
' load through the four-value Fill overload, then read items by index or add, create and remove
' them through members typed to the item interface. Each typed member passes to the base class and
' casts the result back.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' The attributes mark the collection as serializable and bindable, so it can serve as a list data
''' source.
''' </summary>
<System.Serializable(), _
System.ComponentModel.ListBindable(True), _
System.ComponentModel.Bindable(True), _
System.ComponentModel.Description("A collection of Fund Raising generic Product Map objects")> _
Public Class FundRaisingGenericProductMaps
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements IFundRaisingGenericProductMaps

#Region " Public Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit through to the base collection unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Names the collection and ties it to a parent business object through the base constructor;
    ''' InitializeClass only sets its own default name when the name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that the serializable attribute needs; the base class rebuilds
    ''' the state from the serialized data.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Resolves the concrete list and item types from their interfaces through
    ''' App.GetAPITypeForInterface. InitializeSchema reads _ListInterface.FullName, so this setup
    ''' has to run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' An empty name is replaced with a default, while a name passed to the constructor is
        ' kept.
        If Name.Length = 0 Then Name = "FundRaisingGenericProductMaps"

        CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(IFundRaisingGenericProductMaps)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IFundRaisingGenericProductMap)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#Region " Item "

    ''' <summary>
    ''' Out-of-range indexes give Nothing instead of an exception. With three items, indexes 0 to 2
    ''' return items, and 3 or -1 return Nothing, so callers must check for Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingGenericProductMap Implements IFundRaisingGenericProductMaps.Item
        Get
            If (nIndex >= 0 And nIndex < Items.Count) Then
                Return CType(MyBase.Item(nIndex), IFundRaisingGenericProductMap)
            End If

            Return Nothing
        End Get

    End Property

#End Region

#Region " Fill "

    ''' <summary>
    ''' Replaces any earlier filter with exactly these four criteria, then loads through the base
    ''' parameterless Fill.
    ''' </summary>
    Overridable Overloads Sub Fill(ByVal FundRaisingGenericProductMapId As Long, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ProductId As Long)
        ' Without the reset, entries from an earlier Fill would remain and narrow this query as
        ' well.
        Filter.Reset()
        ' Numeric criteria are stored as strings, so an id of 42 becomes "42"; the string ids go
        ' in as given.
        Filter.Add("FundRaisingGenericProductMapId", CStr(FundRaisingGenericProductMapId))
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("ProductId", CStr(ProductId))
        Fill()
    End Sub

#End Region

#Region " Add "

    ''' <summary>
    ''' The returned index is computed as Count - 1 after the base add. If the base appends the item
    ''' to a list of two, the call returns 2.
    ''' </summary>
    Overloads Function Add(ByVal Item As IFundRaisingGenericProductMap) As Integer Implements IFundRaisingGenericProductMaps.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Add = Count - 1
    End Function

#End Region

#Region " AddNew "

    Overloads Function AddNew() As IFundRaisingGenericProductMap Implements IFundRaisingGenericProductMaps.AddNew
        ' Only casts the base result to the item interface; no flags are set here.
        AddNew = CType(MyBase.AddNew, IFundRaisingGenericProductMap)
    End Function

#End Region

#Region " CreateNew "

    ''' <summary>
    ''' Unlike AddNew, this sets IsNewObjectFlag on the created object before returning it typed to
    ''' the item interface.
    ''' </summary>
    Function CreateNew() As IFundRaisingGenericProductMap Implements IFundRaisingGenericProductMaps.CreateNew
        Dim oIBusinessObject As IBusinessObject = MyBase.BaseCreateNew
        oIBusinessObject.IsNewObjectFlag = True
        Return CType(oIBusinessObject, IFundRaisingGenericProductMap)
    End Function

#End Region

#Region " Remove "

    Overloads Sub Remove(ByVal Item As IFundRaisingGenericProductMap) Implements IFundRaisingGenericProductMaps.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds the single schema for this collection. It maps each property to a column of
    ''' FND_GENERIC_PRODUCT_MAP and registers the schema in Schemas. The key is made of four parts,
    ''' in order: map id, organization, organization unit and product id.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema
        Dim oMapId As LongValuePropertyInfo
        Dim oOrganizationId As StringValuePropertyInfo
        Dim oOrganizationUnitId As StringValuePropertyInfo
        Dim oPrimarySearchGroup As StringValuePropertyInfo
        Dim oProductId As LongValuePropertyInfo
        Dim oEventMasterId As LongValuePropertyInfo
        Dim oEventDetailId As LongValuePropertyInfo
        Dim oDefaultFlag As BooleanValuePropertyInfo
        Dim oAddedBy As StringValuePropertyInfo
        Dim oAddedOn As DateValuePropertyInfo
        Dim oChangedBy As StringValuePropertyInfo
        Dim oChangedOn As DateValuePropertyInfo
        Dim oConcurrencyId As LongValuePropertyInfo
        Dim oWebDonationTypeCode As CodePropertyInfo

        ' The schema takes its name from the list interface's full name, which InitializeClass
        ' resolved.
        oSchema = New CALNENIX.API.Core.Schema()
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "FundRaising Generic Product Map"
        oSchema.TableName = "FND_GENERIC_PRODUCT_MAP"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Map id is key part 1. It is auto-numbered with the number generated upfront, and limited
        ' to 0 through 999999999999.
        oMapId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With oMapId
            .Name = "FundRaisingGenericProductMapId"
            .ColumnName = "FND_GENERIC_PRODUCT_MAP_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund Raising Generic Product Map Id"
            .Description = "Fund Raising Generic Product Map Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "BIGINIT"
        End With
        CType(oSchema, IPropertyInfoList).Add(oMapId)

        ' Organization id is key part 2. It is required, up to 8 characters, forced to uppercase,
        ' and read-only on update, so an existing row cannot move to another organization.
        oOrganizationId = New CALNENIX.API.Core.StringValuePropertyInfo()
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "ORG"
        End With
        CType(oSchema, IPropertyInfoList).Add(oOrganizationId)

        ' Organization unit id is key part 3 and follows the same rules as the organization id.
        oOrganizationUnitId = New CALNENIX.API.Core.StringValuePropertyInfo()
        With oOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "ORG"
        End With
        CType(oSchema, IPropertyInfoList).Add(oOrganizationUnitId)

        ' The primary search group is optional, holds up to 12 characters, and has no
        ' capitalization rule.
        oPrimarySearchGroup = New CALNENIX.API.Core.StringValuePropertyInfo()
        With oPrimarySearchGroup
            .Name = "PrimarySearchGroup"
            .ColumnName = "PRIMARY_SEARCH_GROUP"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Group"
            .Description = "This value property displays primary search group."
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "Varchar"
        End With
        CType(oSchema, IPropertyInfoList).Add(oPrimarySearchGroup)

        ' Product id is key part 4 and is read-only on update, although IsRequired is not set for
        ' it.
        oProductId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With oProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Product Id"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 4
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "NUMERIC_ID"
        End With
        CType(oSchema, IPropertyInfoList).Add(oProductId)

        ' The event master id and event detail id below are optional numbers without key
        ' positions, using the same 0 to 999999999999 range as the map id.
        oEventMasterId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With oEventMasterId
            .Name = "FundRaisingEventMasterId"
            .ColumnName = "FND_EVENT_MASTER_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund Raising Event Master Id"
            .Description = "Fund Raising Event Master Id"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "BIGINIT"
        End With
        CType(oSchema, IPropertyInfoList).Add(oEventMasterId)

        oEventDetailId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With oEventDetailId
            .Name = "FundRaisingEventDetailId"
            .ColumnName = "FND_EVENT_DETAIL_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund Raising Event Detail Id"
            .Description = "Fund Raising Event Detail Id"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "BIGINIT"
        End With
        CType(oSchema, IPropertyInfoList).Add(oEventDetailId)

        ' A new item's default flag starts as False unless a value is set.
        oDefaultFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With oDefaultFlag
            .Name = "DefaultFlag"
            .ColumnName = "DEFAULT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Default"
            .Description = "Default Flag"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "YES_NO"
        End With
        CType(oSchema, IPropertyInfoList).Add(oDefaultFlag)

        ' AddedBy is required, up to 20 characters and stored in uppercase; ChangedBy below has
        ' the same rules but is optional.
        oAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo()
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "USER_ID"
        End With
        CType(oSchema, IPropertyInfoList).Add(oAddedBy)

        oAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo()
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today.Date is evaluated when the schema is built, so the default is the
            ' date of schema setup rather than the date each item is created.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "datetime"
        End With
        CType(oSchema, IPropertyInfoList).Add(oAddedOn)

        oChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo()
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "USER_ID"
        End With
        CType(oSchema, IPropertyInfoList).Add(oChangedBy)

        ' ChangedOn is optional, unlike AddedOn, so it can stay empty on rows that were never
        ' changed.
        oChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo()
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "datetime"
        End With
        CType(oSchema, IPropertyInfoList).Add(oChangedOn)

        ' The concurrency id is required and defaults to 0. Unlike the id fields, its range also
        ' allows negative values down to -999999999999.
        oConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ProtectedSet
            .TypeRef = "CONCURRENCY_ID"
        End With
        CType(oSchema, IPropertyInfoList).Add(oConcurrencyId)

        ' A code property of type AppCode with no length limit; its two parameters select the FND
        ' subsystem and the WEB_DONATION_TYPE_CODE code type.
        oWebDonationTypeCode = New CALNENIX.API.Core.CodePropertyInfo()
        With oWebDonationTypeCode
            .Name = "WebDonationTypeCode"
            .ColumnName = "WEB_DONATION_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Web Donation"
            .Description = "This code property displays the Web Donation Type Codes."
            .AccessModifier = AccessModifiers.ProtectedSet
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "WEB_DONATION_TYPE_CODE", False))
        End With
        CType(oSchema, IPropertyInfoList).Add(oWebDonationTypeCode)

        ' The schema is added only after all fourteen properties are in it.
        Schemas.Add(oSchema)

    End Sub

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Lets binding code get item property descriptors without an instance. The method prefers a
    ''' public static PropertyDescriptors method on the resolved item type, and falls back to plain
    ''' reflection over that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingGenericProductMap))
        ' FlattenHierarchy also finds a public static PropertyDescriptors that the item type
        ' inherits from a base class.
        Dim oMethod As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        If oMethod Is Nothing Then
            ' Without such a method, TypeDescriptor.GetProperties returns the item type's public
            ' properties.
            PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            ' The method is called as static with no arguments, and its result is cast to a
            ' PropertyDescriptorCollection.
            PropertyDescriptors = CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class

End Namespace
