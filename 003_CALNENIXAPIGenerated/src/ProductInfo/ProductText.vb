' Defines a collection of product text records and the record type itself, both built on the
' business object framework. The list's InitializeSchema describes the PRODUCT_TEXT table column
' by column, and each item's schema-backed properties read and write those columns by name through
' Getter and Setter. InitializeSchema reads the list interface that InitializeClass stores, so it
' depends on InitializeClass having run first. Fill narrows the inherited filter to the two key
' columns before loading. Both classes expose PropertyDescriptors so data binding sees a fixed
' property order. RelatedProductId is the only item value kept in a field rather than in the
' schema.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports [Global]


Namespace ProductInfo
  '''--------------------------------------------------------------------------------------------------
  ''' <summary>
  ''' A collection of ProductText objects.
  ''' </summary>
  '''--------------------------------------------------------------------------------------------------
  <Global.System.Serializable(),
  Description("A collection of ProductText objects."),
  ListBindable(True),
  Bindable(True)>
  Public Class ProductTextList
    Inherits BusinessObjectCollection
    Implements API.ProductInfo.IProductTextList

#Region "Constructors"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New()
      MyBase.New()
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="OrgId">A String representing the Organization ID</param>
    ''' <param name="OrgUnitId">A String representing the Organizational Unit Id</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, _
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="Name">The name of the collection to be contructed (not used here.)</param>
    ''' <param name="ParentObject">The parent object to which this collection belongs.</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As IBusinessObject)
      ' The Name passed here is kept, because InitializeClass assigns the default name only when
      ' Name is empty.
      MyBase.New(Name, ParentObject)
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="info">The SerializationInfo object containing the serialized object data.</param>
    ''' <param name="context">The destination where the object is being deserializing to.</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' The runtime formatter calls this when the collection is deserialized; it forwards to the
      ' base so the base restores the serialized state.
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Overrides"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes the object.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()
      ' A name supplied by a constructor is kept; only an empty name falls back to the default
      ' list name.
      If Name.Length = 0 Then
        Name = "ProductTextList"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
      ' InitializeSchema reads this interface again, and its full name becomes the schema name.
      Me._ListInterface = GetType(IProductTextList)
      ' The concrete list type is looked up from the interface through App, so it is whatever App
      ' maps IProductTextList to, not this class by fixed reference.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IProductText)
      ' The item type is resolved the same way; the list's PropertyDescriptors also resolves
      ' IProductText through App, so both agree on the item class.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Accessors"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Accessor.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IProductText Implements API.ProductInfo.IProductTextList.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing; for a list of 3 items, indexes
        ' 0 to 2 return items, while 3 or -1 return Nothing.
        If nIndex >= 0 And nIndex < MyBase.Items.Count Then
          Item = MyBase.Item(nIndex)
        Else
          Item = Nothing
        End If
      End Get
    End Property

#End Region

