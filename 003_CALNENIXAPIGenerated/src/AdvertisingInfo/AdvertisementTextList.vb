' Defines a bindable list of advertisement text records and the record type it holds, mapped to
' the ADV_ADVERTISEMENT_TEXT table. The list registers its list and item interfaces in
' InitializeClass and resolves the concrete types through App.GetAPITypeForInterface.
' InitializeSchema then describes every column, with its caption, limits and read-only rules.
' Fill(AdvertisementId) narrows the shared Filter to one advertisement and then runs the base
' load. Each record reads and writes its values through Getter and Setter, keyed by the same names
' the schema declares, so a rename must be made in both places.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AdvertisingInfo
#Region "Advertisement Text List"
  ''' <summary>
  ''' ListBindable and Bindable mark the list and its items as available to data-binding controls.
  ''' </summary>
  <Serializable(), Description("A collection of Advertisement Text objects"), ListBindable(True), Bindable(True)>
  Public Class AdvertisementTextList
    Inherits BusinessObjectCollection
    Implements IAdvertisementTextList

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, used together with the Serializable attribute to rebuild the
    ''' list from a SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Name is set only when it is empty, so a name that is already set, such as one from the
    ''' Name/ParentObject constructor, is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "AdvertisementTextList"
      CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
      _ListInterface = GetType(IAdvertisementTextList)
      ' The concrete list and item types come from the type registered for each interface, not
      ' from this class directly, so a substituted implementation is picked up.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAdvertisementText)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region " Collection Methods "

    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisementText Implements IAdvertisementTextList.Item
      Get
        ' An out-of-range index yields Nothing instead of an exception; with 3 items, index 3 or
        ' -1 returns Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return MyBase.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Reset runs before Add so that conditions left from an earlier query do not combine with the
    ''' new one, and only AdvertisementId limits the parameterless Fill that follows.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AdvertisementId As Long) Implements IAdvertisementTextList.Fill
      Filter.Reset()
      Filter.Add("AdvertisementId", AdvertisementId)
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IAdvertisementText) As Integer Implements IAdvertisementTextList.Add
      MyBase.Add(Item)
      ' Count - 1 is the new item's index when the base Add appends at the end; adding to a list
      ' of 2 items returns 2.
      Add = Count - 1
    End Function

    Public Overloads Function AddNew() As IAdvertisementText Implements IAdvertisementTextList.AddNew
      ' The base AddNew returns an untyped object, so it is cast to the item interface here.
      AddNew = CType(MyBase.AddNew, IAdvertisementText)
    End Function

    Public Overloads Function CreateNew() As IAdvertisementText Implements IAdvertisementTextList.CreateNew
      Dim Obj As IBusinessObject = BaseCreateNew()
      ' The object from BaseCreateNew is marked as new before it is returned as
      ' IAdvertisementText.
      Obj.IsNewObjectFlag = True
      CreateNew = Obj
    End Function

    Public Overloads Sub Remove(ByVal Item As IAdvertisementText) Implements IAdvertisementTextList.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

    Protected Overrides Sub InitializeSchema()

      ' One schema is built, named by the list interface's full name, and the property infos are
      ' added in the same order PropertyDescriptors sorts them.
      Dim scm As ISchema = New Schema
      scm.Name = Me._ListInterface.FullName
      scm.ItemCaption = "Advertisement Text"
      scm.TableName = "ADV_ADVERTISEMENT_TEXT"
      scm.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Begin Property Declaration
      Dim AdvertisementId As New LongValuePropertyInfo
      ' AdvertisementId is the first key column. It is read-only on update, so the key cannot
      ' change once saved, and it must lie between 0 and 999999999999.
      With AdvertisementId
        .Name = "AdvertisementId"
        .ColumnName = "ADVERTISEMENT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Advertisement ID"
        .Description = "This value property displays the advertisement ID."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      scm.Add(AdvertisementId)

      'Begin Property Declaration
      Dim AdvertisementText As New StringValuePropertyInfo
      ' The advertisement text is required and limited to 2000 characters, the same limit as
      ' SpecialInstructions.
      With AdvertisementText
        .Name = "AdvertisementText"
        .ColumnName = "ADVERTISEMENT_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Ad Text"
        .Description = "This value property displays the advertisement text."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .IsRequired = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "COMMENTS_LONG"
      End With
      scm.Add(AdvertisementText)

      'Begin Property Declaration
      Dim SpecialInstructions As New StringValuePropertyInfo
      With SpecialInstructions
        .Name = "SpecialInstructions"
        .ColumnName = "SPECIAL_INSTRUCTIONS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Special Instructions"
        .Description = "This value property displays any special instructions."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .IsRequired = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "COMMENTS_LONG"
      End With
      scm.Add(SpecialInstructions)

      'Begin Property Declaration
      Dim Comments As New StringValuePropertyInfo
      ' Comments is the one text column here that is neither required nor an audit field, and it
      ' allows only 255 characters.
      With Comments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      scm.Add(Comments)

      'Begin Property Declaration
      Dim AddedBy As New StringValuePropertyInfo
      ' AddedBy is stored in upper case and limited to 20 characters, matching ChangedBy.
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      scm.Add(AddedBy)

      'Begin Property Declaration
      Dim AddedOn As New DateValuePropertyInfo
      ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are optional, so a record
      ' that was never modified may have no values for them.
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      scm.Add(AddedOn)

      'Begin Property Declaration
      Dim ChangedBy As New StringValuePropertyInfo
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      scm.Add(ChangedBy)

      'Begin Property Declaration
      Dim ChangedOn As New DateValuePropertyInfo
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      scm.Add(ChangedOn)

      'Begin Property Declaration
      Dim ConcurrencyId As New LongValuePropertyInfo
      ' ConcurrencyId is required with a default of 0, and negative values are allowed down to
      ' -999999999999.
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True 'is this necessary? Yes it is, otherwise DataBind breaks
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      scm.Add(ConcurrencyId)

      ' The schema takes effect only once it is added to Schemas; the property infos above are not
      ' registered before this point.
      Schemas.Add(scm)

    End Sub

