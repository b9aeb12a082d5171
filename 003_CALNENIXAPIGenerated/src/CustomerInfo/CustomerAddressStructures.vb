' Provides a typed collection of customer address structure items on top of the framework's
' BusinessObjectCollection. InitializeClass names the collection and resolves the list and item
' interfaces to concrete API types through App. InitializeSchema then builds a description of the
' CUS_ADDRESS_STRUCTURE table from the resolved list interface's name. Fill(country, field) resets
' the shared Filter, keys it on the same two columns the schema marks as key, and loads through
' the parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' ICustomerAddressStructure and IBusinessObject around the base calls.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo

  ''' <summary>
  ''' Serializable works with the constructor taking SerializationInfo. Bindable and ListBindable
  ''' mark the collection for data binding.
  ''' </summary>
  <Serializable(),
   System.ComponentModel.Bindable(True),
   System.ComponentModel.ListBindable(True),
   System.ComponentModel.Description("A collection of CustomerAddressStructure objects.")>
  Public Class CustomerAddressStructures
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructures

#Region "Constructors"

    ''' <summary>
    ''' The parameterless constructor adds no setup of its own.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The organization and unit identifiers go to the base class unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A non-empty Name passed here survives initialization, because InitializeClass only fills in
    ''' a default when the name is blank.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor. The base class restores the state from info and
    ''' context.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "CustomerAddressStructures Initialization"

    ''' <summary>
    ''' Business initialization.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' The default name is used only when Name is empty, so a caller-supplied name is never
      ' overwritten.
      If Name.Length = 0 Then
        Name = "CustomerAddressStructures"
      End If

      ' The collection is tagged with the CustomerInfo namespace value from the framework
      ' enumeration.
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo

      _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
      ' The concrete list type is looked up through App from the interface rather than fixed here.
      ' The item type below and PropertyDescriptors use the same lookup, so all three stay
      ' consistent.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructure)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' This typed indexer shadows the base one. An index out of range returns Nothing instead of
    ''' throwing: with 3 items, indexes 0 to 2 return the cast item, while -1 or 3 return Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressStructure Implements API.CustomerInfo.ICustomerAddressStructures.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerAddressStructure)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Filter is shared collection state, so it is reset first; otherwise criteria from an earlier
    ''' Fill would stay. For example, Fill("US", "City") leaves exactly CountryCode = US and
    ''' FieldName = City before the parameterless Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(CountryCode As String, FieldName As String)
      Filter.Reset()
      Filter.Add("CountryCode", CountryCode)
      Filter.Add("FieldName", FieldName)
      Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1 taken after the base Add, which is the new item's position
    ''' when items are appended. Adding to a list of 4 returns 4.
    ''' </summary>
    Public Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerAddressStructure) As Integer
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' The base AddNew result is cast to the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressStructure
      Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerAddressStructure)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this takes the object from BaseCreateNew and sets IsNewObjectFlag itself
    ''' before returning the typed object.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressStructure
      Dim obj As IBusinessObject = BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return CType(obj, CALNENIX.API.CustomerInfo.ICustomerAddressStructure)
    End Function

    ''' <summary>
    ''' The item is cast to IBusinessObject so the base Remove can match it.
    ''' </summary>
    Public Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerAddressStructure)
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' This always throws NotImplementedException. Because it is Overridable, a derived class can
    ''' supply a working version.
    ''' </summary>
    Public Overridable Sub CreateDefaultStructure(countryCode As String)
      Throw New NotImplementedException(" CreateDefaultStructure is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
#End Region

#Region "Schema"

    ''' <summary>
    ''' One Schema is built for the CUS_ADDRESS_STRUCTURE table and registered in Schemas. Each
    ''' property info maps a property Name to a database ColumnName and carries its caption,
    ''' requiredness, length or range limits, and default.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim schemainfo As CALNENIX.API.Core.ISchema

      Dim CountryCodeProperty As StringValuePropertyInfo
      Dim FieldNameProperty As StringValuePropertyInfo
      Dim ActiveFlagProperty As BooleanValuePropertyInfo
      Dim CaptionProperty As StringValuePropertyInfo
      Dim LineNumberProperty As IntegerValuePropertyInfo
      Dim PositionProperty As IntegerValuePropertyInfo
      Dim DelimiterProperty As StringValuePropertyInfo
      Dim ScreenFlagProperty As BooleanValuePropertyInfo
      Dim LabelFlagProperty As BooleanValuePropertyInfo
      Dim RequiredFlagProperty As BooleanValuePropertyInfo
      Dim MaxLengthProperty As IntegerValuePropertyInfo
      Dim AddedByProperty As StringValuePropertyInfo
      Dim AddedOnProperty As DateValuePropertyInfo
      Dim ChangedByProperty As StringValuePropertyInfo
      Dim ChangedOnProperty As DateValuePropertyInfo
      Dim ConcurrencyIdProperty As LongValuePropertyInfo

      ' VB names are case-insensitive, so schemaInfo is the same variable declared above as
      ' schemainfo.
      schemaInfo = New CALNENIX.API.Core.Schema

      ' The schema name is read from _ListInterface, so InitializeClass must have set that field
      ' before this method runs.
      schemaInfo.Name = Me._ListInterface.FullName
      schemaInfo.ItemCaption = "Customer Address Structure"
      schemaInfo.TableName = "CUS_ADDRESS_STRUCTURE"
      schemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      ' CountryCode has KeyPosition 1 and FieldName has KeyPosition 2, making them a two-part key.
      ' This is the same pair that Fill filters on. Country codes are limited to 5 characters and
      ' uppercased.
      CountryCodeProperty = New StringValuePropertyInfo With
      {.Name = "CountryCode",
        .ColumnName = "COUNTRY_CODE",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Country",
        .Description = "This value property displays the country code.",
        .IsValueType = True,
        .IsRequired = True,
        .KeyPosition = 1,
        .MaxLength = 5,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "COUNTRY_CODE"}
      schemaInfo.Add(CountryCodeProperty)

      ' FieldName is required and limited to 30 characters. Unlike CountryCode, it has no
      ' capitalization rule.
      FieldNameProperty = New StringValuePropertyInfo With
      {.Name = "FieldName",
        .ColumnName = "FIELD_NAME",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Field Name",
        .Description = "This value property displays the field name.",
        .IsValueType = True,
        .IsRequired = True,
        .KeyPosition = 2,
        .MaxLength = 30,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "varchar"}
      schemaInfo.Add(FieldNameProperty)

      ' ActiveFlag is the only property marked for advanced search. It is also the only flag
      ' without a DefaultValue, while Screen, Label and Required default to False.
      ActiveFlagProperty = New BooleanValuePropertyInfo With
      {.Name = "ActiveFlag",
        .ColumnName = "ACTIVE_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Active",
        .Description = "This value property allows setting the Active flag.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "YES_NO",
        .IsAvailableforAdvancedSearch = True}
      schemaInfo.Add(ActiveFlagProperty)

      ' Caption is required and capped at 30 characters, the same limit as FieldName.
      CaptionProperty = New StringValuePropertyInfo With
      {.Name = "Caption",
        .ColumnName = "CAPTION",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Caption",
        .Description = "This value property displays the caption.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 30,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "varchar"}
      schemaInfo.Add(CaptionProperty)

      ' LineNumber and Position below share the same limits: a default of 0 and values from -99 to
      ' 99.
      LineNumberProperty = New IntegerValuePropertyInfo With
      {.Name = "LineNumber",
        .ColumnName = "LINE_NO",
        .Type = GetType(System.Int32),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Line",
        .Description = "This value property displays the line number.",
        .IsValueType = True,
        .DefaultValue = 0,
        .MinValue = -99,
        .MaxValue = 99,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "numeric"}
      schemaInfo.Add(LineNumberProperty)

      PositionProperty = New IntegerValuePropertyInfo With
      {.Name = "Position",
        .ColumnName = "POSITION",
        .Type = GetType(System.Int32),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Position",
        .Description = "This value property displays the position.",
        .IsValueType = True,
        .DefaultValue = 0,
        .MinValue = -99,
        .MaxValue = 99,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "numeric"}
      schemaInfo.Add(PositionProperty)

      ' Delimiter is optional and may hold at most 3 characters.
      DelimiterProperty = New StringValuePropertyInfo With
      {.Name = "Delimiter",
        .ColumnName = "DELIMITER",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Delimiter",
        .Description = "This value property displays the delimiter.",
        .IsValueType = True,
        .MaxLength = 3,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "varchar"}
      schemaInfo.Add(DelimiterProperty)

      ' ScreenFlag, LabelFlag and RequiredFlag all use the YES_NO type reference and default to
      ' False.
      ScreenFlagProperty = New BooleanValuePropertyInfo With
      {.Name = "ScreenFlag",
        .ColumnName = "SCREEN_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Screen",
        .Description = "This value property allows setting the Screen flag.",
        .IsValueType = True,
        .DefaultValue = False,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "YES_NO"}
      schemaInfo.Add(ScreenFlagProperty)

      LabelFlagProperty = New BooleanValuePropertyInfo With
      {.Name = "LabelFlag",
        .ColumnName = "LABEL_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Label",
        .Description = "This value property allows setting the Label flag.",
        .IsValueType = True,
        .DefaultValue = False,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "YES_NO"}
      schemaInfo.Add(LabelFlagProperty)

      RequiredFlagProperty = New BooleanValuePropertyInfo With
      {.Name = "RequiredFlag",
        .ColumnName = "REQUIRED_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Required",
        .Description = "This value property allows setting the Required flag.",
        .IsValueType = True,
        .DefaultValue = False,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "YES_NO"}
      schemaInfo.Add(RequiredFlagProperty)

      ' This MaxLength is a stored column value with a range of -999 to 999, default 0. It is
      ' separate from the MaxLength limits set on the string properties.
      MaxLengthProperty = New IntegerValuePropertyInfo With
      {.Name = "MaxLength",
        .ColumnName = "MAX_LENGTH",
        .Type = GetType(System.Int32),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Max Length",
        .Description = "This value property displays the maximum length.",
        .IsValueType = True,
        .DefaultValue = 0,
        .MinValue = -999,
        .MaxValue = 999,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "numeric"}
      schemaInfo.Add(MaxLengthProperty)

      ' Of the four audit columns (ADDOPER, ADDDATE, MODOPER, MODDATE), only AddedBy is required.
      ' Both user columns are uppercased and capped at 20 characters.
      AddedByProperty = New StringValuePropertyInfo With
      {.Name = "AddedBy",
        .ColumnName = "ADDOPER",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added by",
        .Description = "This value property displays the name of the person who added the record.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "USER_ID"}
      schemaInfo.Add(AddedByProperty)

      AddedOnProperty = New DateValuePropertyInfo With
      {.Name = "AddedOn",
        .ColumnName = "ADDDATE",
        .Type = GetType(System.DateTime),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added on",
        .Description = "This value property displays the date the record was added.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "datetime"}
      schemaInfo.Add(AddedOnProperty)

      ChangedByProperty = New StringValuePropertyInfo With
      {.Name = "ChangedBy",
        .ColumnName = "MODOPER",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Modified by",
        .Description = "This value property displays the name of the person who last modified the record.",
        .IsValueType = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "USER_ID"}
      schemaInfo.Add(ChangedByProperty)

      ChangedOnProperty = New DateValuePropertyInfo With
      {.Name = "ChangedOn",
        .ColumnName = "MODDATE",
        .Type = GetType(System.DateTime),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Modified on",
        .Description = "This value property displays the day the record was last modified.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "datetime"}
      schemaInfo.Add(ChangedOnProperty)

      ' The upper bound 999999999999 is larger than Int32 can hold, which is why this property
      ' uses LongValuePropertyInfo and Int64.
      ConcurrencyIdProperty = New LongValuePropertyInfo With
      {.Name = "ConcurrencyId",
        .ColumnName = "CONCURRENCY_ID",
        .Type = GetType(System.Int64),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Concurrency ID",
        .Description = "This value property displays the concurrency ID.",
        .IsValueType = True,
        .DefaultValue = 0,
        .MinValue = 0,
        .MaxValue = 999999999999,
        .AccessModifier = AccessModifiers.Friend,
        .TypeRef = "CONCURRENCY_ID"}
      schemaInfo.Add(ConcurrencyIdProperty)

      ' The schema is registered only after all sixteen properties have been added to it.
      Schemas.Add(schemaInfo)

    End Sub

#Region "Shared Methods"
    ''' <summary>
    ''' This shared method resolves the item type the same way InitializeClass does. It then looks
    ''' for a public static PropertyDescriptors, including inherited ones through FlattenHierarchy.
    ''' If none is found, it falls back to reflecting the type's properties.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim mi As MethodInfo
      Dim t As Type

      t = App.GetApiTypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructure))

      mi = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

      If Not mi Is Nothing Then
        ' The target is Nothing because the method found is static, and no arguments are passed.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      Else
        ' The fallback uses TypeDescriptor.GetProperties on the resolved item type, which is the
        ' collection's item type rather than this collection class.
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      End If

    End Function
#End Region

#End Region  '*** END of Schema

  End Class

End Namespace
