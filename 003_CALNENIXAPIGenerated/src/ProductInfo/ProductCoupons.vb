' Holds a list of product coupon objects and defines how they map to the PRODUCT_COUPON table.
' InitializeClass names the list and resolves the list and item interfaces to concrete types.
' InitializeSchema then reads _ListInterface, so it depends on that setup having run first. The
' schema declares eleven value and code properties, a four-part key, and two zero-or-one links,
' one to Product and one to OrderCoupon. Typed Item, Add, AddNew, CreateNew and Remove wrap the
' untyped base members. Fill loads the rows that match one full key.
Option Explicit On
Option Strict Off

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace ProductInfo

  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of Product Coupon objects")> _
  Public Class ProductCoupons
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductCoupons

#Region " Standard Overrides "

#Region " New (overloads) "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Serialization constructor. Both arguments go unchanged to BusinessObjectCollection.
      MyBase.New(info, context)
    End Sub

#End Region

    Protected Overrides Sub InitializeClass()

      ' Keeps a name already set, such as one passed through the Name/ParentObject constructor,
      ' and falls back to "ProductCoupons" only when the name is empty.
      If Me.Name.Length = 0 Then
        Me.Name = "ProductCoupons"
      End If

      Me.CALNENIXNamespace = NamespaceEnum.ProductInfo

      Me._ListInterface = GetType(CALNENIX.API.ProductInfo.IProductCoupons)
      ' The concrete list and item types are looked up from their interfaces rather than fixed
      ' here, so the collection builds and reports whatever types App maps these interfaces to.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

      Me._ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductCoupon)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region " IProductCoupons Implementation "

    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductCoupon Implements CALNENIX.API.ProductInfo.IProductCoupons.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. For example, with 3 items,
        ' index 3 or -1 gives Nothing, while index 2 returns the last item.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductCoupon)
        End If
        Return Nothing
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CouponCode As String, ByVal ProductId As Long)
      ' Clears earlier criteria first, so repeated calls do not stack filters from a previous
      ' Fill.
      Me.Filter.Reset()
      Me.Filter.Add("OrganizationId", OrganizationId)
      Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      ' The filter takes strings, so the numeric key is converted with CStr; for example, 42
      ' becomes "42".
      Me.Filter.Add("ProductId", CStr(ProductId))
      Me.Filter.Add("CouponCode", CouponCode)
      ' Runs the base, parameterless Fill, which uses the four criteria just added.
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductCoupon) As Integer Implements CALNENIX.API.ProductInfo.IProductCoupons.Add
      MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
      ' Reports Count - 1 as the new position. For example, adding to 4 items gives a Count of 5
      ' and returns 4, which is only the new item's index if the base call appended it at the end.
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductCoupon Implements CALNENIX.API.ProductInfo.IProductCoupons.AddNew
      Return CType(MyBase.AddNew, CALNENIX.API.ProductInfo.IProductCoupon)
    End Function

    Public Function CreateNew() As CALNENIX.API.ProductInfo.IProductCoupon Implements CALNENIX.API.ProductInfo.IProductCoupons.CreateNew
      Dim item As IBusinessObject = MyBase.BaseCreateNew()
      ' Unlike AddNew, which only casts the base result, this path explicitly marks the object as
      ' new before returning it.
      item.IsNewObjectFlag = True
      Return CType(item, CALNENIX.API.ProductInfo.IProductCoupon)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductCoupon) Implements CALNENIX.API.ProductInfo.IProductCoupons.Remove
      MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

#End Region

