' Holds a bindable, serializable list of free-shipping settings read from a database view for an
' organization and organization unit. InitializeClass resolves the concrete list and item types
' from their interfaces. InitializeSchema then describes each item property as a read-only column
' of that view, and it reads the list interface that InitializeClass stored. Fill narrows the
' shared Filter to one organization and unit and hands off to the base Fill. PropertyDescriptors
' gives data binding the item's properties without needing a list instance.
Namespace OrderInfo
  <Serializable()>
  <System.ComponentModel.Description("A collection of Order Free Shipping Info View objects")>
  <System.ComponentModel.ListBindable(True)>
  <System.ComponentModel.Bindable(True)>
  Public Class OrderFreeShippingInfoViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub


    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor that ISerializable deserialization calls; the stored state is
    ''' handed straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Protected Overridable Methods"
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced, so a name that is already set, such as one passed to the
      ' (Name, ParentObject) constructor, is kept.
      If Name.Length = 0 Then Name = "OrderFreeShippingInfoViewList"
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
      ' The list interface stored here is read again in InitializeSchema for the schema name, so
      ' this method has to run before the schema is built.
      _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList)
      ' The concrete list type comes from the interface-to-type mapping that App holds, not from
      ' GetType(Me), so a type mapped to the interface can take the place of this class.
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

      ' The item type is resolved the same way; the indexer, AddNew and CreateNew hand items back
      ' only through this item interface.
      _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)


    End Sub

#End Region

#Region "Default Collection Property"
    Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes 0 to 2
        ' return items, while -1 and 3 return Nothing. Callers must check for Nothing. The
        ' non-short-circuit And is harmless here because both sides are plain comparisons.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(Me.Items(nIndex), CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView)
        End If
        Return Nothing
      End Get
    End Property
#End Region


#Region "Business Methods"

    ''' <summary>
    ''' Loads only the rows for one organization and unit. The two filter names are the schema
    ''' property names, not the column names, and they match the two key properties (KeyPosition 1
    ''' and 2).
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String,
                              ByVal OrganizationUnitId As String) Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList.Fill
      ' Resetting first keeps criteria from an earlier Fill on this list from adding up, so each
      ' call filters only on the values passed in.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      ' The parameterless base Fill runs the load using the Filter just built.
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView) As Integer Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList.Add
      MyBase.Add(Item)
      ' The returned index is Count - 1 after the add, which is the new item's position when the
      ' base appends at the end. Example: a list of 2 items becomes 3, and 2 is returned.
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList.AddNew
      ' Goes through BindingList.AddNew so the standard new-item path, including the AddingNew
      ' event, both creates the item and puts it in the list. The outer cast throws if the created
      ' object does not implement the item interface.
      Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this only takes an object from BaseCreateNew and marks it as new. The Return
    ''' line converts the IBusinessObject to the item interface, so an object of another type fails
    ''' there.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList.CreateNew
      Dim LR As CALNENIX.API.Core.IBusinessObject
      LR = MyBase.BaseCreateNew
      LR.IsNewObjectFlag = True
      Return LR
    End Function
    ''' <summary>
    ''' Shadows the base Remove to accept the typed item interface, then passes it straight to the
    ''' base.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView) Implements CALNENIX.API.OrderInfo.IOrderFreeShippingInfoViewList.Remove
      MyBase.Remove(Item)
    End Sub

#End Region


