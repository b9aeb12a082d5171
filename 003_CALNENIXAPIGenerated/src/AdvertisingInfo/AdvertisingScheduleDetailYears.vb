' Defines a typed, data-bindable collection of advertising schedule detail year objects stored in
' the ADV_SCHEDULE_DETAIL_YEAR table. InitializeClass records the list and item interfaces and
' resolves their concrete types through App. InitializeSchema maps each property to a column and
' sets a seven-part key. The Fill overload turns that key into filter criteria before the base
' collection loads. Add, AddNew, CreateNew, Remove and the indexer wrap base collection members
' and hand back the item interface. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having set that field first.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AdvertisingInfo
''' <summary>
''' Serializable lets the runtime serialize the collection, together with the SerializationInfo
''' constructor below; the binding attributes let designers and list controls bind to it as a list.
''' </summary>
<Serializable> _
<ComponentModel.Bindable(True)> _
<ComponentModel.ListBindable(True)> _
<ComponentModel.Description("A collection of Advertising Schedule Detail Year objects")> _
Public Class AdvertisingScheduleDetailYears
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears

#Region "Constructors"

  ''' <summary>
  ''' All four constructors only forward to the matching base constructor; any setup such as
  ''' InitializeClass or InitializeSchema happens there, not here.
  ''' </summary>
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
  ''' Deserialization constructor with the signature the runtime looks for when a type serializes
  ''' itself through ISerializable; all state is restored by the base.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "Properties"

#Region "IList Properties"

  'IList properties and methods
  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear
    Get
      ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0 to 2
      ' return items, while -1 or 3 return Nothing, so callers must test the result. And evaluates
      ' both comparisons, which is harmless here.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        ' The stored element is converted implicitly to the item interface, so an element that
        ' does not implement it raises an InvalidCastException at this point.
        Return Me.Items(nIndex)
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#End Region

#Region "Class Information"

  Protected Overloads Overrides Sub InitializeClass()

    ' The default name is applied only when Name is empty, so a name set earlier is kept; Name
    ' must not be Nothing, or Length throws.
    If Me.Name.Length = 0 Then Me.Name = "AdvertisingScheduleDetailYears"

    CALNENIXNamespace = Enumerations.NamespaceEnum.AdvertisingInfo
    _ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
    ' The concrete list and item types come from App's mapping for each interface, so the class
    ' the base creates for items is whatever App registers for IAdvertisingScheduleDetailYear.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

  ''' <summary>
  ''' Resolves the concrete item type and calls its own public shared PropertyDescriptors.
  ''' FlattenHierarchy lets a shared method inherited from a base type count. If none is found, it
  ''' falls back to the descriptors TypeDescriptor reflects from the type.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    Dim type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear))
    Dim descs As Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If descs Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(type)
    ' The target is Nothing because the method is shared, and there are no arguments; the Object
    ' result is converted implicitly to PropertyDescriptorCollection.
    Return descs.Invoke(Nothing, Nothing)
  End Function

#End Region

