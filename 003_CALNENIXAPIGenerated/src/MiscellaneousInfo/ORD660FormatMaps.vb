' Holds the list of ORD660 format map items and defines how they map to the ORD660_FORMAT_MAP
' table. InitializeClass sets the collection name and resolves the list and item types through
' App. InitializeSchema relies on those settings to build the column and lookup metadata, using
' _ListInterface for the schema name. The record key has four parts: organisation, organisation
' unit, subsystem and output type. Fill puts one filter entry per key part into the inherited
' Filter before calling the base Fill, and the typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection and cast to IORD660FormatMap.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

  <Serializable(),
  System.ComponentModel.ListBindable(True),
  System.ComponentModel.Bindable(True),
  System.ComponentModel.Description("A collection of ORD660 Format Map objects")>
  Public Class ORD660FormatMaps
    Inherits BusinessObjectCollection
    Implements IORD660FormatMaps

#Region " Public Interface "

    ''' <summary>
    ''' The constructors only forward to BusinessObjectCollection; this one takes the organisation
    ''' and unit IDs as plain strings.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " InitializeClass "

    ''' <summary>
    ''' Sets up the names and types the rest of the class depends on; a Name that is already set is
    ''' kept, and only an empty one falls back to ORD660FormatMaps.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "ORD660FormatMaps"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo
      _ListInterface = GetType(IORD660FormatMaps)
      ' Concrete types come from App.GetAPITypeForInterface rather than from GetType of these
      ' classes, so list and item creation follow whatever type App registers for each interface.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IORD660FormatMap)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Item "

    Public ReadOnly Property Item(ByVal nIndex As Integer) As IORD660FormatMap Implements IORD660FormatMaps.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing: with 3 items, both index 3 and
        ' index -1 give Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), IORD660FormatMap)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Fill "

    ''' <summary>
    ''' Parameters follow key positions 1 to 4 set in InitializeSchema; the filter keys are the
    ''' property names from that schema, not column names such as ORG_ID.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal Subsystem As String, ByVal OutputType As String)

      ' Reset runs before the four entries are added, so each call starts from a reset Filter
      ' rather than building on earlier entries.
      Filter.Reset()
      Filter.Add("OrganizationID", OrganizationID)
      Filter.Add("OrganizationUnitID", OrganizationUnitID)

      Filter.Add("OutputType", OutputType)
      Filter.Add("Subsystem", Subsystem)


      ' Hands off to the parameterless Fill once the Filter holds all four entries.
      Me.Fill()

    End Sub

#End Region

#Region " Add "

    ''' <summary>
    ''' Reports the new item's position as the last index after the base add: adding to a collection
    ''' of 2 items returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As IORD660FormatMap) As Integer Implements IORD660FormatMaps.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

#End Region

#Region " AddNew "

    ''' <summary>
    ''' Shadows MyBase.AddNew
    ''' Creates a new item and adds it to the collection's Items collection
    ''' </summary>
    ''' <returns>New ORD660FormatMap</returns>
    Public Overloads Function AddNew() As IORD660FormatMap Implements IORD660FormatMaps.AddNew
      ' Only casts the base result; creation and insertion are done by the base AddNew.
      Return CType(MyBase.AddNew(), IORD660FormatMap)
    End Function

#End Region

#Region " CreateNew "

    ''' <summary>
    ''' Shadows MyBase.CreateNew
    ''' Creates a new item but does not add that item to the collection's Items collection
    ''' </summary>
    ''' <returns>New ORD660FormatMap</returns>
    Public Function CreateNew() As IORD660FormatMap Implements IORD660FormatMaps.CreateNew
      ' The item from BaseCreateNew is explicitly flagged new, then returned without being placed
      ' in Items.
      Dim oNew As IBusinessObject = BaseCreateNew()
      oNew.IsNewObjectFlag = True
      Return CType(oNew, IORD660FormatMap)
    End Function

#End Region

