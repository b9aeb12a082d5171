' Defines a typed collection and item class for links between a customer activity and a product,
' stored in table CUS_ACTIVITY_PRODUCT under a two-part key of CustomerActivityId and ProductId.
' The collection's InitializeClass resolves the concrete list and item types from their interfaces
' through App.GetAPITypeForInterface. Its InitializeSchema then registers the column, key, audit,
' concurrency and parent-product metadata. Fill(CustomerActivityId, ProductId) rebuilds the shared
' Filter from both key values before calling the base Fill. The item class reads and writes values
' through the base Getter and Setter by the names registered in that schema, so the property names
' in the two classes must stay in step.
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection

Namespace CustomerInfo

''' <summary>
''' Thin typed layer over BusinessObjectCollection: each member casts between
''' ICustomerActivityProduct and IBusinessObject and leaves the storage work to the base class.
''' </summary>
<global.System.Serializable(),  _
 System.ComponentModel.ListBindable(True),  _
 System.ComponentModel.Bindable(True),  _
 System.ComponentModel.Description("A collection of Customer Activity Product objects")>  _
Public Class CustomerActivityProducts

  Inherits CALNENIX.API.Core.BusinessObjectCollection

  Implements CALNENIX.API.CustomerInfo.ICustomerActivityProducts

#Region " Business Methods "


#End Region