#Region "Methods"

  ''' <summary>
  ''' The seven parameters are the complete key declared in InitializeSchema, in KeyPosition order 1
  ''' to 7.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal AdvertisingScheduleId As String, ByVal RateCardYearCode As String, ByVal RateStructure As String, ByVal RateCode As String, ByVal CurrencyCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)

    ' Clears criteria left by any earlier call, so only the seven values below take part in this
    ' load.
    Filter.Reset()
    Filter.Add("AdvertisingScheduleId", AdvertisingScheduleId)
    Filter.Add("RateCardYearCode", RateCardYearCode)
    Filter.Add("RateCode", RateCode)
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("CurrencyCode", CurrencyCode)
    Filter.Add("RateStructure", RateStructure)
    ' The parameterless base Fill runs the load with the criteria just placed in Filter.
    Fill()
  End Sub

  'Add methods for modifying collections
  Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears.Add
    ' Returns Count - 1 as the new item's index, on the basis that the base Add appends at the
    ' end: with 2 items, Count becomes 3 and 2 is returned.
    MyBase.Add(Item)
    Return Me.Count - 1
  End Function

  Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears.AddNew
    Return MyBase.AddNew
  End Function

  'CreateNew method to return a new instance of an object
  Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear
    ' Unlike AddNew, this method makes no Add call itself; it only builds an instance through the
    ' base and flags it as new.
    Dim newObject As IBusinessObject = BaseCreateNew()
    newObject.IsNewObjectFlag = True
    Return newObject
  End Function

  'The Remove method
  Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region "Populate Schema"

  ''' <summary>
  ''' Builds a single Schema that ties every property to a column of ADV_SCHEDULE_DETAIL_YEAR, with
  ''' validation limits and key positions, and registers it in Schemas at the end.
  ''' </summary>
  Protected Overloads Overrides Sub InitializeSchema()

    Dim fld As StringValuePropertyInfo
    Dim fldAddedBy As StringValuePropertyInfo
    Dim fldAddedOn As DateValuePropertyInfo
    Dim fldChangedBy As StringValuePropertyInfo
    Dim fldChangedOn As DateValuePropertyInfo
    Dim fldConcurrencyId As LongValuePropertyInfo
    Dim fld3 As CodePropertyInfo
    Dim fld4 As CodePropertyInfo
    Dim fld5 As StringValuePropertyInfo
    Dim fld8 As CodePropertyInfo
    Dim fld9 As CodePropertyInfo

    'Define a schema object that follows ISchema

    Dim schemaObject As ISchema
    schemaObject = New Schema()

    ' The schema is named after the list interface's full name, so _ListInterface must already be
    ' set by InitializeClass, or this line throws a NullReferenceException.
    schemaObject.Name = _ListInterface.FullName
    schemaObject.ItemCaption = "Advertising Schedule Detail Year"
    schemaObject.TableName = "ADV_SCHEDULE_DETAIL_YEAR"
    schemaObject.DatabaseObjectType = DatabaseObjectTypeEnum.Table


    'Define the new StringValue property
    fld = New StringValuePropertyInfo
    ' First key column: required, at most 12 characters, and read-only on update, so the value
    ' fixed at insert cannot be changed later.
    With fld
      .Name = "AdvertisingScheduleId"
      .ColumnName = "ADV_SCHEDULE_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Rate Card Schedule"
      .Description = "This value property displays the advertising schedule ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MaxLength = 12
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "varchar"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fld, IPropertyInfo))

    ' fld5 is reused for both organization fields; each gets a fresh instance before its With
    ' block, so the two schema entries stay separate objects.
    fld5 = New StringValuePropertyInfo
    With fld5
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 6
      .MaxLength = 8
      ' Organization identifiers are stored uppercase and limited to 8 characters; they hold key
      ' positions 6 and 7.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "ORG"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fld5, IPropertyInfo))

    ' This New is required because the previous fld5 instance is already held by the schema;
    ' editing it again would overwrite the OrganizationId entry.
    fld5 = New StringValuePropertyInfo
    With fld5
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 7
      .MaxLength = 8
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "ORG"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fld5, IPropertyInfo))

    Dim fld6 As DecimalValuePropertyInfo
    fld6 = New DecimalValuePropertyInfo
    With fld6
      .Name = "Price"
      .ColumnName = "PRICE"
      .Type = GetType(Decimal)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Price"
      .Description = "This value property displays the price."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      ' Allows non-negative values up to ten integer digits with two decimals, for example
      ' 9999999999.99; negatives fail MinValue 0.
      .MaxValue = 9999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "PRICE"
      ' Price and CurrencyCode are the only properties in this schema marked for advanced search.
      .IsAvailableforAdvancedSearch = True
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fld6, IPropertyInfo))

    ' TaxableAmount shares Price's PRICE TypeRef and range but is not offered for advanced search.
    fld6 = New DecimalValuePropertyInfo
    With fld6
      .Name = "TaxableAmount"
      .ColumnName = "TAXABLE_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Taxable Amount"
      .Description = "This value property displays the taxable amount."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 9999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "PRICE"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fld6, IPropertyInfo))

    'Define the new StringValue property
    fldAddedBy = New StringValuePropertyInfo
    ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so a row that was
    ' never modified can leave the change fields empty.
    With fldAddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "USER_ID"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fldAddedBy, IPropertyInfo))

    'Define the new DateValue property
    fldAddedOn = New DateValuePropertyInfo
    With fldAddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "datetime"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fldAddedOn, IPropertyInfo))

    'Define the new StringValue property
    fldChangedBy = New StringValuePropertyInfo
    With fldChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "USER_ID"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fldChangedBy, IPropertyInfo))

    'Define the new DateValue property
    fldChangedOn = New DateValuePropertyInfo
    With fldChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "datetime"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fldChangedOn, IPropertyInfo))

    'Define the new LongValue property
    fldConcurrencyId = New LongValuePropertyInfo
    ' A required Long defaulting to 0, limited to twelve digits either side of zero, from
    ' -999999999999 to 999999999999.
    With fldConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .TypeRef = "CONCURRENCY_ID"
    End With
    'To add this item to the IPropertyInfoList object
    'first cast it to be an IPropertyInfo object
    schemaObject.Add(CType(fldConcurrencyId, IPropertyInfo))

    ' Code property at key position 2; its allowed AppCode values are narrowed by the Type
    ' RATE_CARD_YEAR and Subsystem ADV parameters.
    fld3 = New CodePropertyInfo
    With fld3
      .Name = "RateCardYearCode"
      .ColumnName = "RATE_CARD_YEAR_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Rate Card Year"
      .Description = "This code property displays a list of Rate Card Year Codes."
      .KeyPosition = 2
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .Parameters.Add(New CodeParameter("Type", "RATE_CARD_YEAR", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    schemaObject.Add(CType(fld3, IPropertyInfo))

    ' Same subsystem as the rate card year, but Type RATE selects a different code list; key
    ' position 4.
    fld4 = New CodePropertyInfo
    With fld4
      .Name = "RateCode"
      .ColumnName = "RATE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Rate Code"
      .Description = "This code property displays a list of Rate Codes."
      .KeyPosition = 4
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
      .Parameters.Add(New CodeParameter("Type", "RATE", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    schemaObject.Add(CType(fld4, IPropertyInfo))

    ' Uses the CurrencyCode type with no code parameters, unlike the two AppCode properties above;
    ' key position 5.
    fld8 = New CodePropertyInfo
    With fld8
      .Name = "CurrencyCode"
      .ColumnName = "CURRENCY_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
      .Type = GetType(CALNENIX.API.Core.CurrencyCode)
      .Caption = "Currency"
      .Description = "This code property displays a list of Currency Codes."
      .KeyPosition = 5
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
    End With
    schemaObject.Add(CType(fld8, IPropertyInfo))

    ' Key position 3, drawn from RateStructureList. Properties are inserted in a different order
    ' from their KeyPosition values; those values, not insertion order, line up with the Fill
    ' parameters.
    fld9 = New CodePropertyInfo
    With fld9
      .Name = "RateStructure"
      .ColumnName = "RATE_STRUCTURE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
      .Type = GetType(CALNENIX.API.Core.RateStructureList)
      .Caption = "Rate Structure"
      .Description = "This code property displays a list of Rate Structures."
      .KeyPosition = 3
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.SameAsObject
    End With
    schemaObject.Add(CType(fld9, IPropertyInfo))

    'This statement adds the defined schema to the collection of schemas
    Schemas.Add(schemaObject)

  End Sub

#End Region

End Class
End Namespace