#Region "Schema Definition"
    ''' <summary>
    ''' Builds one schema that maps each item property to a column of the ORD_FREE_SHIPPING_INFO_VW
    ''' view. Every property is marked ReadOnly, and the object type is set to View. The schema only
    ''' takes effect once it is added to Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      'Initialize the Schema
      Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
      Dim Prop As CALNENIX.API.Core.IPropertyInfo
      Dim PIL As CALNENIX.API.Core.IPropertyInfoList


      ' The schema is named after the list interface's full name, which InitializeClass must
      ' already have set.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Order Free Shipping Info View"
      Schema.TableName = "ORD_FREE_SHIPPING_INFO_VW"
      Schema.UsePrimarySearchGroup = "False"

      Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View


      'General Business Object Properties


      PIL = Schema 'Set a reference to Schema
      ' PIL refers to the same Schema object through its property-list interface, so each PIL.Add
      ' below adds a property to this schema.
      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        ' OrganizationId and OrganizationUnitId (KeyPosition 1 and 2) make up a two-part key, and
        ' they are the same pair that Fill filters on.
        .KeyPosition = 1
        ' Both ID parts allow at most 8 characters and carry an Uppercase capitalization rule.
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      PIL.Add(Prop)

      ' The three free-shipping flags are Boolean columns tagged with the YES_NO type reference.
      Prop = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "UseFreeShippingFlag"
        .ColumnName = "USE_FREE_SHIPPING_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Use Free Shipping"
        .Description = "Use Free Shipping"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "FreeShippingOnlineOnlyFlag"
        .ColumnName = "FREE_SHIPPING_ONLINE_ONLY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Free Shipping Online Only"
        .Description = "Free Shipping Online Only"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "FreeShippingDomesticOnlyFlag"
        .ColumnName = "FREE_SHIPPING_DOMESTIC_ONLY_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Free Shipping Domestic Only"
        .Description = "Free Shipping Domestic Only"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        ' The web and mobile text and URL columns all share a 500-character limit and the same
        ' PRODUCT_MEDIUM_DESCRIPTION type reference.
        .Name = "WebLine1Text"
        .ColumnName = "WEB_LINE_1_TEXT"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Web Line 1 Text"
        .Description = "Web Line 1 Text"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "WebLine2Text"
        .ColumnName = "WEB_LINE_2_TEXT"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Web Line 2 Text"
        .Description = "Web Line 2 Text"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "WebShippingDetailUrl"
        .ColumnName = "WEB_SHIPPING_DETAIL_URL"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Web Shipping Detail Url"
        .Description = "Web Shipping Detail Url"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MobileLine1Text"
        .ColumnName = "MOBILE_LINE_1_TEXT"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Mobile Line 1 Text"
        .Description = "Mobile Line 1 Text"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MobileLine2Text"
        .ColumnName = "MOBILE_LINE_2_TEXT"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Mobile Line 2 Text"
        .Description = "Mobile Line 2 Text"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MobileShippingDetailUrl"
        .ColumnName = "MOBILE_SHIPPING_DETAIL_URL"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Mobile Shipping Detail Url"
        .Description = "Mobile Shipping Detail Url"
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        ' Both ship-via descriptions are limited to 50 characters and map to columns ending in
        ' DESCR.
        .Name = "FreeShippingDomesticShipViaDescription"
        .ColumnName = "FREE_SHIPPING_DOMESTIC_SHIP_VIA_DESCR"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Free-Shipping Domestic Ship-Via Description"
        .Description = "Free-Shipping Domestic Ship-Via Description"
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "FreeShippingInternationalShipViaDescription"
        ' The property name says International, but the column is
        ' FREE_SHIPPING_FOREIGN_SHIP_VIA_DESCR, so a search for one name will not find the other.
        .ColumnName = "FREE_SHIPPING_FOREIGN_SHIP_VIA_DESCR"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Free-Shipping International Ship-Via Description"
        .Description = "Free-Shipping International Ship-Via Description"
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Currency"
        .Description = "This value property displays the currency code."
        .IsValueType = True
        ' Currency codes are limited to 6 characters.
        .MaxLength = 6
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CURRENCY"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.StringValuePropertyInfo)
        ' No MaxLength is set for CurrencySymbol, unlike the other string properties in this
        ' schema.
        .Name = "CurrencySymbol"
        .ColumnName = "CURRENCY_SYMBOL"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Currency Symbol"
        .Description = "This value property displays the currency symbol."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.DecimalValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.DecimalValuePropertyInfo)
        ' Precision is a Decimal held between 0 and 2, with a default of 0.
        .Name = "CurrencyPrecision"
        .ColumnName = "CURRENCY_PRECISION"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Precision"
        .Description = "This value property displays the currency precision."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 2
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With
      PIL.Add(Prop)

      Prop = New CALNENIX.API.Core.LongValuePropertyInfo
      With CType(Prop, CALNENIX.API.Core.LongValuePropertyInfo)
        ' The text ID is the one 64-bit integer property in this schema, tagged NUMERIC_ID.
        .Name = "FreeShippingTextId"
        .ColumnName = "FREE_SHIPPING_TEXT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
        .Caption = "Free Shipping Text Id"
        .Description = "Free Shipping Text Id"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      PIL.Add(Prop)

      ' Registering the schema in Schemas is what lets the base collection use the definitions
      ' above.
      Schemas.Add(Schema)

    End Sub
#End Region

    ''' <summary>
    ''' Shared, so binding code can get the item's property descriptors without an instance of this
    ''' list. It asks the resolved item type for the descriptors instead of describing the list
    ''' itself.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim PDC As System.ComponentModel.PropertyDescriptorCollection
      Dim BO As Type
      Dim pi As System.Reflection.MethodInfo

      BO = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView))
      ' FlattenHierarchy lets a public Shared PropertyDescriptors method declared on a base of the
      ' item type be found as well. GetMethod throws AmbiguousMatchException if more than one
      ' overload with that name matches.
      pi = BO.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If pi Is Nothing Then
        ' If the item type has no such method, the plain TypeDescriptor reflection view of the
        ' item type is used instead.
        PDC = System.ComponentModel.TypeDescriptor.GetProperties(BO)
      Else
        ' A Shared method is invoked with no target and no arguments. Its Object result is
        ' converted to a PropertyDescriptorCollection on assignment, so a method that returns
        ' another type fails here.
        PDC = pi.Invoke(Nothing, Nothing)
      End If
      Return PDC

    End Function

  End Class
End Namespace