#Region " Constructors "
  Public Sub New()

    MyBase.New()

  End Sub
  
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    MyBase.New(OrgId, OrgUnitId)

  End Sub


  Public Sub New(ByVal Name As String,
                 ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor, invoked by the .NET serialization formatters to rebuild the
  ''' collection from serialized data.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                 ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

  End Sub

  ''' <summary>
  ''' Sets the type metadata that InitializeSchema and item creation depend on; each interface field
  ''' is assigned before it is passed to GetAPITypeForInterface, so the resolved type may be a class
  ''' other than CustomerActivityProduct.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' Only fills in a default name, so a name passed to the (Name, ParentObject) constructor is
    ' kept.
    If (Name.Length = 0) Then
      Name = "CustomerActivityProducts"
    End If
    CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
    Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityProducts)
    Me._ListType = App.GetAPITypeForInterface(_ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityProduct)
    Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0 to 2 return
  ''' items, while 3 or -1 return Nothing, so callers must check the result.
  ''' </summary>
  Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivityProduct
    Get
      If (nIndex >= 0 And nIndex < Me.Items.Count) Then
        Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerActivityProduct)
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Reset runs first so that criteria from an earlier Fill do not pile up; both ids go in as text
  ''' through CStr, for example 42 becomes "42", and the parameterless Fill then uses this Filter.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal CustomerActivityId As Long,
                              ByVal ProductId As Long)
    Filter.Reset()
    Filter.Add("CustomerActivityId", CStr(CustomerActivityId))
    Filter.Add("ProductId", CStr(ProductId))
    Fill()
  End Sub

  ''' <summary>
  ''' Returns Count - 1 after the base Add, the last position; for example, adding to a list of two
  ''' items returns 2.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityProduct) As Integer
    MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
    Return Count - 1
  End Function

  ''' <summary>
  ''' Shadows hides the base AddNew by name, so this typed version is reached only through a
  ''' CustomerActivityProducts reference; a reference typed as the base collection calls the base
  ''' method.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerActivityProduct
    AddNew = CType(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerActivityProduct)
  End Function

  ''' <summary>
  ''' Unlike AddNew, this sets IsNewObjectFlag on the object from BaseCreateNew before returning it,
  ''' marking it as not yet stored.
  ''' </summary>
  Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivityProduct Implements CALNENIX.API.CustomerInfo.ICustomerActivityProducts.CreateNew
    Dim NewObject As CALNENIX.API.Core.IBusinessObject
    NewObject = BaseCreateNew()
    NewObject.IsNewObjectFlag = True
    Return CType(NewObject, CALNENIX.API.CustomerInfo.ICustomerActivityProduct)
  End Function

  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityProduct)
    MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
  End Sub

#End Region

#Region " Boilerplate "


  ''' <summary>
  ''' Builds the single schema for this collection and registers it in Schemas; it reads
  ''' _ListInterface.FullName, so InitializeClass must already have set _ListInterface or this line
  ''' fails on Nothing.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim Schema As CALNENIX.API.Core.ISchema
    Schema = New CALNENIX.API.Core.Schema()
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Customer Activity Product"
    Schema.TableName = "CUS_ACTIVITY_PRODUCT"
    Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
    ' KeyPosition 1 here and 2 on ProductId form the composite key; both are required, read-only
    ' on update so a saved link cannot be re-keyed, and limited to 1 through 999999999999.
    Dim CustomerActivityIdProp As CALNENIX.API.Core.LongValuePropertyInfo
    CustomerActivityIdProp = New CALNENIX.API.Core.LongValuePropertyInfo()
    With CustomerActivityIdProp
      .Name = "CustomerActivityId"
      .ColumnName = "CUS_ACTIVITY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Customer Activity Id"
      .Description = "Customer Activity Id"
      .IsValueType = True
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MinValue = 1
      .MaxValue = 999999999999
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(CustomerActivityIdProp)
    Dim ProductIdProp As CALNENIX.API.Core.LongValuePropertyInfo
    ProductIdProp = New CALNENIX.API.Core.LongValuePropertyInfo()
    With ProductIdProp
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Product Id"
      .Description = "Product Id"
      .IsValueType = True
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MinValue = 1
      .MaxValue = 999999999999
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(ProductIdProp)
    ' Audit user fields keep at most 20 characters and use AlwaysUpper capitalization; AddedBy is
    ' required, ChangedBy is not.
    Dim AddedByProp As CALNENIX.API.Core.StringValuePropertyInfo
    AddedByProp = New CALNENIX.API.Core.StringValuePropertyInfo()
    With AddedByProp
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AlwaysUpper
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    Schema.Add(AddedByProp)
    Dim AddedOnProp As CALNENIX.API.Core.DateValuePropertyInfo
    AddedOnProp = New CALNENIX.API.Core.DateValuePropertyInfo()
    With AddedOnProp
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      ' DateTime.Today is evaluated when this schema is built, so the default is the date on which
      ' the schema was constructed, not the date an object is saved.
      .DefaultValue = System.DateTime.Today.Date
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(AddedOnProp)
    Dim ChangedByProp As CALNENIX.API.Core.StringValuePropertyInfo
    ChangedByProp = New CALNENIX.API.Core.StringValuePropertyInfo()
    With ChangedByProp
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AlwaysUpper
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    Schema.Add(ChangedByProp)
    ' ChangedOn has neither IsRequired nor DefaultValue, unlike AddedOn, so an object can carry no
    ' change date.
    Dim ChangedOnProp As CALNENIX.API.Core.DateValuePropertyInfo
    ChangedOnProp = New CALNENIX.API.Core.DateValuePropertyInfo()
    With ChangedOnProp
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    Schema.Add(ChangedOnProp)
    ' Required, with default 0 and range 0 through 999999999999, so a new object starts at 0
    ' without the caller having to set it.
    Dim ConcurrencyIdProp As CALNENIX.API.Core.LongValuePropertyInfo
    ConcurrencyIdProp = New CALNENIX.API.Core.LongValuePropertyInfo()
    With ConcurrencyIdProp
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    Schema.Add(ConcurrencyIdProp)
    ' Parent-product link, not a table column (no ColumnName): it pairs this ProductId with the
    ' product's ProductId, allows zero or one product, and its values are resolved through the
    ' IProducts collection type.
    Dim ProductInfoProp As CALNENIX.API.Core.ListPropertyInfo
    ProductInfoProp = New CALNENIX.API.Core.ListPropertyInfo()
    With ProductInfoProp
      .Name = "ProductInfo"
      .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ParentProperty
      .Caption = "Product"
      .Description = "This list property displays the product."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", _
                                                      True, Global.CALNENIX.Enumerations.ValuePropogationFlags.DomainRestricted))
      .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
    End With
    Schema.Add(ProductInfoProp)
    ' No ColumnName is set, and the item class returns this value from its _ProductName field
    ' instead of through Getter.
    Dim ProductNameProp As CALNENIX.API.Core.StringValuePropertyInfo
    ProductNameProp = New CALNENIX.API.Core.StringValuePropertyInfo()
    With ProductNameProp
      .Name = "ProductName"
      .Type = GetType(System.String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.NormalProperty
      .Caption = "Product"
      .Description = "Rerutns product short name"
      .IsValueType = True
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
    End With
    Schema.Add(ProductNameProp)
    Me.Schemas.Add(Schema)

  End Sub
  ''' <summary>
  ''' Uses reflection to find a public static PropertyDescriptors on the resolved item type, with
  ''' FlattenHierarchy so inherited static members also count; if there is none, it falls back to
  ''' the descriptors TypeDescriptor reports for that type.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    Dim t As Type = GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerActivityProduct))
    Dim m As MethodInfo = t.GetMethod("PropertyDescriptors",
      BindingFlags.FlattenHierarchy Or _
      BindingFlags.Public Or _
      BindingFlags.Static)

    If m Is Nothing Then
      Return ComponentModel.TypeDescriptor.GetProperties(t)
    Else
      ' Invoke takes Nothing as the target because the method is static, and Nothing as the
      ' argument list because the method has no parameters.
      Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If

  End Function

#End Region

End Class

''' <summary>
''' Holds one customer-activity/product link; every schema-backed property goes through the base
''' Getter or Setter by name, so each string must match a Name set in
''' CustomerActivityProducts.InitializeSchema.
''' </summary>
<global.System.Serializable(),  _
 System.ComponentModel.Description("Customer Activity Product")>  _
