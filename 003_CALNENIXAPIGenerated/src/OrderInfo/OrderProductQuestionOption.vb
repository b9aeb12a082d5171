' Defines a strongly typed collection and item class for order product question option records
' stored in the ORD_PRODUCT_QUESTION_OPTION table, both built on the schema-driven BusinessObject
' base classes. The collection's InitializeClass records its name, namespace and the list and item
' interfaces with their resolved types. InitializeSchema then builds one Schema that maps each
' column, its limits and the parent link to an order product question, and registers it in
' Schemas. The item class reads each field through the base Getter and writes the editable ones
' through Setter, keyed by the same property names the schema declares, so the names in both
' places must match exactly. Static PropertyDescriptors methods on both classes supply ordered,
' bindable property descriptors for data binding, and the collection's version reaches the item
' type's method by reflection.
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Linq
Imports System.Collections.Generic
Imports System.Runtime.Serialization

Namespace OrderInfo

#Region "Collection"

''' <summary>
''' Typed wrapper over BusinessObjectCollection for IOrderProductQuestionOption items; the base
''' holds the items, Filter and Schemas, while this class narrows member types and supplies the
''' schema. The ListBindable and Bindable attributes expose it to list data binding.
''' </summary>
<Serializable(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726", Justification:="Template generated code"), _
    ComponentModel.ListBindable(True), _
    ComponentModel.Bindable(True), _
    ComponentModel.Description("A collection of Order Product Question Option objects")> _
Public Class OrderProductQuestionOptions
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderProductQuestionOptions

#Region "Construction and Initialization"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation-unit identifiers straight to the base constructor,
    ''' which keeps them for the collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named collection attached to a parent business object; a non-empty Name given here
    ''' survives InitializeClass, which substitutes the default only when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor used with the Serializable attribute; all state is restored by
    ''' the base from info.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initialize class field values specific to Schema
    ''' </summary>
    ''' <remarks>
    ''' At minimum, you must specify the CALNENIXNamespace in order to 
    ''' locate the Schema.
    ''' </remarks>
    Protected Overrides Sub InitializeClass()
        ' Name must not be Nothing here because Length is read directly; only an empty name is
        ' replaced by the default.
        If Me.Name.Length = 0 Then Name = "OrderProductQuestionOptions"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
        ' The list and item interfaces are fixed here, but the concrete types come from
        ' Global.App.GetAPITypeForInterface rather than being hard-coded, so whatever that lookup
        ' returns is what the base will instantiate.
        _ListInterface = GetType(API.OrderInfo.IOrderProductQuestionOptions)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.OrderInfo.IOrderProductQuestionOption)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Collection-specific Items"


    ''' <summary> 
    ''' Overload Item to provide strongly typed value
    ''' </summary> 
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderProductQuestionOption
        Get
            ' An out-of-range index yields Nothing instead of throwing; with three items, indexes
            ' 0 to 2 return items while -1 or 3 return Nothing. The non-short-circuit And is
            ' harmless because both comparisons are always safe to evaluate.
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderProductQuestionOption)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Replaces any previous filter conditions with a single condition on the id, passed as text
    ''' (42 becomes "42"), then loads through the parameterless Fill. Without Reset, conditions from
    ''' an earlier fill would still narrow the query.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderProductQuestionOptionId As Long)
        Filter.Reset()
        Filter.Add("OrderProductQuestionOptionId", CStr(OrderProductQuestionOptionId))
        Fill()
    End Sub

    ''' <summary>
    ''' The returned index is computed as Count - 1 after the add, which assumes the base appends at
    ''' the end; adding to a list of two items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.OrderInfo.IOrderProductQuestionOption) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Hides the base AddNew only to return the item interface instead of the untyped base result.
    ''' </summary>
    Public Shadows Function AddNew() As API.OrderInfo.IOrderProductQuestionOption
        Return CType(MyBase.AddNew(), API.OrderInfo.IOrderProductQuestionOption)
    End Function

    ''' <summary>
    ''' Builds the object through BaseCreateNew and sets IsNewObjectFlag before returning it, so
    ''' callers receive an object already marked as new rather than one loaded from a row.
    ''' </summary>
    Public Function CreateNew() As API.OrderInfo.IOrderProductQuestionOption
        Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, API.OrderInfo.IOrderProductQuestionOption)
    End Function


    ''' <summary>
    ''' Typed overload that forwards to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(Item As API.OrderInfo.IOrderProductQuestionOption)
        MyBase.Remove(Item)
    End Sub