#Region "Methods"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fill method.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal ProductTextId As Long, _
                                          ByVal Language As String)
      ' The filter is reset before the two conditions are added, so values from a previous call
      ' are not combined with these.
      Me.Filter.Reset()
      ' ProductTextId and Language are the schema's key positions 1 and 2, so this filter targets
      ' one keyed text, e.g. id 42 in a single language.
      Me.Filter.Add("ProductTextId", ProductTextId)
      Me.Filter.Add("Language", Language)
      ' Calls the parameterless Fill overload inherited from the base, after the filter has been
      ' set.
      Fill()
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Add method.
    ''' </summary>
    ''' <param name="Item">The IProductText to be added</param>
    '''--------------------------------------------------------------------------------------------------
    Public Overloads Function Add(ByVal Item As IProductText) As Integer Implements API.ProductInfo.IProductTextList.Add
      MyBase.Add(Item)
      ' Returns the new item's position, assuming the base appends at the end: adding to a list of
      ' 2 items makes Count 3, so 2 is returned.
      Return Me.Count - 1
    End Function

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' AddNew method.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Overloads Function AddNew() As IProductText Implements API.ProductInfo.IProductTextList.AddNew
      ' Returns the base AddNew result typed as IProductText.
      Return MyBase.AddNew
    End Function


    ''' <summary>
    ''' Builds an item through BaseCreateNew instead of the base AddNew, then marks it as new.
    ''' </summary>
    Public Overloads Function CreateNew() As IProductText Implements IProductTextList.CreateNew
      Dim Bo As IBusinessObject = MyBase.BaseCreateNew()
      ' The flag is set before returning, so callers always receive an object already marked as
      ' new.
      Bo.IsNewObjectFlag = True
      Return Bo
    End Function

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Remove method.
    ''' </summary>
    ''' <param name="Item">The IProductText being removed</param>
    '''--------------------------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As IProductText) Implements API.ProductInfo.IProductTextList.Remove
      MyBase.Remove(Item)
    End Sub

    Public Overridable Overloads Function CreateText(ByVal Text As String, _
                                                     ByVal TextType As String, _
                                                     Optional ByVal TextId As Long = 0) As IProductText Implements API.ProductInfo.IProductTextList.CreateText
      Throw New NotImplementedException(" CreateText is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Overloads Function CreateText(ByVal Text As String, _
                                                     ByVal TextType As String, _
                                                     ByVal Language As String, _
                                                     Optional ByVal TextId As Long = 0) As IProductText Implements API.ProductInfo.IProductTextList.CreateText
      Throw New NotImplementedException(" CreateText is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function RemoveText(ByVal TextId As Long) As Boolean Implements API.ProductInfo.IProductTextList.RemoveText
      Throw New NotImplementedException(" RemoveText is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Overloads Function CreateText(ByVal RelatedProductId As Long, _
                                           ByVal Text As String, _
                                           ByVal TextType As String, _
                                           Optional ByVal TextId As Long = 0) As IProductText Implements API.ProductInfo.IProductTextList.CreateText
      Throw New NotImplementedException(" CreateText is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Overloads Function CreateText(ByVal RelatedProductId As Long, _
                                           ByVal Text As String, _
                                           ByVal TextType As String, _
                                           ByVal Language As String, _
                                           Optional ByVal TextId As Long = 0) As IProductText Implements API.ProductInfo.IProductTextList.CreateText
      Throw New NotImplementedException(" CreateText is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region "Parts"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes the collection's schema.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

      ' A fresh schema is built on each call and registered only at the end through Schemas.Add.
      Dim Sch As ISchema = New Schema()

      ' Uses the full name of the list interface, which InitializeClass stored in _ListInterface.
      Sch.Name = Me._ListInterface.FullName
      Sch.ItemCaption = "Product Text"
      ' The properties below map to columns of the PRODUCT_TEXT table, which is declared as a
      ' table object.
      Sch.TableName = "PRODUCT_TEXT"
      Sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Product Text Id
      Dim PropInfo1 As New LongValuePropertyInfo()
      With PropInfo1
        .Name = "ProductTextId"
        .ColumnName = "PRODUCT_TEXT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Product Text ID"
        .Description = "This value property displays the product text ID."
        .IsValueType = True
        ' The id is flagged as auto-numbered and generated upfront, so callers don't supply it;
        ' this matches the read-only access modifier below.
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        ' Once a row exists its key can't be changed on update; the same read-only-on-update rule
        ' is applied to ProductId, TextTypeCode and Language.
        .IsReadOnly.OnUpdate = True
        ' First part of the composite key; Language holds key position 2.
        .KeyPosition = 1
        .MinValue = 0
        ' The range is 0 to 999999999999 (twelve nines), well inside Long's range; ProductId and
        ' ConcurrencyId use the same limits.
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "NUMERIC_ID"
      End With
      Sch.Add(PropInfo1)

      'Product Id
      Dim PropInfo2 As New LongValuePropertyInfo()
      With PropInfo2
        .Name = "ProductId"
        ' ProductId is the column that the Product and WebControlInfo relationships below join on.
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "NUMERIC_ID"
      End With
      Sch.Add(PropInfo2)


      'Text
      Dim PropInfo3 As New StringValuePropertyInfo()
      With PropInfo3
        .Name = "Text"
        .ColumnName = "TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Product Text"
        .Description = "The value property displays the product text."
        .IsValueType = True
        .IsRequired = True
        ' Text has no MaxLength set, unlike the two user id columns, which are limited to 20
        ' characters.
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "varchar"
      End With
      Sch.Add(PropInfo3)

      '  UserIdProperty(Added By)
      Dim PropInfo4 As New StringValuePropertyInfo()
      With PropInfo4
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        ' At most 20 characters, stored under the UPPER capitalization rule; ChangedBy uses the
        ' same length and rule.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UPPER
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "USER_ID"
      End With
      Sch.Add(PropInfo4)

      ' Created Date
      Dim PropInfo5 As New DateValuePropertyInfo()
      With PropInfo5
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        ' Neither AddedOn nor ChangedOn is marked required, unlike AddedBy.
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "datetime"
      End With
      Sch.Add(PropInfo5)

      '  UserIdProperty(ChangedBy)
      Dim PropInfo6 As New StringValuePropertyInfo()
      With PropInfo6
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        ' Unlike AddedBy, ChangedBy isn't marked required, so it may be empty.
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UPPER
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "USER_ID"
      End With
      Sch.Add(PropInfo6)

      ' Modified Date
      Dim PropInfo7 As New DateValuePropertyInfo()
      With PropInfo7
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        .TypeRef = "datetime"
      End With
      Sch.Add(PropInfo7)

      'ConcurrencyId
      Dim PropInfo8 As New LongValuePropertyInfo()

      With PropInfo8
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        ' The concurrency id has its own CONCURRENCY_ID type reference; the item class exposes it
        ' read-only.
        .TypeRef = "CONCURRENCY_ID"
      End With
      Sch.Add(PropInfo8)

      'Text Type Code
      Dim PropInfo9 As New CodePropertyInfo()
      With PropInfo9
        .Name = "TextTypeCode"
        .ColumnName = "TEXT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        ' Code properties use AppCode as their type instead of a primitive; the item's
        ' TextTypeCode property exposes the value as ICode.
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Text Type"
        .Description = "This code property displays the Text Type code."
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
        ' These two parameters select the code list that backs this property: subsystem ORD and
        ' type TEXT_TYPE.
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "TEXT_TYPE", False))
      End With
      Sch.Add(PropInfo9)

      'Language
      Dim PropInfo10 As New CodePropertyInfo()
      With PropInfo10
        .Name = "Language"
        .ColumnName = "LANGUAGE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        ' Language uses AppLanguage as its type and takes no code parameters, unlike TextTypeCode.
        .Type = GetType(CALNENIX.API.Core.AppLanguage)
        .Caption = "Language"
        .Description = "This code property displays the Language."
        ' Second key position, pairing with ProductTextId; Fill filters on exactly these two
        ' properties.
        .KeyPosition = 2
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
      End With
      Sch.Add(PropInfo10)

      'Product
      Dim PropInfo14 As New ListPropertyInfo()
      With PropInfo14
        .Name = "Product"
        .Type = GetType(API.ProductInfo.IProduct)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Product"
        .Description = "This list property displays the product."
        .IsValueType = False
        ' The relationship targets the IProducts collection, with MinOccurs 0 and MaxOccurs 1, so
        ' an item links to at most one product or to none.
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Joins this item's ProductId to the product's ProductId; the propagation flags combine
        ' UpdateChild and InsertChild with a bitwise Or.
        .Relationship.Add(New RelationshipPair("ProductId", _
                                               "ProductId", _
                                               True, _
                                                ValuePropogationFlags.UpdateChild Or _
                                                ValuePropogationFlags.InsertChild))
        ' A composite relationship; WebControlInfo below is configured the same way, against
        ' IProductWebControls.
        .Relationship.RelationshipType = RelationshipTypeEnum.Composite
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
      End With
      Sch.Add(PropInfo14)

      'Web Control
      Dim PropInfo18 As New ListPropertyInfo()
      With PropInfo18
        .Name = "WebControlInfo"
        .Type = GetType(API.ProductInfo.IProductWebControl)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "WebControlInfo"
        .Description = "This list property displays information about the Web control."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProductWebControls)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", _
                                               "ProductId", _
                                               True, _
                                                ValuePropogationFlags.UpdateChild Or _
                                                ValuePropogationFlags.InsertChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composite
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
      End With
      Sch.Add(PropInfo18)

      'Related Product Id
      Dim PropInfo19 As New LongValuePropertyInfo()
      ' RelatedProductId has no ColumnName, which matches its transient description; the item
      ' keeps it in a field instead of going through Getter and Setter.
      With PropInfo19
        .Name = "RelatedProductId"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Related Product Id"
        .Description = "This transient property displays the related product's ID."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.READ_ONLY
      End With
      Sch.Add(PropInfo19)

      ' The schema is registered only after every property has been added to it.
      Schemas.Add(Sch)

    End Sub

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Resolves the concrete item type for IProductText through App, the same mapping
      ' InitializeClass used for _ItemType.
      Dim type As Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductText))
      ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
      ' resolved type be found as well.
      Dim mi As Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' When no such method exists, standard TypeDescriptor reflection supplies the type's
        ' properties in its default order.
        Return TypeDescriptor.GetProperties(type)
      End If
      ' The method is static, so Invoke gets no target and no arguments; its Object result is
      ' converted to PropertyDescriptorCollection on return.
      Return mi.Invoke(Nothing, Nothing)
    End Function

#End Region

  End Class


  ''' <summary>
  ''' A single product text row; its schema-backed properties read and write by name, so each name
  ''' string must match a Name in ProductTextList's schema.
  ''' </summary>
  <Global.System.Serializable(),
  Global.System.ComponentModel.Description("Product Text")>
  Public Class ProductText
    Inherits BusinessObject
    Implements API.ProductInfo.IProductText

#Region "Constructors"
    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New()
      MyBase.New()
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="Container">The collection where the object is contained.</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row; the two-argument constructor below supplies a DataRow for items
      ' built from loaded data.
      MyBase.New(Container, Nothing)
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="Container">The collection where the object is contained.</param>
    ''' <param name="Row">The data row used to initialize the object.</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                   ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="Schema">The schema object defining the object properties.</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="info">The SerializationInfo object containing the serialized object data.</param>
    ''' <param name="context">The destination where the object is being deserializing to.</param>
    '''--------------------------------------------------------------------------------------------------
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Overrides "

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' ContainerType property.
    ''' </summary>
    ''' <value>Returns the type of the containing collection.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Ties the item to ProductTextList, the class whose InitializeSchema defines the
        ' properties read below.
        Return GetType(ProductTextList)
      End Get
    End Property

