' Defines a typed, bindable collection of fund raising event product business objects on top of
' BusinessObjectCollection and exposes it through the IFundRaisingEventProducts interface.
' InitializeClass names the collection and resolves the concrete list and item types from their
' interfaces through Global.App.GetAPITypeForInterface. InitializeSchema describes each item
' property, mapping data properties to columns of the FND_EVENT_PRODUCT table and linking related
' objects through id-based relationships. The typed members Item, Add, AddNew, CreateNew and
' Remove delegate to the base collection and only convert between IBusinessObject and
' IFundRaisingEventProduct. Fill by id narrows the shared Filter to one product before loading,
' and the shared PropertyDescriptors function reports the bindable properties of the resolved item
' type.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Runtime.Serialization
Imports System.Xml.XPath
Imports System.Reflection


Namespace FundRaisingInfo

''' <summary>
''' Serializable lets runtime serialization handle the collection, while Bindable and ListBindable
''' mark it for data binding as a list source; the Description text is what designers display.
''' </summary>
<Serializable(), Bindable(True), Description("A collection of Fund Raising Event Product objects"), ListBindable(True)> _
Public Class FundRaisingEventProducts
   Inherits BusinessObjectCollection
   Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts

   ''' <summary>
   ''' Parameterless constructor; all initialization is left to the base class.
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Passes the organization and organization unit identifiers straight to the base collection,
   ''' which holds them for its own use.
   ''' </summary>
   Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub

   ''' <summary>
   ''' Creates the collection under a given name, attached to a parent business object; the name
   ''' passed here survives InitializeClass because that method only fills in an empty name.
   ''' </summary>
   Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub

   ''' <summary>
   ''' Deserialization constructor with the signature the runtime serialization infrastructure calls
   ''' when restoring the object; the base class reads the stored state from info.
   ''' </summary>
   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub

   ''' <summary>
   ''' Sets up the collection's identity: its name, its namespace, and the interface and concrete
   ''' types of the list and of its items, which the base class uses when it creates objects.
   ''' </summary>
   Protected Overrides Sub InitializeClass()

      ' A name already supplied, for example through the Name/ParentObject constructor, is kept;
      ' the default applies only when the name is empty.
      If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventProducts"
      Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
      Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts)
      ' The concrete list type is whatever GetAPITypeForInterface returns for the interface, so
      ' the class itself never hard-codes an implementation type.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)
      ' The item type is resolved the same way and is the type PropertyDescriptors below also
      ' resolves, so both agree on which class describes an item.
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

   End Sub

   ''' <summary>
   ''' Out-of-range indexes return Nothing instead of raising an error: with three items, indexes 0
   ''' to 2 return items while -1 or 3 return Nothing.
   ''' </summary>
   Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
      Get
         If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
            ' DirectCast raises InvalidCastException if a stored item does not implement
            ' IFundRaisingEventProduct.
            Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)
         Else
            Return Nothing
         End If
      End Get
   End Property

   ''' <summary>
   ''' Loads the single product with the given id by replacing the current filter and then running
   ''' the ordinary parameterless Fill.
   ''' </summary>
   Public Overridable Overloads Sub Fill(ByVal FundRaisingEventProductId As Long)
      ' Reset clears any earlier criteria first, so conditions from a previous Fill are not
      ' combined with the id condition.
      Filter.Reset()
      ' The filter value is passed as text, so an id of 42 becomes "42".
      Filter.Add("FundRaisingEventProductId", CStr(FundRaisingEventProductId))
      Fill()
   End Sub


   ''' <summary>
   ''' The return value is computed as Count - 1 after the add, the index of the last element:
   ''' adding to a collection of two items returns 2. That matches the new item's position when the
   ''' base class appends at the end.
   ''' </summary>
   Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts.Add
      MyBase.Add(Item)
      Return Count - 1
   End Function


   ''' <summary>
   ''' Returns the base class's new item, only cast to the item interface.
   ''' </summary>
   Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)
   End Function

   ''' <summary>
   ''' Unlike AddNew, this obtains the object from BaseCreateNew and sets IsNewObjectFlag on it
   ''' before returning it.
   ''' </summary>
   Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts.CreateNew
      Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
      Obj.IsNewObjectFlag = True
      Return DirectCast(Obj, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)
   End Function

   ''' <summary>
   ''' Typed wrapper that passes the item to the base Remove unchanged.
   ''' </summary>
   Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts.Remove
      MyBase.Remove(Item)
   End Sub

   ''' <summary>
   ''' Builds the single schema that describes an item: table, key, data columns, application codes
   ''' and relationships, then registers it in Schemas.
   ''' </summary>
   Protected Overrides Sub InitializeSchema()

      ' The schema is named after the list interface's full name, so it can be identified by
      ' interface rather than by class.
      Dim mSchema As ISchema = New Schema
      mSchema.Name = _ListInterface.FullName
      mSchema.ItemCaption = "Fund Raising Event Product"
      mSchema.TableName = "FND_EVENT_PRODUCT"
      ' CBool("True") evaluates to True.
      mSchema.UsePrimarySearchGroup = CBool("True")
      mSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Each variable holds the description of one property; the numbers in the names are not
      ' contiguous and do not give the order in which properties are added to the schema.
      Dim p1 As StringValuePropertyInfo
      Dim p5 As LongValuePropertyInfo
      Dim p8 As BooleanValuePropertyInfo
      Dim p9 As BooleanValuePropertyInfo
      Dim p10 As BooleanValuePropertyInfo
      Dim p11 As BooleanValuePropertyInfo
      Dim p12 As DecimalValuePropertyInfo
      Dim p13 As DecimalValuePropertyInfo
      Dim p14 As StringValuePropertyInfo
      Dim p15 As LongValuePropertyInfo
      Dim p17 As StringValuePropertyInfo
      Dim p18 As DateValuePropertyInfo
      Dim p19 As StringValuePropertyInfo
      Dim p20 As DateValuePropertyInfo
      Dim p21 As LongValuePropertyInfo
      Dim p22 As CodePropertyInfo
      Dim p23 As CodePropertyInfo
      Dim p24 As ListPropertyInfo
      Dim p25 As ListPropertyInfo
      Dim p28 As BooleanValuePropertyInfo
      Dim p29 As LongValuePropertyInfo
      Dim p30 As ListPropertyInfo
      Dim p31 As ListPropertyInfo
      Dim p32 As LongValuePropertyInfo
      Dim p33 As StringValuePropertyInfo
      Dim p34 As LongValuePropertyInfo

      ' Primary key, the only property given a KeyPosition; it is auto numbered with the number
      ' generated upfront, required, and limited to 0 through 999999999999.
      p32 = New LongValuePropertyInfo
      With p32
         .Name = "FundRaisingEventProductId"
         .ColumnName = "FND_EVENT_PRODUCT_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Product Id"
         .Description = "Fund Raising Event Product Id"
         .IsValueType = True
         .IsAutoNumbered = True
         .IsNumberGeneratedUpfront = True
         .IsRequired = True
         .KeyPosition = 1
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "BIGINT"
      End With
      mSchema.Add(p32)

      ' Required id that also serves as the key on both sides of the EventDetailInfo relationship
      ' defined below.
      p29 = New LongValuePropertyInfo
      With p29
         .Name = "FundRaisingEventDetailId"
         .ColumnName = "FND_EVENT_DETAIL_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Event Detail Id"
         .Description = "Fund Raising Event Detail Id"
         .IsValueType = True
         .IsRequired = True
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "BIGINT"
      End With
      mSchema.Add(p29)

      ' Required id that also serves as the key on both sides of the EventProductMapInfo
      ' relationship defined below.
      p34 = New LongValuePropertyInfo
      With p34
         .Name = "FundRaisingEventProductMapId"
         .ColumnName = "FND_EVENT_PRODUCT_MAP_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Event Product Map Id"
         .Description = "Fund Raising Event Product Map Id"
         .IsValueType = True
         .IsRequired = True
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "BIGINT"
      End With
      mSchema.Add(p34)

      ' Unlike the three ids above, ProductId is not marked required, though it keeps the same 0
      ' through 999999999999 range.
      p5 = New LongValuePropertyInfo
      With p5
         .Name = "ProductId"
         .ColumnName = "PRODUCT_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Product Id"
         .Description = "Product Id"
         .IsValueType = True
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "NUMERIC_ID"
      End With
      mSchema.Add(p5)

      ' Required text, up to 255 characters.
      p14 = New StringValuePropertyInfo
      With p14
         .Name = "LongDescription"
         .ColumnName = "LONG_DESCRIPTION"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Long Description"
         .Description = "Long Description"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 255
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "LONG_DESCRIPTION"
      End With
      mSchema.Add(p14)

      ' This flag, like TaxableFlag, SpecialTaxableFlag and FixedPriceFlag after it, defaults to
      ' False.
      p8 = New BooleanValuePropertyInfo
      With p8
         .Name = "ComponentOnlyFlag"
         .ColumnName = "COMPONENT_ONLY_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Component Only"
         .Description = "Component Only"
         .IsValueType = True
         .DefaultValue = Boolean.Parse("False")
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      mSchema.Add(p8)

      p11 = New BooleanValuePropertyInfo
      With p11
         .Name = "TaxableFlag"
         .ColumnName = "TAXABLE_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Taxable"
         .Description = "Taxable"
         .IsValueType = True
         .DefaultValue = Boolean.Parse("False")
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      mSchema.Add(p11)

      p9 = New BooleanValuePropertyInfo
      With p9
         .Name = "SpecialTaxableFlag"
         .ColumnName = "SPECIAL_TAXABLE_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Special Taxable"
         .Description = "Special Taxable"
         .IsValueType = True
         .DefaultValue = Boolean.Parse("False")
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      mSchema.Add(p9)

      p10 = New BooleanValuePropertyInfo
      With p10
         .Name = "FixedPriceFlag"
         .ColumnName = "FIXED_PRICE_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Fixed Price"
         .Description = "Fixed Price"
         .IsValueType = True
         .DefaultValue = Boolean.Parse("False")
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      mSchema.Add(p10)

      ' Both amounts are required decimals ranging from 0 to 9999999999999.99, so negative prices
      ' or values fall outside the declared range.
      p12 = New DecimalValuePropertyInfo
      With p12
         .Name = "DefaultPriceAmount"
         .ColumnName = "DEFAULT_PRICE_AMOUNT"
         .Type = GetType(System.Decimal)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Default Price Amount"
         .Description = "Default Price Amount"
         .IsValueType = True
         .IsRequired = True
         .MinValue = 0D
         .MaxValue = 9999999999999.99D
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "AMOUNT"
      End With
      mSchema.Add(p12)

      p13 = New DecimalValuePropertyInfo
      With p13
         .Name = "FairMarketValueAmount"
         .ColumnName = "FAIR_MARKET_VALUE_AMOUNT"
         .Type = GetType(System.Decimal)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Fair Market Value Amount"
         .Description = "Fair Market Value Amount"
         .IsValueType = True
         .IsRequired = True
         .MinValue = 0D
         .MaxValue = 9999999999999.99D
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "AMOUNT"
      End With
      mSchema.Add(p13)

      ' Required name with a far larger limit of 8000 characters.
      p1 = New StringValuePropertyInfo
      With p1
         .Name = "ProductName"
         .ColumnName = "PRODUCT_NAME"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Product Name"
         .Description = "Product Name"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 8000
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "varchar"
      End With
      mSchema.Add(p1)

      ' Quantity is optional and, unlike the ids, may be negative: its range runs from -9999999999
      ' to 9999999999.
      p15 = New LongValuePropertyInfo
      With p15
         .Name = "MaxQuantity"
         .ColumnName = "MAX_QUANTITY"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Max Quantity"
         .Description = "Max Quantity"
         .IsValueType = True
         .MinValue = -(9999999999)
         .MaxValue = 9999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "QUANTITY"
      End With
      mSchema.Add(p15)

      p28 = New BooleanValuePropertyInfo
      With p28
         .Name = "CanPurchaseOnlineFlag"
         .ColumnName = "CAN_PURCHASE_ONLINE_FLAG"
         .Type = GetType(System.Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Can Purchase Online"
         .Description = "Can Purchase Online"
         .IsValueType = True
         ' This is the only flag whose default is True; the other boolean properties default to
         ' False.
         .DefaultValue = Boolean.Parse("True")
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "YES_NO"
      End With
      mSchema.Add(p28)

      ' Audit column for the creating user: required, at most 20 characters, and marked for
      ' upper-case capitalization, as ChangedBy is.
      p17 = New StringValuePropertyInfo
      With p17
         .Name = "AddedBy"
         .ColumnName = "ADDOPER"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Added By"
         .Description = "Added By"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      mSchema.Add(p17)

      p18 = New DateValuePropertyInfo
      With p18
         .Name = "AddedOn"
         .ColumnName = "ADDDATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Added On"
         .Description = "Added On"
         .IsValueType = True
         .IsRequired = True
         ' Today.Date is evaluated once, when InitializeSchema runs, so the default is the date on
         ' which the schema was built, with no time part.
         .DefaultValue = System.DateTime.Today.Date
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      mSchema.Add(p18)

      ' The change audit pair, ChangedBy and ChangedOn, is not marked required, unlike AddedBy and
      ' AddedOn.
      p19 = New StringValuePropertyInfo
      With p19
         .Name = "ChangedBy"
         .ColumnName = "MODOPER"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Changed By"
         .Description = "Changed By"
         .IsValueType = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      mSchema.Add(p19)

      p20 = New DateValuePropertyInfo
      With p20
         .Name = "ChangedOn"
         .ColumnName = "MODDATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Changed On"
         .Description = "Changed On"
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      mSchema.Add(p20)

      ' Required with a default of 0; its range from -999999999999 to 999999999999 allows negative
      ' values.
      p21 = New LongValuePropertyInfo
      With p21
         .Name = "ConcurrencyId"
         .ColumnName = "CONCURRENCY_ID"
         .Type = GetType(System.Int64)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Concurrency Id"
         .Description = "Concurrency Id"
         .IsValueType = True
         .IsRequired = True
         .DefaultValue = 0
         .MinValue = -(999999999999)
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "CONCURRENCY_ID"
      End With
      mSchema.Add(p21)

      ' Application code property rather than a plain column value; the Type and Subsystem
      ' parameters pick which code list its values come from.
      p22 = New CodePropertyInfo
      With p22
         .Name = "EventProductTypeCode"
         .ColumnName = "EVENT_PRODUCT_TYPE_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.AppCodeProperty
         .Type = GetType(CALNENIX.API.Core.AppCode)
         .Caption = "Event Product Type"
         .Description = "Event Product Type"
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "EVENT_PRODUCT_TYPE", False))
         .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
      End With
      mSchema.Add(p22)

      ' Same pattern as EventProductTypeCode, drawing on the DISPLAY_TYPE code list of the same
      ' subsystem.
      p23 = New CodePropertyInfo
      With p23
         .Name = "DisplayTypeCode"
         .ColumnName = "DISPLAY_TYPE_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.AppCodeProperty
         .Type = GetType(CALNENIX.API.Core.AppCode)
         .Caption = "Display Type"
         .Description = "Display Type"
         .IsRequired = True
         .AccessModifier = AccessModifiers.Public
         .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "DISPLAY_TYPE", False))
         .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
      End With
      mSchema.Add(p23)

      ' Related event detail, with MinOccurs 0 and MaxOccurs 1, matched by
      ' FundRaisingEventDetailId on both sides; values propagate only toward the child, and the
      ' relationship is a composition.
      p24 = New ListPropertyInfo
      With p24
         .Name = "EventDetailInfo"
         .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
         .PropertyType = PropertyTypeEnum.ObjectProperty
         .Caption = "Event Detail Info"
         .Description = "Event Detail Info"
         .IsValueType = False
         .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
         .Relationship.MinOccurs = 0
         .Relationship.MaxOccurs = 1
         .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, ValuePropogationFlags.ToChildOnly))
         .Relationship.RelationshipType = RelationshipTypeEnum.Composition
         .AccessModifier = AccessModifiers.Public
      End With
      mSchema.Add(p24)
      ' Related product map, built like EventDetailInfo but keyed by FundRaisingEventProductMapId.
      p25 = New ListPropertyInfo
      With p25
         .Name = "EventProductMapInfo"
         .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
         .PropertyType = PropertyTypeEnum.ObjectProperty
         .Caption = "Event Product Map Info"
         .Description = "Event Product Map Info"
         .IsValueType = False
         .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps)
         .Relationship.MinOccurs = 0
         .Relationship.MaxOccurs = 1
         .Relationship.Add(New RelationshipPair("FundRaisingEventProductMapId", "FundRaisingEventProductMapId", True, ValuePropogationFlags.ToChildOnly))
         .Relationship.RelationshipType = RelationshipTypeEnum.Composition
         .AccessModifier = AccessModifiers.Public
      End With
      mSchema.Add(p25)
      ' Component collection related through this product's primary key FundRaisingEventProductId,
      ' declared as a composition.
      p31 = New ListPropertyInfo
      With p31
         .Name = "ProductComponents"
         .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents)
         .PropertyType = PropertyTypeEnum.ObjectProperty
         .Caption = "Product Components"
         .Description = "Product Components"
         .IsValueType = False
         .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents)
         .Relationship.MinOccurs = 0
         .Relationship.MaxOccurs = 0
         .Relationship.Add(New RelationshipPair("FundRaisingEventProductId", "FundRaisingEventProductId", True, ValuePropogationFlags.ToChildOnly))
         .Relationship.RelationshipType = RelationshipTypeEnum.Composition
         .AccessModifier = AccessModifiers.Public
      End With
      mSchema.Add(p31)
      ' Same target collection and key pair as ProductComponents; the only difference in this
      ' schema is that the relationship type is Aggregation instead of Composition.
      p30 = New ListPropertyInfo
      With p30
         .Name = "FundRaisingEventProductComponents"
         .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents)
         .PropertyType = PropertyTypeEnum.ObjectProperty
         .Caption = "FundRaising Event Product Components"
         .Description = "FundRaising Event Product Components"
         .IsValueType = False
         .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents)
         .Relationship.MinOccurs = 0
         .Relationship.MaxOccurs = 0
         .Relationship.Add(New RelationshipPair("FundRaisingEventProductId", "FundRaisingEventProductId", True, ValuePropogationFlags.ToChildOnly))
         .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
         .AccessModifier = AccessModifiers.Public
      End With
      mSchema.Add(p30)
      ' A data property with no ColumnName, unlike every other data property here; its description
      ' calls it transient.
      p33 = New StringValuePropertyInfo
      With p33
         .Name = "ProductComponentsString"
         .Type = GetType(System.String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Product Components String"
         .Description = "This transient property returns all the components within this ProductMap in a new line seperated format"
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
      End With
      mSchema.Add(p33)
      ' The schema is added to Schemas only after every property has been attached to it.
      Schemas.Add(mSchema)

   End Sub

   ''' <summary>
   ''' Shared, so callers can get an item's property descriptors without an instance, for example to
   ''' set up binding columns on an empty list.
   ''' </summary>
   Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim oType As Type
      Dim MyTypeInfo As Reflection.MethodInfo
      ' Resolves the same concrete item type as InitializeClass, so the descriptors describe the
      ' objects this collection actually holds.
      oType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct))
      ' FlattenHierarchy includes public static PropertyDescriptors methods declared on base
      ' classes of the item type, not only on the type itself.
      MyTypeInfo = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.[Public] Or BindingFlags.FlattenHierarchy)
      If MyTypeInfo Is Nothing Then
         ' With no such method, the standard component-model descriptors of the item type are used
         ' instead.
         Return TypeDescriptor.GetProperties(oType)
      Else
         ' Invoked as a static method with no arguments; a result of any other type raises
         ' InvalidCastException at the DirectCast.
         Return DirectCast(MyTypeInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

   End Function

End Class

End Namespace