#End Region


    ''' <summary>
    ''' Initialize schema collection
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' The schema is named after the list interface's full name, so InitializeClass must have set
      ' _ListInterface before this runs; the table name ties every column below to
      ' ORD_PRODUCT_QUESTION_OPTION.
      Dim Schema As ISchema = New Core.Schema With { _
         .Name = Me._ListInterface.FullName, _
         .ItemCaption = "Order Product Question Option", _
         .TableName = "ORD_PRODUCT_QUESTION_OPTION", _
         .DatabaseObjectType = DatabaseObjectTypeEnum.Table _
         }

      ' One variable is reused for every value property; each instance is added to the schema
      ' before the variable is reassigned, so each Schema.Add must stay directly after its
      ' definition.
      Dim valProp As ValuePropertyInfo

      'Value properties

      valProp = New LongValuePropertyInfo _
       With {.Name = "OrderProductQuestionOptionId", _
             .ColumnName = "ORD_PRODUCT_QUESTION_OPTION_ID", _
             .Type = GetType(Long), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Order Product Question Option Id", _
             .Description = "This value property displays the Order Product Question Option Id.", _
             .IsValueType = True, _
             .IsAutoNumbered = True, _
             .IsNumberGeneratedUpfront = True, _
             .IsRequired = True, _
             .KeyPosition = 1, _
             .MinValue = 0L, _
             .MaxValue = 999999999999L, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "BIGINT"}

      ' The option id is the single key column (KeyPosition 1), auto-numbered with the number
      ' generated upfront, and limited to 0 through 999999999999.
      Schema.Add(valProp)

      ' Id of the parent question, with the same 0 to 999999999999 range as the key but not
      ' required; the parent relationship below matches on this name.
      valProp = New LongValuePropertyInfo _
       With {.Name = "OrderProductQuestionId", _
             .ColumnName = "ORD_PRODUCT_QUESTION_ID", _
             .Type = GetType(Long), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Order Product Question Id", _
             .Description = "This value property displays the Order Product Question Id.", _
             .IsValueType = True, _
             .MinValue = 0L, _
             .MaxValue = 999999999999L, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "BIGINT"}

      Schema.Add(valProp)

      ' Optional free text of at most 50 characters.
      valProp = New StringValuePropertyInfo _
       With {.Name = "PrefixText", _
             .ColumnName = "PREFIX_TEXT", _
             .Type = GetType(String), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Prefix Text", _
             .Description = "This value property displays the Prefix Text.", _
             .IsValueType = True, _
             .MaxLength = 50, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "varchar"}

      Schema.Add(valProp)

      ' Required integer limited to 0 through 99999; its TypeRef names a domain, SORT_ORDER,
      ' rather than a plain SQL type.
      valProp = New IntegerValuePropertyInfo _
       With {.Name = "SortOrder", _
             .ColumnName = "SORT_ORDER", _
             .Type = GetType(Integer), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Sort Order", _
             .Description = "This value property displays the Sort Order.", _
             .IsValueType = True, _
             .IsRequired = True, _
             .MinValue = 0, _
             .MaxValue = 99999, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "SORT_ORDER"}

      Schema.Add(valProp)

      ' Defaults to False when no value is supplied; stored through the YES_NO domain.
      valProp = New BooleanValuePropertyInfo _
       With {.Name = "DefaultFlag", _
             .ColumnName = "DEFAULT_FLAG", _
             .Type = GetType(Boolean), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Default", _
             .Description = "This value property allows for the setting of the Default flag.", _
             .IsValueType = True, _
             .DefaultValue = False, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "YES_NO"}

      Schema.Add(valProp)

      ' Required length limit in the range 0 to 999999999999, loaded with LoadBeforeIdentity
      ' priority like the audit and concurrency columns.
      valProp = New LongValuePropertyInfo _
       With {.Name = "AllowedTextLength", _
             .ColumnName = "ALLOWED_TEXT_LENGTH", _
             .Type = GetType(Long), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Allowed Text Length", _
             .Description = "This value property displays the Allowed Text Length.", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.LoadBeforeIdentity, _
             .MinValue = 0L, _
             .MaxValue = 999999999999L, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "numeric"}

      Schema.Add(valProp)

      ' Optional text of at most 80 characters.
      valProp = New StringValuePropertyInfo _
       With {.Name = "ResponseValue", _
             .ColumnName = "RESPONSE_VALUE", _
             .Type = GetType(String), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Response Value", _
             .Description = "This value property displays the Response Value.", _
             .IsValueType = True, _
             .MaxLength = 80, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "varchar"}

      Schema.Add(valProp)

      ' Required creator column of at most 20 characters, forced to uppercase and stored through
      ' the USER_ID domain.
      valProp = New StringValuePropertyInfo _
       With {.Name = "AddedBy", _
             .ColumnName = "ADDOPER", _
             .Type = GetType(String), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Added By", _
             .Description = "This value property displays the name of the person who created the record.", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.LoadBeforeIdentity, _
             .MaxLength = 20, _
             .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "USER_ID"}

      Schema.Add(valProp)

      ' Date.Today.Date is evaluated when InitializeSchema runs, so the default is the day the
      ' schema was built; a schema built before midnight still supplies that earlier date later.
      valProp = New DateValuePropertyInfo _
       With {.Name = "AddedOn", _
             .ColumnName = "ADDDATE", _
             .Type = GetType(Date), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Added On", _
             .Description = "This value property displays the date the record was added.", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.LoadBeforeIdentity, _
             .DefaultValue = Date.Today.Date, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "datetime"}

      Schema.Add(valProp)

      ' Same shape as AddedBy except that it is not required, since a record that has never
      ' changed has no modifier.
      valProp = New StringValuePropertyInfo _
       With {.Name = "ChangedBy", _
             .ColumnName = "MODOPER", _
             .Type = GetType(String), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Changed By", _
             .Description = "This value property displays the name of the person who last modified the record.", _
             .IsValueType = True, _
             .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.LoadBeforeIdentity, _
             .MaxLength = 20, _
             .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "USER_ID"}

      Schema.Add(valProp)

      ' Unlike AddedOn, it has neither a default nor a required setting.
      valProp = New DateValuePropertyInfo _
       With {.Name = "ChangedOn", _
             .ColumnName = "MODDATE", _
             .Type = GetType(Date), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Changed On", _
             .Description = "This value property displays the date the record was last modified.", _
             .IsValueType = True, _
             .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.LoadBeforeIdentity, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "datetime"}

      Schema.Add(valProp)

      ' Required, defaults to 0, and unlike the id columns it allows negatives, spanning
      ' -999999999999 through 999999999999.
      valProp = New LongValuePropertyInfo _
       With {.Name = "ConcurrencyId", _
             .ColumnName = "CONCURRENCY_ID", _
             .Type = GetType(Long), _
             .PropertyType = Enumerations.PropertyTypeEnum.Normal, _
             .Caption = "Concurrency Id", _
             .Description = "This value property displays the concurrency ID.", _
             .IsValueType = True, _
             .IsRequired = True, _
             .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.LoadBeforeIdentity, _
             .DefaultValue = 0, _
             .MinValue = -999999999999L, _
             .MaxValue = 999999999999L, _
             .AccessModifier = Enumerations.AccessModifiers.ReadOnly, _
             .TypeRef = "CONCURRENCY_ID"}

      Schema.Add(valProp)

      'Object properties

      Dim objProp As New ListPropertyInfo
      ' Describes the parent link as an object property rather than a column, typed as the
      ' question interface and marked ParentObject.
      With objProp
        .Name = "OrderProductQuestionInfo"
        .Type = GetType(API.OrderInfo.IOrderProductQuestion)
        .PropertyType = Enumerations.PropertyTypeEnum.ParentObject
        .Caption = "Order Product Question Info"
        .Description = "This list property displays the Order Product Question Information."
        .IsValueType = False
        ' The target collection interface tells the relationship which collection type holds the
        ' parent question.
        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderProductQuestions)
        ' MinOccurs 0 and MaxOccurs 1 allow no parent or exactly one.
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Joins this object's OrderProductQuestionId to the target's OrderProductQuestionId, with
        ' propagation flags set to All.
        .Relationship.Add(New RelationshipPair("OrderProductQuestionId", "OrderProductQuestionId", True, Enumerations.ValuePropogationFlags.All))
        ' Bidirectional, so the relationship is declared as navigable from both the option and the
        ' question.
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Bidirectional
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With

      ' Added after all value properties, so the object property follows them in this schema.
      Schema.Add(objProp)

      ' Registers the finished schema only after every property has been added to it.
      Schemas.Add(Schema)

    End Sub