Public Class CustomerActivityProduct

  Inherits CALNENIX.API.Core.BusinessObject

  Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct

#Region " Business Methods "

  ' Private declarations for properties
  ' Place your custom code in the PrivateDeclarations region
  ' so that it is not overwritten by the code generator.

#Region " PrivateDeclarations "
  ''' <summary>
  ''' Friend, so other code in this assembly can assign the product name; it starts as String.Empty,
  ''' so ProductName returns an empty string rather than Nothing until it is set.
  ''' </summary>
  Friend _ProductName As String = String.Empty
#End Region

#End Region

#Region " Constructors "

  Public Sub New()

    MyBase.New()

  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

    MyBase.New(Container)

  End Sub


  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection,
                 ByVal Row As System.Data.DataRow)

    MyBase.New(Container, Row)

  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

    MyBase.New(Schema)

  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                 ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

  End Sub

#End Region

#Region " Public Properties "

  ''' <summary>
  ''' Names the collection class that holds this item type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As System.Type
    Get
      Return GetType(CustomerActivityProducts)
    End Get
  End Property

  ''' <summary>
  ''' Only the two key properties have setters; the schema still marks them read-only on update, so
  ''' changes matter only before the first save.
  ''' </summary>
  Public Overloads Overridable Property CustomerActivityId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.CustomerActivityId
    Get
      Return CType(Getter("CustomerActivityId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("CustomerActivityId", Value)
    End Set
  End Property

  Public Overloads Overridable Property ProductId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.ProductId
    Get
      Return CType(Getter("ProductId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("ProductId", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit and concurrency properties below have no setter and expose whatever value the base
  ''' class holds under each name.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.AddedOn
    Get
      Return CType(Getter("AddedOn"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property

  ''' <summary>
  ''' Returns the parent product that the ProductInfo relationship in the schema resolves, or
  ''' Nothing if the base Getter holds no value.
  ''' </summary>
  Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.ProductInfo
    Get
      Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
    End Get
  End Property

  Public Overridable ReadOnly Property ProductName() As String Implements CALNENIX.API.CustomerInfo.ICustomerActivityProduct.ProductName
    Get
      Return _ProductName
    End Get
  End Property


#End Region

#Region " Public Methods "

#End Region

#Region " Boilerplate "

  ''' <summary>
  ''' Returns the bindable properties of the resolved item type, ordered by the names listed below;
  ''' ProductInfo and ProductName are not in the list.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    Dim FilterAttributes() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
    ' VB array bounds are upper limits, so FilterProperties(6) gives seven slots, indexes 0
    ' through 6, one for each name assigned below.
    Dim FilterProperties(6) As String
    FilterProperties(0) = "CustomerActivityId"
    FilterProperties(1) = "ProductId"
    FilterProperties(2) = "AddedBy"
    FilterProperties(3) = "AddedOn"
    FilterProperties(4) = "ChangedBy"
    FilterProperties(5) = "ChangedOn"
    FilterProperties(6) = "ConcurrencyId"
    Return Global.App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerActivityProduct)), FilterAttributes).Sort(FilterProperties)

  End Function

#End Region

End Class


End Namespace
