' Holds a bindable, serializable list of CE credit type mappings and defines the schema that ties
' each item property to a column of the TRN_CE_TYPE_MAPPING table. InitializeClass sets the list
' and item interfaces and resolves their concrete types. InitializeSchema then reads the list
' interface's full name as the schema name, so it depends on InitializeClass having set
' _ListInterface. Fill loads rows by the five key fields. The typed Add, AddNew, CreateNew, Remove
' and Item members wrap the base collection with casts to ITranscriptCETypeMapping.
' PropertyDescriptors hands binding requests on to the item type.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.Enumerations

Namespace TranscriptInfo

  <Serializable>
  <[Description]("A collection of Transcript CE Type Mapping objects")>
  <ListBindable(True)>
  <[Bindable](True)>
  Public Class TranscriptCETypeMappings
    Inherits BusinessObjectCollection
    Implements ITranscriptCETypeMappings

    Public Sub New()
    End Sub
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)

    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Keeps any name already set and supplies a default only when Name is empty. It assigns the
    ''' namespace and the four interface and type fields that InitializeSchema and the base
    ''' collection read.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "TranscriptCETypeMappings"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo
      _ListInterface = GetType(ITranscriptCETypeMappings)
      ' Interfaces are mapped to concrete types at run time through App.GetAPITypeForInterface
      ' rather than fixed here.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ITranscriptCETypeMapping)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index out of range instead of throwing: with three items, Item(3) and
    ''' Item(-1) both give Nothing, and Item(2) gives the last one.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As ITranscriptCETypeMapping
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), ITranscriptCETypeMapping)
        Else
          Return Nothing
        End If
      End Get
    End Property
    ''' <summary>
    ''' Loads rows matching one full key. The parameters come in a different order from the filters,
    ''' but each value is added under its own property name, so order does not matter here.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CECreditTypeCode As String, ByVal CountryCode As String, StateCode As String)

      ' Clears earlier criteria so they do not pile up across calls before the five key filters
      ' are added and the parameterless Fill runs.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("CECreditTypeCode", CECreditTypeCode)
      Filter.Add("StateCode", StateCode)
      Filter.Add("CountryCode", CountryCode)
      Fill()

    End Sub


    Public Overloads Function Add(ByVal Item As ITranscriptCETypeMapping) As Int32 Implements ITranscriptCETypeMappings.Add
      MyBase.Add(Item)
      ' Relies on the base Add appending: if four items exist, Count becomes 5 after the add and
      ' the method returns 4.
      Return Count - 1 'Always added at end
    End Function
    Public Overloads Function AddNew() As ITranscriptCETypeMapping Implements ITranscriptCETypeMappings.AddNew
      Return CType(MyBase.AddNew(), ITranscriptCETypeMapping)
    End Function
    ''' <summary>
    ''' Gets the item from BaseCreateNew and sets IsNewObjectFlag on it before returning it as an
    ''' ITranscriptCETypeMapping.
    ''' </summary>
    Public Overloads Function CreateNew() As ITranscriptCETypeMapping Implements ITranscriptCETypeMappings.CreateNew
      Dim NewItem As IBusinessObject = BaseCreateNew()
      NewItem.IsNewObjectFlag = True
      Return NewItem

    End Function
    Public Overloads Sub Remove(ByVal Item As ITranscriptCETypeMapping) Implements ITranscriptCETypeMappings.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds one schema per list. Each property's Name must match the string passed to Getter and
    ''' Setter in TranscriptCETypeMapping, and ColumnName gives its table column. Every property
    ''' here is marked ReadOnly for access.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim Schema As ISchema
      Schema = New Schema
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Transcript CE Type Mapping"
      Schema.TableName = "TRN_CE_TYPE_MAPPING"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim Property0 As New StringValuePropertyInfo
      With Property0
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition numbers the composite key: OrganizationId 1, OrganizationUnitId 2,
        ' CECreditTypeCode 3, CountryCode 4 and StateCode 5. These are the same five fields that
        ' Fill filters on.
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(Property0)

      Dim Property1 As New StringValuePropertyInfo
      With Property1
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(Property1)

      Dim Property11 As New StringValuePropertyInfo
      With Property11
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(Property11)

      Dim Property12 As New DateValuePropertyInfo
      With Property12
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(Property12)

      ' ChangedBy and ChangedOn, unlike AddedBy and AddedOn, do not set IsRequired.
      Dim Property18 As New StringValuePropertyInfo
      With Property18
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(Property18)

      Dim Property19 As New DateValuePropertyInfo
      With Property19
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(Property19)

      Dim Property21 As New LongValuePropertyInfo
      With Property21
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        ' The allowed range is twelve nines on each side of zero, and the default is 0.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(Property21)


      Dim Property22 As New StringValuePropertyInfo
      With Property22
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Country"
        .Description = "This value property displays the country code."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        ' Part of the key, with "USA" given as its default value.
        .DefaultValue = "USA"
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "COUNTRY_CODE"
      End With
      Schema.Add(Property22)

      Dim Property5 As New CodePropertyInfo
      With Property5
        .Name = "CECreditTypeCode"
        .ColumnName = "CE_CREDIT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "CE Credit Type"
        .Description = "This code property displays the CE Credit Typde code."
        .KeyPosition = 3
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        ' The credit type code is parameterized by a fixed Type value, CE_CREDIT_TYPE.
        .Parameters.Add(New CodeParameter("Type", "CE_CREDIT_TYPE"))
      End With
      Schema.Add(Property5)

      Dim Property23 As New CodePropertyInfo
      With Property23
        .Name = "StateCode"
        .ColumnName = "STATE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(StateCode)
        .Caption = "State"
        .Description = "This code property displays the State code."
        .KeyPosition = 5
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        ' Unlike the credit type code, the state code parameter refers to COUNTRY_CODE, the column
        ' behind the CountryCode property.
        .Parameters.Add(New CodeParameter("COUNTRY_CODE", "COUNTRY_CODE", True))
      End With
      Schema.Add(Property23)

      ' The schema takes effect only once it is added to Schemas here, after all of its properties
      ' have been added.
      Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Lets callers get item descriptors from the collection type. It finds a public shared
    ''' PropertyDescriptors on the concrete item type, including inherited ones through
    ''' FlattenHierarchy, and invokes it with no instance and no arguments. For
    ''' TranscriptCETypeMapping, that gives its sorted, bindable list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim OverloadedMethod As System.Reflection.MethodInfo

      Dim ConcreteType As Type = App.GetAPITypeForInterface(GetType(ITranscriptCETypeMapping))
      OverloadedMethod = ConcreteType.GetMethod("PropertyDescriptors",
                                        System.Reflection.BindingFlags.Static Or
                                        System.Reflection.BindingFlags.Public Or
                                        System.Reflection.BindingFlags.FlattenHierarchy)
      ' Without such a method, it falls back to plain TypeDescriptor.GetProperties on the concrete
      ' type, which applies no Bindable filter and no fixed order.
      If OverloadedMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(ConcreteType)
      End If
      Return OverloadedMethod.Invoke(Nothing, Nothing)

    End Function


  End Class

End Namespace