#End Region

#Region "Accessors"

    ''' <summary>
    ''' Backing field for RelatedProductId, kept outside the schema values; Friend lets code in the
    ''' same assembly set it directly.
    ''' </summary>
    Friend _RelatedProductId As Long

#Region "Primative Properties"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the product text ID.
    ''' </summary>
    ''' <value>A value of type Long.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Property ProductTextId() As Long Implements API.ProductInfo.IProductText.ProductTextId
      Get
        ' Getter returns the stored schema value by name, and it is converted to Long on return.
        Return Getter("ProductTextId")
      End Get
      Set(ByVal Value As Long)
        ' Setter is keyed by the schema property name, which the schema marks read-only on update
        ' and auto-numbered.
        Setter("ProductTextId", Value)
      End Set
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the product ID.
    ''' </summary>
    ''' <value>A value of type Long.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Property ProductId() As Long Implements API.ProductInfo.IProductText.ProductId
      Get
        Return Getter("ProductId")
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This code property displays the Text Type code.
    ''' </summary>
    ''' <value>A value of type ICode.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Property TextTypeCode() As Core.ICode Implements API.ProductInfo.IProductText.TextTypeCode
      Get
        Return Getter("TextTypeCode")
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("TextTypeCode", Value)
      End Set
    End Property


    Public Property TextTypeCodeString As String Implements API.ProductInfo.IProductText.TextTypeCodeString
      Get
        ' Reads the same TextTypeCode schema value as the TextTypeCode property, passing True as
        ' Getter's second argument, and returns the result as a String.
        Return Getter("TextTypeCode", True)
      End Get
      Set(ByVal value As String)
        ' Looks the string up in the code list reached from the current TextTypeCode, converts the
        ' entry with ToCodeObject, and assigns it through TextTypeCode so the ordinary Setter path
        ' applies.
        TextTypeCode = TextTypeCode.List(value).ToCodeObject
      End Set
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' The value property displays the product text.
    ''' </summary>
    ''' <value>A value of type String.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Property Text() As String Implements API.ProductInfo.IProductText.Text
      Get
        Return Getter("Text")
      End Get
      Set(ByVal Value As String)
        Setter("Text", Value)
      End Set
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the name of the person who created the record.
    ''' </summary>
    ''' <value>A value of type String.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property AddedBy() As String Implements API.ProductInfo.IProductText.AddedBy
      Get
        ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters on this class,
        ' matching their READ_ONLY access in the schema.
        Return Getter("AddedBy")
      End Get
    End Property


    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the date the record was created.
    ''' </summary>
    ''' <value>A value of type Date.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.ProductInfo.IProductText.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the name of the person who last modified the record.
    ''' </summary>
    ''' <value>A value of type String.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.ProductInfo.IProductText.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the date the record was last modified.
    ''' </summary>
    ''' <value>A value of type Date.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements API.ProductInfo.IProductText.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This value property displays the concurrency ID.
    ''' </summary>
    ''' <value>A value of type Long.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.ProductInfo.IProductText.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property


    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This code property displays the Language.
    ''' </summary>
    ''' <value>A value of type ICode.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Property Language() As Core.ICode Implements API.ProductInfo.IProductText.Language
      Get
        Return Getter("Language")
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("Language", Value)
      End Set
    End Property


    Public Property LanguageString As String Implements API.ProductInfo.IProductText.LanguageString
      Get
        ' Reads the same Language schema value as the Language property, passing True as Getter's
        ' second argument.
        Return Getter("Language", True)
      End Get
      Set(ByVal value As String)
        ' Uses the same pattern as TextTypeCodeString, looking the string up in the current
        ' Language's list and assigning through Language.
        Language = Language.List(value).ToCodeObject
      End Set
    End Property
