' Holds a typed, data-bindable list of fund-raising appeal premium business objects backed by the
' FND_APPEAL_PREMIUM table. InitializeClass records the list and item interfaces and resolves
' their concrete types through Global.App.GetAPITypeForInterface, and InitializeSchema then builds
' the column map from those fields, so the first must run before the second. The five-argument
' Fill loads rows by setting a filter on all five key columns and handing off to the base Fill.
' The typed members (Item, Add, AddNew, CreateNew, Remove) cast between the premium interface and
' the base IBusinessObject so callers never handle the untyped base collection.
Option Explicit On
Option Infer Off

Namespace FundRaisingInfo

''' <summary>
''' Marked serializable and bindable so the list can be serialized and bound to UI lists;
''' serialization pairs with the SerializationInfo constructor below.
''' </summary>
<System.Serializable(), System.ComponentModel.ListBindable(True),
         System.ComponentModel.Bindable(True),
         System.ComponentModel.Description("A collection of FundRaisingAppealPremium objects.")>
         Public Class FundRaisingAppealPremiums
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements API.FundRaisingInfo.IFundRaisingAppealPremiums

    ''' <summary>
    ''' Leaves all setup to the base collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region "Custom Constructors"
    ''' <summary>
    ''' Scopes the collection to one organization and org unit through the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection owned by a parent business object; InitializeClass keeps this
    ''' name rather than replacing it with the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the runtime calls it when rebuilding a serialized instance, and
    ''' it passes the stored data straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when none was set, so a name given to the (Name,
        ' ParentObject) constructor survives.
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingAppealPremiums"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremiums)
        ' The concrete list and item classes are looked up from their interfaces at run time, so
        ' this code depends only on the interfaces.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium)
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#Region "Collection specific properties and methods"
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium Implements API.FundRaisingInfo.IFundRaisingAppealPremiums.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing; with three items, indexes
            ' 0 to 2 return objects while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium) Else Return Nothing
        End Get
    End Property

#Region "NO Authorization Required"
    ''' <summary>
    ''' Clears any earlier filter and then adds one entry for each of the five key columns
    ''' (KeyPosition 1 to 5 in the schema), so the load is narrowed by the full key. The filter
    ''' names must match the schema property names.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Appeal As String, ByVal ProductId As Long, ByVal Quantity As Long)
        Me.Filter.Reset()
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Me.Filter.Add("Appeal", Appeal)
        Me.Filter.Add("ProductId", ProductId)
        Me.Filter.Add("Quantity", Quantity)
        ' The parameterless base Fill performs the load using the filter built above.
        Me.Fill()
    End Sub