#Region "Database Access"

#End Region

#Region "Enhanced Data Binding Support"

    ''' <summary>
    ''' Resolves the item's type through GetAPITypeForInterface, then looks for a public static
    ''' PropertyDescriptors method on it, including inherited ones through FlattenHierarchy.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderProductQuestionOption))
      Dim mi As MethodInfo = APIType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      ' When the resolved type has no such method, falls back to the standard TypeDescriptor list,
      ' which is neither filtered nor ordered like the item's own version.
      If mi Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(APIType)
      End If
      ' Invoked with a Nothing target and no arguments because the method found is static and
      ' parameterless.
      Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

  End Class ' OrderProductQuestionOptions

#End Region

#Region "Object"

  ''' <summary>
  ''' Order Product Question Option business object
  ''' </summary>
  <Serializable(), _
     System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2240", Justification:="Template generated code"), _
     System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2218", Justification:="Template generated code"), _
     System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA1062", Justification:="Parameters validated by Framework"), _
     ComponentModel.Description("Order Product Question Option")> _
  Public Class OrderProductQuestionOption
    Inherits BusinessObject
    Implements API.OrderInfo.IOrderProductQuestionOption

#Region "Construction and Initialization"

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the new item to a container without a data row, so its values start from the schema
    ''' rather than from loaded data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches the item to a container and passes the row the base reads its values from.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates a standalone item from an explicit schema instead of a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the base restores all state from info.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Points the base at the collection class that holds this item type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(OrderProductQuestionOptions)
      End Get
    End Property

#End Region

#Region "Property Getters and Setters"

    ''' <summary>
    ''' Each property forwards to Getter and Setter by a string name that must equal the schema's
    ''' Name; CLng turns a Nothing result into 0.
    ''' </summary>
    <Description("This value property displays the Order Product Question Option Id.")> _
    Public Overridable Property OrderProductQuestionOptionId() As Long Implements API.OrderInfo.IOrderProductQuestionOption.OrderProductQuestionOptionId
      Get
        Return CLng(Getter("OrderProductQuestionOptionId"))
      End Get
      Set(ByVal Value As Long)
        Setter("OrderProductQuestionOptionId", Value)
      End Set
    End Property


    ''' <summary>
    ''' Holds the parent question's id; the relationship propagates values through this same name.
    ''' </summary>
    <Description("This value property displays the Order Product Question Id.")> _
    Public Overridable Property OrderProductQuestionId() As Long Implements API.OrderInfo.IOrderProductQuestionOption.OrderProductQuestionId
      Get
        Return CLng(Getter("OrderProductQuestionId"))
      End Get
      Set(ByVal Value As Long)
        Setter("OrderProductQuestionId", Value)
      End Set
    End Property


    ''' <summary>
    ''' CStr leaves a Nothing value as Nothing rather than an empty string.
    ''' </summary>
    <Description("This value property displays the Prefix Text.")> _
    Public Overridable Property PrefixText() As String Implements API.OrderInfo.IOrderProductQuestionOption.PrefixText
      Get
        Return CStr(Getter("PrefixText"))
      End Get
      Set(ByVal Value As String)
        Setter("PrefixText", Value)
      End Set
    End Property


    <Description("This value property displays the Sort Order.")> _
    Public Overridable Property SortOrder() As Integer Implements API.OrderInfo.IOrderProductQuestionOption.SortOrder
      Get
        Return CInt(Getter("SortOrder"))
      End Get
      Set(ByVal Value As Integer)
        Setter("SortOrder", Value)
      End Set
    End Property


    ''' <summary>
    ''' CBool turns a Nothing value into False, which matches the schema default.
    ''' </summary>
    <Description("This value property allows for the setting of the Default flag.")> _
    Public Overridable Property DefaultFlag() As Boolean Implements API.OrderInfo.IOrderProductQuestionOption.DefaultFlag
      Get
        Return CBool(Getter("DefaultFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("DefaultFlag", Value)
      End Set
    End Property


    <Description("This value property displays the Allowed Text Length.")> _
    Public Overridable Property AllowedTextLength() As Long Implements API.OrderInfo.IOrderProductQuestionOption.AllowedTextLength
      Get
        Return CLng(Getter("AllowedTextLength"))
      End Get
      Set(ByVal Value As Long)
        Setter("AllowedTextLength", Value)
      End Set
    End Property


    <Description("This value property displays the Response Value.")> _
    Public Overridable Property ResponseValue() As String Implements API.OrderInfo.IOrderProductQuestionOption.ResponseValue
      Get
        Return CStr(Getter("ResponseValue"))
      End Get
      Set(ByVal Value As String)
        Setter("ResponseValue", Value)
      End Set
    End Property


    ''' <summary>
    ''' Audit fields expose only a getter, so callers can read who created the record but cannot
    ''' assign it through this property.
    ''' </summary>
    <Description("This value property displays the name of the person who created the record.")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements API.OrderInfo.IOrderProductQuestionOption.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property


    ''' <summary>
    ''' CDate of Nothing gives the minimum Date value rather than failing.
    ''' </summary>
    <Description("This value property displays the date the record was added.")> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements API.OrderInfo.IOrderProductQuestionOption.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property


    <Description("This value property displays the name of the person who last modified the record.")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.OrderInfo.IOrderProductQuestionOption.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property


    <Description("This value property displays the date the record was last modified.")> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.OrderInfo.IOrderProductQuestionOption.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property


    ''' <summary>
    ''' Read-only here, exposing only what the base holds under the ConcurrencyId name.
    ''' </summary>
    <Description("This value property displays the concurrency ID.")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.OrderInfo.IOrderProductQuestionOption.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property


    ''' <summary>
    ''' Returns the parent question held under the schema's object property name; CType leaves a
    ''' missing parent as Nothing.
    ''' </summary>
    <Description("This list property displays the Order Product Question Information.")> _
    Public Overridable ReadOnly Property OrderProductQuestionInfo() As API.OrderInfo.IOrderProductQuestion Implements API.OrderInfo.IOrderProductQuestionOption.OrderProductQuestionInfo
      Get
        Return CType(Getter("OrderProductQuestionInfo"), API.OrderInfo.IOrderProductQuestion)
      End Get
    End Property


#End Region

#Region "Enhanced Data Binding Support"

    ''' <summary>
    ''' Builds the item's descriptors from the type returned by GetAPITypeForInterface, keeping only
    ''' Bindable(True) properties through Global.App.TypeCache.GetProperties.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Gives the display order for Sort; OrderProductQuestionInfo is absent, so if it is bindable
      ' it sorts after the listed names.
      Dim Props As String() = New String() {"OrderProductQuestionOptionId", "OrderProductQuestionId", "PrefixText", "SortOrder", "DefaultFlag", _
          "AllowedTextLength", "ResponseValue", "AddedBy", "AddedOn", "ChangedBy", _
          "ChangedOn", "ConcurrencyId"}
      ' An upper bound of 0 gives a one-element array, holding the single Bindable filter.
      Dim Attributes(0) As Attribute
      Attributes(0) = New ComponentModel.BindableAttribute(True)
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection
      pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderProductQuestionOption)), Attributes)
      ' PropertyDescriptorCollection.Sort returns a new collection with the named properties first
      ' in array order and any others alphabetically after them.
      Return pdc.Sort(Props)
    End Function


#End Region

  End Class ' OrderProductQuestionOption

#End Region

End Namespace