#End Region

#Region "List Properties"

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This list property displays the product.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property Product() As API.ProductInfo.IProduct Implements API.ProductInfo.IProductText.Product
      Get
        ' Read through Getter by the relationship name; the schema links at most one product,
        ' matched on ProductId.
        Return Getter("Product")
      End Get
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This list property displays information about the Web control.
    ''' </summary>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable ReadOnly Property WebControlInfo() As API.ProductInfo.IProductWebControl Implements API.ProductInfo.IProductText.WebControlInfo
      Get
        ' Read through Getter by the relationship name; the schema links at most one web control
        ' entry, matched on ProductId.
        Return Getter("WebControlInfo")
      End Get
    End Property

    '''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This transient property displays the related product's ID.
    ''' </summary>
    ''' <value>A value of type Long.</value>
    '''--------------------------------------------------------------------------------------------------
    Public Overridable Property RelatedProductId() As Long Implements API.ProductInfo.IProductText.RelatedProductId
      Get
        ' Returns the field value, which is not loaded from or saved to PRODUCT_TEXT because the
        ' schema gives this property no column.
        Return _RelatedProductId
      End Get
      Set(ByVal Value As Long)
        _RelatedProductId = Value
      End Set
    End Property


#End Region

#End Region

#Region "Parts"

    ''' <summary>
    ''' Shadows hides any base PropertyDescriptors; the list's PropertyDescriptors finds a method of
    ''' this name by reflection on the resolved item type.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Ten names in indexes 0 to 9 fix the binding order: key, product id, text type, text, the
      ' four audit fields, concurrency id, then language.
      Dim properties(0 To 9) As String
      Dim attributes(0 To 0) As Attribute
      properties(0) = "ProductTextId"
      properties(1) = "ProductId"
      properties(2) = "TextTypeCode"
      properties(3) = "Text"
      properties(4) = "AddedBy"
      properties(5) = "AddedOn"
      properties(6) = "ChangedBy"
      properties(7) = "ChangedOn"
      properties(8) = "ConcurrencyId"
      properties(9) = "Language"

      ' The single attribute, BindableAttribute(True), is passed to App.TypeCache.GetProperties as
      ' its attributes argument.
      attributes(0) = New BindableAttribute(True)

      Dim pd As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductText)), attributes)
      ' PropertyDescriptorCollection.Sort places the named descriptors first, in the array's
      ' order, and any descriptors not named follow in the collection's default order.
      Return pd.Sort(properties)
    End Function

#End Region

  End Class
End Namespace