#Region "Foundation Object Catalog Methods - WARNING: DO NOT CHANGE"

    ''' <summary>
    ''' Resolves the registered item type and looks for a public static PropertyDescriptors method
    ''' on it, including inherited ones through FlattenHierarchy.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim t As Type = App.GetAPITypeForInterface(GetType(IAdvertisementText))
      Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public _
        Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' If the item type has no such method, this falls back to the plain component-model
        ' properties of the type, which come unsorted and unfiltered.
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' The method is static, so it is invoked with no target and no arguments; its Object
        ' result is returned as the descriptor collection.
        Return mi.Invoke(Nothing, Nothing)
      End If
    End Function

#End Region

  End Class
#End Region

#Region " Advertisement Text "
  ''' <summary>
  ''' A single advertisement text record. Its values live in the base BusinessObject and are reached
  ''' by property name.
  ''' </summary>
  <Serializable(), Description("Advertisement Text")>
  Public Class AdvertisementText
    Inherits BusinessObject
    Implements IAdvertisementText

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Builds the record from a container list and a DataRow, which is how loaded rows become
    ''' items; the container-only constructor passes Nothing for the row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Points back to the list type, so the base class can tell which collection holds this item.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(AdvertisementTextList)
      End Get
    End Property

#Region " Public Properties "

    Public Overridable Property AdvertisementId() As Long Implements IAdvertisementText.AdvertisementId
      Get
        ' The key string must equal the schema property Name "AdvertisementId"; a mismatch would
        ' leave the property unmapped.
        Return Getter("AdvertisementId")
      End Get
      Set(ByVal Value As Long)
        Setter("AdvertisementId", Value)
      End Set
    End Property

    Public Overridable Property AdvertisementText() As String Implements IAdvertisementText.AdvertisementText
      Get
        Return Getter("AdvertisementText")
      End Get
      Set(ByVal Value As String)
        Setter("AdvertisementText", Value)
      End Set
    End Property

    Public Overridable Property SpecialInstructions() As String Implements IAdvertisementText.SpecialInstructions
      Get
        Return Getter("SpecialInstructions")
      End Get
      Set(ByVal Value As String)
        Setter("SpecialInstructions", Value)
      End Set
    End Property

    Public Overridable Property Comments() As String Implements IAdvertisementText.Comments
      Get
        Return Getter("Comments")
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties have only a Getter. Callers cannot set them, which
    ''' matches the read-only access set in the schema.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisementText.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IAdvertisementText.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisementText.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IAdvertisementText.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    ''' <summary>
    ''' ConcurrencyId is exposed read-only, so callers cannot change it through this type.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAdvertisementText.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

#End Region

#Region "Foundation Object Catalog Methods - WARNING: DO NOT CHANGE"

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Fixes the display order of the descriptors to match the order in which the schema declares
      ' the columns.
      Dim orderBy As String() = {
        "AdvertisementId", "AdvertisementText", "SpecialInstructions", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"
      }

      ' The array bound is 0, so the array holds exactly one attribute.
      Dim attributes(0) As System.Attribute
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Only properties carrying Bindable(True) are returned; the descriptors are read for the
      ' registered type through App.TypeCache.
      Dim descriptions As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAdvertisementText)), attributes)

      ' Sort reorders the descriptors by the names in orderBy, so bound grids show AdvertisementId
      ' first and ConcurrencyId last.
      Return descriptions.Sort(orderBy)
    End Function

#End Region

  End Class
#End Region

End Namespace