#Region " Remove "

    Public Sub Remove(ByVal Item As IORD660FormatMap) Implements IORD660FormatMaps.Remove
      ' Typed wrapper; the removal itself is done by the base Remove.
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " InitializeSchema "

    ''' <summary>
    ''' Builds one Schema describing the table and each property, then registers it in Schemas; the
    ''' Name values here are the keys that Getter, Setter and Fill use, so renaming one side breaks
    ''' the other.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As IPropertyInfo
      Dim oSchemaList As IPropertyInfoList
      Dim oSchemaBase As ISchema

      oSchemaBase = New Schema()
      ' Uses _ListInterface, so InitializeClass must have set it before this runs.
      oSchemaBase.Name = _ListInterface.FullName
      oSchemaBase.ItemCaption = "ORD660 Format Map"
      oSchemaBase.TableName = "ORD660_FORMAT_MAP"
      oSchemaBase.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      oSchemaList = oSchemaBase.PropertyInfoList

      oSchema = New StringValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        CType(oSchema, StringValuePropertyInfo).MaxLength = 20
        CType(oSchema, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New DateValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Added On"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        ' The default is the server date at the moment the schema is built, with the time part
        ' dropped, not the moment a record is added.
        CType(oSchema, DateValuePropertyInfo).DefaultValue = App.ServerDateTime.Date
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New StringValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        CType(oSchema, StringValuePropertyInfo).MaxLength = 20
        CType(oSchema, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New DateValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New LongValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        CType(oSchema, LongValuePropertyInfo).DefaultValue = 0
        ' The bounds allow up to twelve digits either way, from -999,999,999,999 to
        ' 999,999,999,999, with 0 as the default.
        CType(oSchema, LongValuePropertyInfo).MinValue = -999999999999
        CType(oSchema, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New StringValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "ReportDefinitionFile"
        .ColumnName = "REPORT_DEFINITION_FILE"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Report Definition File"
        .Description = ""
        .IsValueType = True
        .IsRequired = True
        CType(oSchema, StringValuePropertyInfo).MaxLength = 200
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New StringValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Subsystem"
        .Description = ""
        .IsValueType = True
        .IsRequired = True
        ' Subsystem is key part 3: read-only on update, at most 4 characters, stored uppercase.
        .IsReadOnly.OnUpdate = True
        CType(oSchema, ValuePropertyInfo).KeyPosition = 3
        CType(oSchema, StringValuePropertyInfo).MaxLength = 4
        CType(oSchema, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      oSchemaList.Add(oSchema)

      oSchema = New CodePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "OrganizationID"
        .ColumnName = "ORG_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.ObjectLookup
        .Type = GetType(OrganizationAllLookup)
        .Caption = "Organization"
        .Description = ""
        ' Lookup keys hold codes resolved through their lookup types; OrganizationID is key part 1
        ' and, like all four key parts, is marked read-only on update.
        CType(oSchema, ValuePropertyInfo).KeyPosition = 1
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      oSchemaList.Add(oSchema)

      oSchema = New CodePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "OrganizationUnitID"
        .ColumnName = "ORG_UNIT_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.ObjectLookup
        .Type = GetType(OrganizationUnitAllLookup)
        .Caption = "Organization Unit"
        .Description = ""
        CType(oSchema, ValuePropertyInfo).KeyPosition = 2
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        ' The unit lookup carries an ORG_ID parameter mapped to ORG_ID.
        CType(oSchema, CodePropertyInfo).Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
      End With
      oSchemaList.Add(oSchema)

      oSchema = New CodePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "OutputType"
        ' OutputType is stored in the column REPORT_OUTPUT_CODE, so the property name and the
        ' column name differ here.
        .ColumnName = "REPORT_OUTPUT_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.ObjectLookup
        .Type = GetType(AppCode)
        .Caption = "Output Type"
        .Description = ""
        CType(oSchema, ValuePropertyInfo).KeyPosition = 4
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        ' The AppCode lookup is given the fixed parameter values REPORT_OUTPUT for Type and ORD
        ' for Subsystem.
        CType(oSchema, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "REPORT_OUTPUT", False))
        CType(oSchema, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      oSchemaList.Add(oSchema)

      ' SubsystemList is described without a ColumnName, unlike every other entry, and its value
      ' comes from the item's _SubsystemList field rather than from Getter.
      oSchema = New ObjectValuePropertyInfo
      With CType(oSchema, ValuePropertyInfo)
        .Name = "SubsystemList"
        .Type = GetType(ICodeList)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Subsystem List"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      oSchemaList.Add(oSchema)

      Me.Schemas.Add(oSchemaBase)
    End Sub

#End Region

#Region " PropertyDescriptors "

    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Reflects on the item type that App maps to IORD660FormatMap.
      Dim t As Type = App.GetAPITypeForInterface(GetType(IORD660FormatMap))

      ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base type be found
      ' as well; for ORD660FormatMap it finds the ordered, bindable list built there.
      Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' Without such a method the fallback is the standard TypeDescriptor set of all properties,
      ' without the Bindable filter or the fixed order.
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' Invoke passes Nothing as both the instance and the arguments because the method is
        ' Shared and takes no parameters.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
