' Defines the application-state list and its item on top of a schema-driven business-object base.
' ApplicationStates builds one schema that maps each property name to a column of table APP_STATE.
' The key is CountryCode at position 1 and StateCode at position 2. The schema also declares two
' list relationships, to postal codes by StateCode and to countries by CountryCode.
' ApplicationState keeps no fields of its own: every property passes its schema name to the base
' Getter or Setter, so those strings must match the schema's Name values exactly. Concrete list
' and item types come from APP.GetAPITypeForInterface, and the collection's PropertyDescriptors
' reaches the item's ordered descriptor list through reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

''' <summary>
''' Typed collection of ApplicationState items; its typed members mostly wrap the untyped base
''' collection members and return them under the IApplicationState interface.
''' </summary>
<Serializable()>  _
<System.ComponentModel.Description("A collection of ApplicationState objects.")> _
<System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class ApplicationStates
  Inherits BusinessObjectCollection

  Implements IApplicationStates
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, _
                 ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; the SerializationInfo and StreamingContext go straight to the
  ''' base, which restores the collection state.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' A name already given through the Name/ParentObject constructor is kept; only an empty name is
  ''' replaced with the default. InitializeSchema later reads _ListInterface, so it depends on this
  ''' method having set the interface first.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Name.Length = 0 Then
      Name = "ApplicationStates"
    End If
    CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
    _ListInterface = GetType(IApplicationStates)
    ' The list and item types are looked up from the interfaces at run time, so whichever class
    ' APP maps to each interface is the one the base creates.
    _ListType = APP.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IApplicationState)
    _ItemType = APP.GetAPITypeForInterface(_ItemInterface)
  End Sub

  ''' <summary>
  ''' Out-of-range indexes return Nothing instead of raising an error; with three items, both -1 and
  ''' 3 give Nothing, while 0 to 2 return the item.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationState Implements IApplicationStates.Item
    Get
      If nIndex >= 0 And nIndex < Items.Count Then
        Return MyBase.Item(nIndex)
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' The filter is reset first so criteria from an earlier Fill do not stay in force. The
  ''' parameterless Fill then runs with exactly these two criteria, country and state, which
  ''' together make up the full key.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal CountryCode As String, ByVal StateCode As String) Implements CALNENIX.API.ApplicationInfo.IApplicationStates.Fill
    Filter.Reset()
    Filter.Add("StateCode", StateCode)
    Filter.Add("CountryCode", CountryCode)
    Fill()
  End Sub

  ''' <summary>
  ''' The returned index is the count after the add minus one; adding to a list of four items
  ''' returns 4, the last position.
  ''' </summary>
  Public Function Add(ByVal Item As IApplicationState) As Integer Implements IApplicationStates.Add
    MyBase.Add(Item)
    Return MyBase.Count - 1
  End Function

  Public Function AddNew() As IApplicationState Implements IApplicationStates.AddNew
    Return MyBase.AddNew
  End Function

  ''' <summary>
  ''' Unlike AddNew, this takes the object from BaseCreateNew and explicitly sets IsNewObjectFlag,
  ''' so the item is marked as a record not yet in the table.
  ''' </summary>
  Public Function CreateNew() As IApplicationState Implements IApplicationStates.CreateNew
    Dim new_app_state As IBusinessObject
    new_app_state = MyBase.BaseCreateNew()
    new_app_state.IsNewObjectFlag = True
    Return new_app_state
  End Function

  Public Sub Remove(ByVal Item As IApplicationState) Implements IApplicationStates.Remove
    MyBase.Remove(Item)
  End Sub


  ''' <summary>
  ''' Builds the single schema for this list: the schema name is the list interface's full name, and
  ''' every property info pairs a property Name with a column and its rules.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim app_state_schema As ISchema
    Dim state_code_prop As StringValuePropertyInfo
    Dim state_descr_prop As StringValuePropertyInfo
    Dim active_flag_prop As BooleanValuePropertyInfo
    Dim added_by_prop As StringValuePropertyInfo
    Dim added_on_prop As DateValuePropertyInfo
    Dim changed_by_prop As StringValuePropertyInfo
    Dim changed_on_prop As DateValuePropertyInfo
    Dim concurrency_id_prop As LongValuePropertyInfo
    Dim country_code_prop As CodePropertyInfo
    Dim census_region_prop As CodePropertyInfo
    Dim census_division_prop As CodePropertyInfo
    Dim postal_codes_prop As ListPropertyInfo
    Dim application_country_prop As ListPropertyInfo

    app_state_schema = New Schema()
    app_state_schema.Name = _ListInterface.FullName
    app_state_schema.ItemCaption = "Application State"
    app_state_schema.TableName = "APP_STATE"
    app_state_schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    state_code_prop = New StringValuePropertyInfo()
    With state_code_prop
      .Name = "StateCode"
      .ColumnName = "STATE_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "State"
      .Description = "This value property displays the state code."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' Second key part after CountryCode; read-only on update, so a saved state's code cannot be
      ' changed, only entered on insert. The value is upper-cased and at most 6 characters long.
      .KeyPosition = 2
      .MaxLength = 6
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "STATE_CODE"
    End With
    app_state_schema.Add(state_code_prop)

    state_descr_prop = New StringValuePropertyInfo()
    With state_descr_prop
      .Name = "StateDescription"
      .ColumnName = "STATE_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Description"
      .Description = "This value property displays the state description."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 40
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "varchar"
      ' The description is the one property flagged for advanced search.
      .IsAvailableforAdvancedSearch = True
    End With
    app_state_schema.Add(state_descr_prop)

    active_flag_prop = New BooleanValuePropertyInfo()
    With active_flag_prop
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Active"
      .Description = "This value property allows for the setting of the Active flag."
      .IsValueType = True
      ' New states start as active unless the flag is set otherwise.
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "YES_NO"
    End With
    app_state_schema.Add(active_flag_prop)

    ' The four audit properties (AddedBy, AddedOn, ChangedBy, ChangedOn) are exposed read-only by
    ' ApplicationState, so callers cannot set them through the item. Of these, only AddedBy is
    ' required.
    added_by_prop = New StringValuePropertyInfo()
    With added_by_prop
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "USER_ID"
    End With
    app_state_schema.Add(added_by_prop)

    added_on_prop = New DateValuePropertyInfo()
    With added_on_prop
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "datetime"
    End With
    app_state_schema.Add(added_on_prop)

    changed_by_prop = New StringValuePropertyInfo()
    With changed_by_prop
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "USER_ID"
    End With
    app_state_schema.Add(changed_by_prop)

    changed_on_prop = New DateValuePropertyInfo()
    With changed_on_prop
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was modified."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "datetime"
    End With
    app_state_schema.Add(changed_on_prop)

    concurrency_id_prop = New LongValuePropertyInfo()
    With concurrency_id_prop
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .MinValue = 0
      ' The range 0 to 999999999999 (twelve digits) fits easily in Long. Like the audit values,
      ' this value has no setter on the item.
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .TypeRef = "CONCURRENCY_ID"
    End With
    app_state_schema.Add(concurrency_id_prop)

    country_code_prop = New CodePropertyInfo()
    With country_code_prop
      .Name = "CountryCode"
      .ColumnName = "COUNTRY_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(CountryCode)
      .Caption = "Country"
      .Description = "This code property displays the Country code."
      ' First key part; like StateCode it is required and cannot change on update. Its type is
      ' CountryCode rather than AppCode, so it carries no Subsystem/Type parameters.
      .KeyPosition = 1
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = Enumerations.AccessModifiers.Internal
    End With
    app_state_schema.Add(country_code_prop)

    census_region_prop = New CodePropertyInfo()
    With census_region_prop
      .Name = "CensusRegion"
      .ColumnName = "CENSUS_REGION"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Census Region"
      .Description = "This code property displays the Census Region codes."
      .AccessModifier = Enumerations.AccessModifiers.Internal
      ' The Subsystem and Type parameters are all that tell this property apart from
      ' CensusDivision below, which shares subsystem ADR but uses type CENSUS_DIVISION.
      .Parameters.Add(New CodeParameter("Subsystem", "ADR", False))
      .Parameters.Add(New CodeParameter("Type", "CENSUS_REGION", False))
    End With
    app_state_schema.Add(census_region_prop)

    census_division_prop = New CodePropertyInfo()
    With census_division_prop
      .Name = "CensusDivision"
      .ColumnName = "CENSUS_DIVISION"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Census Division"
      .Description = "This code property displays the Census Division codes."
      .AccessModifier = Enumerations.AccessModifiers.Internal
      .Parameters.Add(New CodeParameter("Subsystem", "ADR", False))
      .Parameters.Add(New CodeParameter("Type", "CENSUS_DIVISION", False))
    End With
    app_state_schema.Add(census_division_prop)

    'Postal Codes
    postal_codes_prop = New ListPropertyInfo()
    ' A list property has no ColumnName: it is not stored in APP_STATE but reached through the
    ' relationship below.
    With postal_codes_prop
      .Name = "PostalCodes"
      .Type = GetType(IApplicationPostalCodes)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Postal Codes"
      .Description = "Lists the Postal codes for a State"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(IApplicationPostalCodes)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Child postal codes are matched by copying this state's StateCode onto the target's
      ' StateCode; only the state code is paired, not the country code.
      .Relationship.Add(New RelationshipPair("StateCode", "StateCode", True, Enumerations.ValuePropogationFlags.Default))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Entity
      .AccessModifier = Enumerations.AccessModifiers.Internal
    End With
    app_state_schema.Add(postal_codes_prop)

    'App Country
    application_country_prop = New ListPropertyInfo()
    With application_country_prop
            .Name = "ApplicationCountry"
            .Type = GetType(IApplicationCountries)
            .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "ApplicationCountry"
      .Description = "This list property will be populated Application Country based on country code of the states."
      .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IApplicationCountries)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Countries are matched on CountryCode, so the list holds the country rows whose code
            ' equals this state's country.
            .Relationship.Add(New RelationshipPair("CountryCode", "CountryCode", True, Enumerations.ValuePropogationFlags.Default))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Entity
      .AccessModifier = Enumerations.AccessModifiers.Internal
    End With
    app_state_schema.Add(application_country_prop)
    ' The schema is registered only after every property has been added to it.
    Schemas.Add(app_state_schema)
  End Sub

  ''' <summary>
  ''' Resolves the mapped item type and looks for a public static PropertyDescriptors, including
  ''' inherited ones through FlattenHierarchy. If found, it is invoked with no target and no
  ''' arguments; otherwise every property of the type is described through TypeDescriptor.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim appStateType As Type = APP.GetAPITypeForInterface(GetType(IApplicationState))
    Dim typeMethod As System.Reflection.MethodInfo
    typeMethod = appStateType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or _
                                        Reflection.BindingFlags.Public Or _
                                        Reflection.BindingFlags.Static)
    If typeMethod Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(appStateType)
    Else
      Return typeMethod.Invoke(Nothing, Nothing)
    End If
  End Function
End Class

''' <summary>
''' Item for one state row. Values live in the base object and are reached by schema property name;
''' ContainerType ties the item back to ApplicationStates.
''' </summary>
<Serializable()>  _
<System.ComponentModel.Description("Application State")> _
Public Class ApplicationState
    Inherits BusinessObject

  Implements IApplicationState

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passing Nothing for the row creates an item inside the container that is not yet bound to a
    ' data row.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(ApplicationStates)
    End Get
  End Property


  Public Overridable Property StateCode() As String Implements IApplicationState.StateCode
    Get
      Return Getter("StateCode")
    End Get
    Set(ByVal Value As String)
      Setter("StateCode", Value)
    End Set
  End Property

  Public Overridable Property StateDescription() As String Implements IApplicationState.StateDescription
    Get
      Return Getter("StateDescription")
    End Get
    Set(ByVal Value As String)
      Setter("StateDescription", Value)
    End Set
  End Property

  Public Overridable Property ActiveFlag() As Boolean Implements IApplicationState.ActiveFlag
    Get
      Return Getter("ActiveFlag")
    End Get
    Set(ByVal Value As Boolean)
      Setter("ActiveFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, matching their
  ''' audit and concurrency role in the schema.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationState.AddedBy
    Get
      Return Getter("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationState.AddedOn
    Get
      Return Getter("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationState.ChangedBy
    Get
      Return Getter("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationState.ChangedOn
    Get
      Return Getter("ChangedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationState.ConcurrencyId
    Get
      Return Getter("ConcurrencyId")
    End Get
  End Property

  Public Overridable Property CountryCode() As ICode Implements IApplicationState.CountryCode
    Get
      Return Getter("CountryCode")
    End Get
    Set(ByVal Value As ICode)
      Setter("CountryCode", Value)
    End Set
  End Property

  ''' <summary>
  ''' Getter with True returns the code's string form. The setter looks the string up in the list of
  ''' the current CountryCode object, so CountryCode must already hold a code object. Unlike the
  ''' census string properties, this one implements no interface member.
  ''' </summary>
  Public Property CountryCodeString() As String
    Get
      Return Getter("CountryCode", True)
    End Get
    Set(ByVal Value As String)
      Me.CountryCode = Me.CountryCode.List(Value).ToCodeObject
    End Set
  End Property

	''' <summary>
	''' Read-only: the collection comes from the PostalCodes relationship, matched on StateCode.
	''' </summary>
	Public Overridable ReadOnly Property PostalCodes() As IApplicationPostalCodes Implements IApplicationState.PostalCodes
		Get
            Return Getter("PostalCodes")
		End Get
	End Property

  Public Overridable Property CensusRegion() As ICode Implements IApplicationState.CensusRegion
    Get
      Return Getter("CensusRegion")
    End Get
    Set(ByVal Value As ICode)
      Setter("CensusRegion", Value)
    End Set
  End Property

  Public Property CensusRegionString() As String Implements IApplicationState.CensusRegionString
    Get
      Return Getter("CensusRegion", True)
    End Get
    Set(ByVal Value As String)
      ' Same lookup as CountryCodeString, through the code list of the current CensusRegion value.
      Me.CensusRegion = Me.CensusRegion.List(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property CensusDivision() As ICode Implements IApplicationState.CensusDivision
    Get
      Return Getter("CensusDivision")
    End Get
    Set(ByVal Value As ICode)
      Setter("CensusDivision", Value)
    End Set
  End Property

  Public Property CensusDivisionString() As String Implements IApplicationState.CensusDivisionString
    Get
      Return Getter("CensusDivision", True)
    End Get
    Set(ByVal Value As String)
      ' Same lookup pattern, through the code list of the current CensusDivision value.
      Me.CensusDivision = Me.CensusDivision.List(Value).ToCodeObject
    End Set
  End Property
    ''' <summary>
    ''' Read-only country list matched on this state's CountryCode.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationCountry() As IApplicationCountries Implements IApplicationState.ApplicationCountry
        Get
            Return Getter("ApplicationCountry")
        End Get
    End Property
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' The upper bound is 10, giving 11 slots (indexes 0 to 10), one for each name below.
    ' PostalCodes, ApplicationCountry and the string-form code properties are not in the order
    ' list.
    Dim orderedNames(10) As String
    Dim attributes(0) As Attribute

    orderedNames(0) = "StateCode"
    orderedNames(1) = "StateDescription"
    orderedNames(2) = "ActiveFlag"
    orderedNames(3) = "AddedBy"
    orderedNames(4) = "AddedOn"
    orderedNames(5) = "ChangedBy"
    orderedNames(6) = "ChangedOn"
    orderedNames(7) = "ConcurrencyId"
    orderedNames(8) = "CountryCode"
    orderedNames(9) = "CensusRegion"
    orderedNames(10) = "CensusDivision"

    ' Only properties carrying Bindable(True) are requested. The cached result is then sorted by
    ' the name array, which sets the display order from StateCode to CensusDivision.
    attributes(0) = New System.ComponentModel.BindableAttribute(True)
    Return APP.TypeCache.GetProperties(APP.GetAPITypeForInterface(GetType(IApplicationState)), attributes).Sort(orderedNames)
  End Function
End Class
End Namespace