#Region " Schema Definition "

    Protected Overrides Sub InitializeSchema()

      Dim schema As ISchema = New Schema()
      ' _ListInterface is set in InitializeClass, which must already have run, or FullName would
      ' be read on Nothing.
      schema.Name = Me._ListInterface.FullName
      schema.ItemCaption = "Product Coupon"
      schema.TableName = "PRODUCT_COUPON"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim prop As IPropertyInfo = New StringValuePropertyInfo
      With CType(prop, StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' Key order is OrganizationId 1, OrganizationUnitId 2, CouponCode 3 and ProductId 4.
        ' CouponCode is declared after ProductId but holds position 3.
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "ORG"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo
      With CType(prop, StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "ORG"
      End With
      schema.Add(prop)

      prop = New LongValuePropertyInfo
      With CType(prop, LongValuePropertyInfo)
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        ' ProductId and CouponCode are key parts flagged read-only on update, so they are expected
        ' to be fixed once the row exists.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 4
        .MinValue = 0
        ' Allows twelve-digit identifiers, from 0 up to 999999999999.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo
      With CType(prop, StringValuePropertyInfo)
        .Name = "CouponCode"
        .ColumnName = "COUPON_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Coupon"
        .Description = "This value property  displays the coupon code."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        .MaxLength = 8000
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "CODE_CODE"
      End With
      schema.Add(prop)

      prop = New DateValuePropertyInfo
      With CType(prop, DateValuePropertyInfo)
        .Name = "LinkStatusDate"
        .ColumnName = "LINK_STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Status Date"
        .Description = "This value property displays the link status date."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        ' This date is flagged read-only on both insert and update, although ProductCoupon still
        ' exposes a setter for it.
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo
      With CType(prop, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        ' The audit user columns allow up to 20 characters and are stored in uppercase.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
      End With
      schema.Add(prop)

      prop = New DateValuePropertyInfo
      With CType(prop, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        ' This is evaluated once, when the schema is built, and keeps only the date part of the
        ' server time. A schema built just before midnight therefore defaults later rows to that
        ' earlier date.
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo
      With CType(prop, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        ' Unlike AddedBy and AddedOn, the change-audit fields are not marked required.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
      End With
      schema.Add(prop)

      prop = New DateValuePropertyInfo
      With CType(prop, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
      End With
      schema.Add(prop)

      prop = New LongValuePropertyInfo
      With CType(prop, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' Starts at 0, and unlike ProductId it accepts negative values down to -999999999999.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(prop)

      prop = New CodePropertyInfo
      With CType(prop, CodePropertyInfo)
        .Name = "LinkStatusCode"
        .ColumnName = "LINK_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        ' A code property stores an AppCode rather than a plain value; the Type parameter below
        ' limits it to codes of type LINK_STATUS.
        .Type = GetType(AppCode)
        .Caption = "Link Status"
        .Description = "This code property displays the Link Status."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicAccess
        .Parameters.Add(New CodeParameter("Type", "LINK_STATUS", False))
      End With
      schema.Add(prop)

      Dim listProp As IPropertyInfo = New ListPropertyInfo()
      With CType(listProp, ListPropertyInfo)
        .Name = "Product"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Product"
        .Description = "This list property displays the product."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Joins Product on ProductId alone, with zero or one match, and propagates values in both
        ' directions.
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.BiDirectional))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
      End With
      schema.Add(listProp)

      listProp = New ListPropertyInfo()
      With CType(listProp, ListPropertyInfo)
        .Name = "OrderCoupon"
        .Type = GetType(CALNENIX.API.OrderInfo.IOrderCoupon)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Order Coupon"
        .Description = "This list property displays the order coupon."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderCoupons)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' OrderCoupon joins on OrganizationId, OrganizationUnitId and CouponCode but not on
        ' ProductId, so coupons that differ only by product can match the same order coupon.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.BiDirectional))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.BiDirectional))
        .Relationship.Add(New RelationshipPair("CouponCode", "CouponCode", True, Enumerations.ValuePropogationFlags.BiDirectional))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.PublicAccess
      End With
      schema.Add(listProp)

      ' The schema is registered only after every property and relationship has been added to it.
      Schemas.Add(schema)

    End Sub

#End Region

    ' ReSharper disable InconsistentNaming
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim objectType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductCoupon))
      ' Looks for a public static PropertyDescriptors method on the item type, including inherited
      ' ones, such as the one ProductCoupon defines.
      Dim TypeMethod As Reflection.MethodInfo = objectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If TypeMethod Is Nothing Then
        ' When no such method exists, the fallback is the unsorted, unfiltered property set from
        ' TypeDescriptor.
        Return TypeDescriptor.GetProperties(objectType)
      Else
        ' Invoke returns Object, and Option Strict Off in this file allows the implicit conversion
        ' to PropertyDescriptorCollection.
        Return TypeMethod.Invoke(Nothing, Nothing)
      End If
    End Function
    ' ReSharper restore InconsistentNaming

  End Class

End Namespace
