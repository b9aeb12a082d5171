' Holds DigitalContentDeliveryProduct items and maps them onto the ECD_PRODUCT table.
' InitializeClass names the collection and resolves the concrete list and item classes from their
' interfaces. InitializeSchema then builds a Schema tying each item property to a column with its
' type, limits and captions, and because it reads _ListInterface it depends on InitializeClass
' having set it. Fill loads by one product id through the inherited Filter, while the typed Item,
' Add, AddNew, CreateNew and Remove wrap untyped base members. The shared PropertyDescriptors uses
' the item class's own ordered list when reflection finds it.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace DigitalContentDeliveryInfo
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Digital Content Delivery Product objects")> _
Public Class DigitalContentDeliveryProducts
  Inherits BusinessObjectCollection
  Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and unit ids straight to the base class; nothing in this class reads
  ''' them.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As global.CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                    ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#Region " Class Initialization "
  Protected Overrides Sub InitializeClass()

    ' A default name is applied only when none is set: an empty Name becomes
    ' "DigitalContentDeliveryProducts", and any non-empty name is kept.
    If Me.Name.Length = 0 Then
      Me.Name = "DigitalContentDeliveryProducts"
    End If
    CALNENIXNamespace = global.CALNENIX.Enumerations.NamespaceEnum.DigitalContentDeliveryInfo
    ' Set InterfaceType and ItemType
    _ListInterface = GetType(global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts)
    ' The concrete list and item types come from [Global].App rather than from GetType of these
    ' classes, so whichever class the app maps to each interface is the one used.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

  End Sub
#End Region

#Region " List Methods "
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts.Item
    Get
      ' Out-of-range indexes return Nothing instead of throwing; with 3 items, both index 3 and
      ' index -1 give Nothing.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct)
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts.Fill
    ' Clears earlier criteria first so that filter values from a previous call are not kept for
    ' this load.
    Filter.Reset()
    ' The id goes to the filter as text, so 42 becomes "42", and the parameterless Fill then loads
    ' using that filter.
    Filter.Add("ProductId", CStr(ProductId))
    Fill()
  End Sub

  Public Overloads Function Add(ByVal Item As global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct) As Integer Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts.Add
    MyBase.Add(Item)
    ' The returned index is Count - 1, which is the new item's position when the base appends it
    ' at the end; with 2 items before the call, Count becomes 3 and 2 is returned.
    Return Count - 1
  End Function

  Public Overloads Function AddNew() As global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts.AddNew
    Return MyBase.AddNew()
  End Function

  Public Overloads Function CreateNew() As global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts.CreateNew
    ' Unlike AddNew, this builds the item with BaseCreateNew and explicitly sets IsNewObjectFlag
    ' before handing it back.
    Dim item As global.CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
    item.IsNewObjectFlag = True
    Return item
  End Function

  Public Overloads Sub Remove(ByVal Item As global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct) Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region " Schema Initialization "
  Protected Overrides Sub InitializeSchema()
    Dim PropertyInfoItem As global.CALNENIX.API.Core.PropertyInfo
    Dim SchemaInfoItem As global.CALNENIX.API.Core.ISchema = New global.CALNENIX.API.Core.Schema
    ' The schema name is the list interface's full name, so _ListInterface must already have been
    ' set by InitializeClass.
    SchemaInfoItem.Name = _ListInterface.FullName
    SchemaInfoItem.ItemCaption = "Digital Content Delivery Product"
    SchemaInfoItem.TableName = "ECD_PRODUCT"
    ' CBool("False") evaluates to False, so the primary search group is turned off for this
    ' schema.
    SchemaInfoItem.UsePrimarySearchGroup = CBool("False")
    SchemaInfoItem.DatabaseObjectType = global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
    'ProductId
    PropertyInfoItem = New global.CALNENIX.API.Core.LongValuePropertyInfo
    ' Each entry links the property name that the item passes to Getter and Setter to a database
    ' column. ProductId is the first key part, is required, and accepts 0 through the twelve-digit
    ' bound 999999999999.
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.LongValuePropertyInfo)
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Product ID"
      .Description = "Product Id"
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      ' Every entry in this schema is given AccessModifiers.Read.
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "NUMERIC_ID"
      .IsAvailableforAdvancedSearch = True
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'ISBN
    PropertyInfoItem = New global.CALNENIX.API.Core.StringValuePropertyInfo
    ' ISBN maps to a column of the same name and is limited to 20 characters.
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.StringValuePropertyInfo)
      .Name = "ISBN"
      .ColumnName = "ISBN"
      .Type = GetType(String)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "ISBN"
      .Description = "ISBN"
      .IsValueType = True
      .MaxLength = 20
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "varchar"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'AddedBy
    PropertyInfoItem = New global.CALNENIX.API.Core.StringValuePropertyInfo
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.StringValuePropertyInfo)
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      ' Upper capitalization applies to both user id fields, AddedBy and ChangedBy, each limited
      ' to 20 characters, but only AddedBy is marked required.
      .Capitalization = global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "USER_ID"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'AddedOn
    PropertyInfoItem = New global.CALNENIX.API.Core.DateValuePropertyInfo
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.DateValuePropertyInfo)
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      ' The default is the server's date with the time cut off, taken once when this schema is
      ' built rather than when each row is created; a server time of 14:30 gives that same day at
      ' midnight.
      .DefaultValue = [Global].App.ServerDateTime.Date
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "datetime"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'ChangedBy
    PropertyInfoItem = New global.CALNENIX.API.Core.StringValuePropertyInfo
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.StringValuePropertyInfo)
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = global.CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "USER_ID"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'ChangedOn
    PropertyInfoItem = New global.CALNENIX.API.Core.DateValuePropertyInfo
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.DateValuePropertyInfo)
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "datetime"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'ConcurrencyId
    PropertyInfoItem = New global.CALNENIX.API.Core.LongValuePropertyInfo
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.LongValuePropertyInfo)
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Concurrency ID"
      .Description = "Concurrency Id"
      .IsValueType = True
      ' ConcurrencyId defaults to 0 and shares ProductId's range of 0 to 999999999999.
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "CONCURRENCY_ID"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    'PreorderAvailableDate
    PropertyInfoItem = New global.CALNENIX.API.Core.DateValuePropertyInfo
    With CType(PropertyInfoItem, global.CALNENIX.API.Core.DateValuePropertyInfo)
      .Name = "PreorderAvailableDate"
      .ColumnName = "PREORDER_AVAILABLE_DATE"
      .Type = GetType(Date)
      .PropertyType = global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Pre-Order Available"
      ' This is the only entry with an empty Description, and its caption "Pre-Order Available"
      ' still labels it.
      .Description = ""
      .IsValueType = True
      .AccessModifier = global.CALNENIX.Enumerations.AccessModifiers.Read
      .TypeRef = "datetime"
    End With
    SchemaInfoItem.Add(PropertyInfoItem)
    ' All eight property entries go into one schema, which is then added to the collection's
    ' Schemas.
    Me.Schemas.Add(SchemaInfoItem)
  End Sub
#End Region

  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim objType As System.Type
    objType = [Global].App.GetAPITypeForInterface(GetType(global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct))
    ' Looks for a public static PropertyDescriptors on the item class, and FlattenHierarchy lets
    ' an inherited static method count too; DigitalContentDeliveryProduct declares one that
    ' returns the ordered list.
    Dim method As Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public _
                        Or Reflection.BindingFlags.FlattenHierarchy)

    If method Is Nothing Then
      ' Fallback when the resolved item class has no such method: the plain TypeDescriptor
      ' properties, with no Bindable filter and no fixed order.
      Return ComponentModel.TypeDescriptor.GetProperties(objType)
    Else
      ' The method is static, so Invoke gets Nothing as its target and no arguments, and its
      ' object result is cast back to PropertyDescriptorCollection.
      Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function
End Class
End Namespace