#End Region

    ''' <summary>
    ''' Adds through the base and reports Count - 1 as the new item's index; with two items already
    ''' present, the return value is 2, assuming the base appends at the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium) As Integer Implements API.FundRaisingInfo.IFundRaisingAppealPremiums.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        Return Me.Count - 1


    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to return the result typed as the premium interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium Implements API.FundRaisingInfo.IFundRaisingAppealPremiums.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium Implements API.FundRaisingInfo.IFundRaisingAppealPremiums.CreateNew
        ' Unlike AddNew, this builds the object through BaseCreateNew and then sets
        ' IsNewObjectFlag on it explicitly before returning it typed.
        Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium)
    End Function

    ''' <summary>
    ''' Casts to the base interface so the base Remove can locate the item.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium) Implements API.FundRaisingInfo.IFundRaisingAppealPremiums.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

#End Region

    ''' <summary>
    ''' Describes every property, its column, limits and relations in one schema. The schema name
    ''' comes from _ListInterface, so InitializeClass must already have set that field.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        '-------------------------------------------------------------------------
        ' Schema Definition
        '-------------------------------------------------------------------------
        Dim objSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
        objSchema.Name = Me._ListInterface.FullName
        objSchema.ItemCaption = "FundRaising Appeal Premium"
        objSchema.TableName = "FND_APPEAL_PREMIUM"
        objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        '-------------------------------------------------------------------------
        ' Properties
        '-------------------------------------------------------------------------

    Dim oOrganizationId as New CALNENIX.API.Core.StringValuePropertyInfo
    With oOrganizationId
     .Name = "OrganizationId"
     .ColumnName = "ORG_ID"
     .Type = GetType(String)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Organization"
     .Description = "This value property displays the organization ID."
     .IsValueType = True
     .IsRequired = True
     ' Key columns are read-only on update, so once a row is saved its key values (organization,
     ' org unit, appeal, product, quantity) cannot be changed through an update.
     .IsReadOnly.OnUpdate = True
     ' KeyPosition orders the composite key: OrganizationId 1, OrganizationUnitId 2, Appeal 3,
     ' ProductId 4, Quantity 5.
     .KeyPosition = 1
     ' Values are limited to 8 characters and forced to upper case.
     .MaxLength = 8
     .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "ORG"

 End With
 objSchema.Add(oOrganizationId)


    Dim oOrganizationUnitId as New CALNENIX.API.Core.StringValuePropertyInfo
    With oOrganizationUnitId
     .Name = "OrganizationUnitId"
     .ColumnName = "ORG_UNIT_ID"
     .Type = GetType(String)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Org Unit"
     .Description = "This value property displays the Org Unit ID."
     .IsValueType = True
     .IsRequired = True
     .IsReadOnly.OnUpdate = True
     .KeyPosition = 2
     .MaxLength = 8
     .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "ORG"

 End With
 objSchema.Add(oOrganizationUnitId)


    Dim oAppeal as New CALNENIX.API.Core.StringValuePropertyInfo
    With oAppeal
     .Name = "Appeal"
     .ColumnName = "APPEAL"
     .Type = GetType(String)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Appeal"
     .Description = "This value property displays the appeal."
     .IsValueType = True
     .IsRequired = True
     .IsReadOnly.OnUpdate = True
     .KeyPosition = 3
     ' Appeal codes can be up to 24 characters, longer than the 8-character organization fields.
     .MaxLength = 24
     .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "APPEAL_CODE"

 End With
 objSchema.Add(oAppeal)


    Dim oProductId as New CALNENIX.API.Core.LongValuePropertyInfo
    With oProductId
     .Name = "ProductId"
     .ColumnName = "PRODUCT_ID"
     .Type = GetType(Long)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Product ID"
     .Description = "This value property displays the product ID."
     .IsValueType = True
     .IsRequired = True
     .IsReadOnly.OnUpdate = True
     .KeyPosition = 4
     .MinValue = 0
     ' The upper bound is twelve nines, well within Long range; zero is allowed.
     .MaxValue = 999999999999
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "NUMERIC_ID"

 End With
 objSchema.Add(oProductId)


    Dim oQuantity as New CALNENIX.API.Core.LongValuePropertyInfo
    With oQuantity
     .Name = "Quantity"
     .ColumnName = "QUANTITY"
     .Type = GetType(Long)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Quantity"
     .Description = "This value property displays the quantity."
     .IsValueType = True
     .IsRequired = True
     .IsReadOnly.OnUpdate = True
     .KeyPosition = 5
     ' Quantity is part of the key yet has a default of 1 and a minimum of 0, so a new premium
     ' starts at quantity 1 unless set.
     .DefaultValue = 1
     .MinValue = 0
     .MaxValue = 9999999999
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "QUANTITY"

 End With
 objSchema.Add(oQuantity)


    ' QualifyingAmount is required but not part of the key and not read-only on update, so it can
    ' be edited after the row exists.
    Dim oQualifyingAmount as New CALNENIX.API.Core.DecimalValuePropertyInfo
    With oQualifyingAmount
     .Name = "QualifyingAmount"
     .ColumnName = "QUALIFYING_AMOUNT"
     .Type = GetType(Decimal)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Qualifying Amount"
     .Description = "This value property displays the qualifying amount."
     .IsValueType = True
     .IsRequired = True
     .DefaultValue = 0
     .MinValue = 0
     ' Allows up to thirteen integer digits and two decimal places, starting from zero.
     .MaxValue = 9999999999999.99D
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "AMOUNT"

 End With
 objSchema.Add(oQualifyingAmount)


    ' The flag is optional and defaults to False.
    Dim oAddToOrderFlag as New CALNENIX.API.Core.BooleanValuePropertyInfo
    With oAddToOrderFlag
     .Name = "AddToOrderFlag"
     .ColumnName = "ADD_TO_ORDER_FLAG"
     .Type = GetType(Boolean)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Add to Order"
     .Description = "This value property allows for the setting of the Add To Order flag."
     .IsValueType = True
     .DefaultValue = False
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "YES_NO"

 End With
 objSchema.Add(oAddToOrderFlag)


    ' AddedBy is required and upper-cased to 20 characters, while ChangedBy below has the same
    ' limits but is not required.
    Dim oAddedBy as New CALNENIX.API.Core.StringValuePropertyInfo
    With oAddedBy
     .Name = "AddedBy"
     .ColumnName = "ADDOPER"
     .Type = GetType(String)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Added by"
     .Description = "This value property displays the name of the person who created the record."
     .IsValueType = True
     .IsRequired = True
     .MaxLength = 20
     .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "USER_ID"

 End With
 objSchema.Add(oAddedBy)


    Dim oAddedOn as New CALNENIX.API.Core.DateValuePropertyInfo
    With oAddedOn
     .Name = "AddedOn"
     .ColumnName = "ADDDATE"
     .Type = GetType(Date)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Added on"
     .Description = "This value property displays the date the record was created."
     .IsValueType = True
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "datetime"

 End With
 objSchema.Add(oAddedOn)


    Dim oChangedBy as New CALNENIX.API.Core.StringValuePropertyInfo
    With oChangedBy
     .Name = "ChangedBy"
     .ColumnName = "MODOPER"
     .Type = GetType(String)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Modified by"
     .Description = "This value property displays the name of the person who last modified the record."
     .IsValueType = True
     .MaxLength = 20
     .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "USER_ID"

 End With
 objSchema.Add(oChangedBy)


    Dim oChangedOn as New CALNENIX.API.Core.DateValuePropertyInfo
    With oChangedOn
     .Name = "ChangedOn"
     .ColumnName = "MODDATE"
     .Type = GetType(Date)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Modified on"
     .Description = "This value property displays the date the record was last modified."
     .IsValueType = True
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "datetime"

 End With
 objSchema.Add(oChangedOn)


    ' ConcurrencyId is a non-negative Long with no default and is not required.
    Dim oConcurrencyId as New CALNENIX.API.Core.LongValuePropertyInfo
    With oConcurrencyId
     .Name = "ConcurrencyId"
     .ColumnName = "CONCURRENCY_ID"
     .Type = GetType(Long)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Concurrency ID"
     .Description = "This value property displays the concurrency ID."
     .IsValueType = True
     .MinValue = 0
     .MaxValue = 999999999999
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "CONCURRENCY_ID"

 End With
 objSchema.Add(oConcurrencyId)


    Dim oFairMarketValue as New CALNENIX.API.Core.DecimalValuePropertyInfo
    With oFairMarketValue
     .Name = "FairMarketValue"
     .ColumnName = "FAIR_MARKET_VALUE"
     .Type = GetType(Decimal)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Fair Market Value"
     .Description = "This value property displays the fair market value."
     .IsValueType = True
     .IsRequired = True
     .DefaultValue = 0.00
     .MinValue = 0
     .MaxValue = 9999999999999.99D
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .TypeRef = "PRICE"
     ' FairMarketValue is the only property in this schema flagged for advanced search.
     .IsAvailableforAdvancedSearch = True

 End With
 objSchema.Add(oFairMarketValue)


    ' The valid RateStructure codes depend on the row's product, passed as the Product_id code
    ' parameter.
    Dim oRateStructure as New CALNENIX.API.Core.CodePropertyInfo
    With oRateStructure
     .Name = "RateStructure"
     .ColumnName = "RATE_STRUCTURE"
     .IsValueType = True
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
     .Type = GetType(CALNENIX.API.Core.PricingRateStructure)
     .Caption = "Rate Structure"
     .Description = "This code property displays the Rate Structure code."
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Product_id", "Product_id", True))

 End With
 objSchema.Add(oRateStructure)


    Dim oRateCode as New CALNENIX.API.Core.CodePropertyInfo
    With oRateCode
     .Name = "RateCode"
     .ColumnName = "RATE_CODE"
     .IsValueType = True
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
     .Type = GetType(CALNENIX.API.Core.OrderRateCode)
     .Caption = "Rate Code"
     .Description = "This code property displays the Rate Code."
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
     ' RateCode lookups take two parameters, product and rate structure, so the available rate
     ' codes change when either value changes.
     .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Product_id", "Product_id", True))
     .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Rate_Structure", "Rate_Structure", True))

 End With
 objSchema.Add(oRateCode)


    ' ProductInfo links to at most one product (MinOccurs 0, MaxOccurs 1), matched on ProductId,
    ' as an aggregation with no value propagation.
    Dim oProductInfo as New CALNENIX.API.Core.ListPropertyInfo
    With oProductInfo
     .Name = "ProductInfo"
     .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
     .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListObject
     .Caption = "Product Info"
     .Description = "This list property displays the product information."
     .IsValueType = False
     .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
     .Relationship.MinOccurs = 0
     .Relationship.MaxOccurs = 1
     .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
     .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Aggregation
     .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected

 End With
 objSchema.Add(oProductInfo)


    ' RateCodeInfo links to at most one product rate code, matched on three fields together:
    ' ProductId, RateStructure and RateCode.
    Dim oRateCodeInfo as New CALNENIX.API.Core.ListPropertyInfo
    With oRateCodeInfo
     .Name = "RateCodeInfo"
     .Type = GetType(CALNENIX.API.ProductInfo.IProductRateCode)
     .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListObject
     .Caption = "RateCodeInfo"
     .Description = "This list property displays the rate code information."
     .IsValueType = False
     .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRateCodes)
     .Relationship.MinOccurs = 0
     .Relationship.MaxOccurs = 1
     .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
     .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RateStructure", "RateStructure", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
     .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RateCode", "RateCode", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
     .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Aggregation
     .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected

 End With
 objSchema.Add(oRateCodeInfo)


    ' ProductShortName is the only value property here without a ColumnName, so it is not mapped
    ' to a column of FND_APPEAL_PREMIUM.
    Dim oProductShortName as New CALNENIX.API.Core.StringValuePropertyInfo
    With oProductShortName
     .Name = "ProductShortName"
     .Type = GetType(String)
     .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
     .Caption = "Product Short Name"
     .Description = "This transient property displays the product's short name."
     .IsValueType = True
     .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected

 End With
 objSchema.Add(oProductShortName)


        '-------------------------------------------------------------------------
        ' Add the Schema to the Schemas collection
        '-------------------------------------------------------------------------
        Me.Schemas.Add(objSchema)
    End Sub
    ''' <summary>
    ''' Returns the bindable property list for the item type. It looks for a public static
    ''' PropertyDescriptors method on the concrete item class, including inherited static members
    ''' through FlattenHierarchy, and falls back to TypeDescriptor.GetProperties when none exists.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium))
        Dim method As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        Else
            ' Invoke with a Nothing target and Nothing arguments calls the static method with no
            ' parameters.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
