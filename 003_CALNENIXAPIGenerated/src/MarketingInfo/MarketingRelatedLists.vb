' Collection side of the marketing related list records: it ties the list and item interfaces to
' concrete types, describes how each item property maps to a column of MKT_RELATED_LIST, and loads
' items by their four-part key. InitializeClass fills _ListInterface and the resolved types that
' InitializeSchema and the typed members then rely on. Fill resets the shared Filter, adds the
' four key values and runs the base query. The Add, AddNew, CreateNew and Remove wrappers only
' cast between the item interface and IBusinessObject around the base collection. The shared
' PropertyDescriptors asks the resolved item type for its own descriptors by reflection.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace MarketingInfo
  '''<summary>
  ''' A collection of MarketingRelatedList objects.
  '''</summary>
  <Serializable(), _
   ListBindable(True), _
   Bindable(True), _
   Description("A collection of MarketingRelatedList objects.")> _
  Public Class MarketingRelatedLists
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingRelatedLists
  
    '----------------------------------------------
    ' Inherited methods overridden by the subclass
    '----------------------------------------------
    Public Sub New()
      MyBase.New()
    End Sub
  
    Public Sub New( _
        ByVal OrgId As String, _
        ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
  
    ''' <summary>
    ''' InitializeClass only substitutes "MarketingRelatedLists" when Name is empty, so a non-empty
    ''' Name already set by the time it runs is kept.
    ''' </summary>
    Public Sub New( _
        ByVal Name As String, _
        ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
  
#If TARGET_OS <> "LINUX" Then
    ''' <summary>
    ''' Compiled only when TARGET_OS is not "LINUX", so that build has no deserialization
    ''' constructor here and relies on whatever the base offers.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub 'New
#End If
  
    'This initialization of values in the class should only be
    ' done in the top-level class for the API objects.  (The
    ' deepest subclass of the API object.)
    Protected Overrides Sub InitializeClass()
      'Set a default Name if the Name value is not set.
      If Name.Length = 0 Then Name = "MarketingRelatedLists"
      ' Everything set below is read later: InitializeSchema takes Schema.Name from
      ' _ListInterface.FullName, so that member must be assigned before the schema is built.
      CALNENIXNamespace = NamespaceEnum.MarketingInfo
      _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedLists)
      ' The concrete list and item types are looked up through App rather than named directly, so
      ' whatever type App maps each interface to is the one used.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedList)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
  
    '----------------------------------------------------------
    ' Strongly-typed Item property.  Overrides collection item
    ' accessor inherited from the .NET collection base class.
    '----------------------------------------------------------
    Public Overloads Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingRelatedList Implements CALNENIX.API.MarketingInfo.IMarketingRelatedLists.Item
      Get
        ' Out-of-range indexes return Nothing instead of raising. For example, with three items,
        ' index 3 or -1 gives Nothing, and index 2 returns the last item. And evaluates both
        ' tests, which is harmless here.
        If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingRelatedList)
        Else
          Return Nothing
        End If
      End Get
    End Property
  
    '---------------------------------------------
    ' Public methods to provide collection search and retrieval. 
    '---------------------------------------------
    Public Overridable Overloads Sub Fill( _
        ByVal ListCode As String, _
        ByVal RelatedListCode As String, _
        ByVal OrganizationId As String, _
        ByVal OrganizationUnitId As String)
      ' Criteria from an earlier call are cleared first, so each Fill filters on exactly these
      ' four values. They match the four key columns, with ListCode at KeyPosition 1 through
      ' OrganizationUnitId at 4, even though the parameter order differs from the order the
      ' filters are added.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("ListCode", ListCode)
      Filter.Add("RelatedListCode", RelatedListCode)
      ' The parameterless base Fill runs the query using the Filter just built.
      Fill()
    End Sub
  
    '---------------------------------------------
    ' Collection context methods to provide 
    '   collection manipulation.  
    '---------------------------------------------
    'Add an existing item object to the collection.
    Public Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingRelatedList) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingRelatedLists.Add
      ' The returned index is Count - 1, which assumes the base appends at the end. For example,
      ' two items before the call give Count 3 after it, so 2 is returned.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function
  
    'Create a new object and add it to the collection.
    Public Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingRelatedList Implements CALNENIX.API.MarketingInfo.IMarketingRelatedLists.AddNew
      ' Unlike CreateNew, the base AddNew both creates the item and places it in the collection.
      Return CType(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingRelatedList)
    End Function
  
    'Instantiate a new object ready to be added to the collection.
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingRelatedList Implements CALNENIX.API.MarketingInfo.IMarketingRelatedLists.CreateNew
      ' The item is created but not added. IsNewObjectFlag marks it as new, and the caller must
      ' still pass it to Add for it to appear in the collection.
      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True
      Return CType(Item, CALNENIX.API.MarketingInfo.IMarketingRelatedList)
    End Function
  
    'Remove an item from the collection.
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingRelatedList) Implements CALNENIX.API.MarketingInfo.IMarketingRelatedLists.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
  
    '---------------------------------------------
    ' Core schema initialization routine for this object.  
    '---------------------------------------------
    Protected Overrides Sub InitializeSchema()
      ' A fresh schema is built on each call and appended to Schemas at the end.
      Dim Schema As ISchema = New CALNENIX.API.Core.Schema()
      'Set the name for the collection from the interface object it implements.  
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Marketing Related List"
      ' Each value property below that has a ColumnName is bound to a column of this table. The
      ' three properties without one, RecordCount, Description and Department, are transient.
      Schema.TableName = "MKT_RELATED_LIST"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
  
      ' Instance level property holders
      Dim p1 As StringValuePropertyInfo
      Dim p2 As DateValuePropertyInfo
      Dim p3 As StringValuePropertyInfo
      Dim p4 As DateValuePropertyInfo
      Dim p5 As LongValuePropertyInfo
      Dim p6 As StringValuePropertyInfo
      Dim p7 As ObjectValuePropertyInfo
      Dim p8 As BooleanValuePropertyInfo
      Dim p9 As StringValuePropertyInfo
      Dim p10 As ListPropertyInfo
      ' Define properties and add to schema collection.
      Dim OrganizationId As New StringValuePropertyInfo
      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' The key is ListCode (1), RelatedListCode (2), OrganizationId (3), OrganizationUnitId
        ' (4), the same four values that Fill filters on.
        .KeyPosition = 3
        .MaxLength = 8
        ' Both organization fields allow at most 8 characters and are uppercased, like the other
        ' code-style strings in this schema.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationId)
      Dim OrganizationUnitId As New StringValuePropertyInfo
      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationUnitId)
      p8 = New BooleanValuePropertyInfo
      With p8
        .Name = "ExclusionFlag"
        .ColumnName = "EXCLUSION_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Exclusion"
        .Description = "This value property allows for the setting of the Exclusion flag."
        .IsValueType = True
        ' OnUpdate is marked read-only, so by its name the flag can be given when a record is
        ' first saved but not changed afterwards. It defaults to False.
        .IsReadOnly.OnUpdate = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      Schema.Add(p8)
      p1 = New StringValuePropertyInfo
      With p1
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required while ChangedBy is not, and both allow up to 20 uppercased
        ' characters. Neither the four audit fields nor ConcurrencyId have a setter on the item.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(p1)
      p2 = New DateValuePropertyInfo
      With p2
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(p2)
      p3 = New StringValuePropertyInfo
      With p3
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(p3)
      p4 = New DateValuePropertyInfo
      With p4
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(p4)
      p5 = New LongValuePropertyInfo
      With p5
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' ConcurrencyId is limited to the range 0 through 999999999999.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(p5)
      p6 = New StringValuePropertyInfo
      With p6
        .Name = "ListCode"
        .ColumnName = "LIST_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "List Code"
        .Description = "This value property displays the list code."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(p6)
      Dim RelatedListCode As New StringValuePropertyInfo
      With RelatedListCode
        .Name = "RelatedListCode"
        .ColumnName = "RELATED_LIST_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Related List Code"
        .Description = "This value property displays the related list code."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(RelatedListCode)
      p10 = New ListPropertyInfo
      With p10
        .Name = "MarketingListInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingListMaster)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "MarketingListInfo"
        .Description = "This list property displays information about the marketing list."
        .IsValueType = False
        ' MarketingListInfo is resolved from the IMarketingListMasters collection, with zero or
        ' one match allowed by MinOccurs and MaxOccurs.
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
        ' The join uses RelatedListCode against the master's ListCode, together with the two
        ' organization keys. The attached master therefore describes the related list, not this
        ' row's own ListCode.
        .Relationship.Add(New RelationshipPair("RelatedListCode", "ListCode", True))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
        .AccessModifier = AccessModifiers.Public
      End With
      Schema.Add(p10)
      ' RecordCount has no ColumnName. On the item it is backed by the field _RecordCount rather
      ' than Getter, so its value is kept only in memory and defaults to 0.
      p5 = New LongValuePropertyInfo
      With p5
        .Name = "RecordCount"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Record Count"
        .Description = "This transient property displays the record count."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = 0
      End With
      Schema.Add(p5)
      ' Description is a transient, like RecordCount, held in the item's _Description field.
      p7 = New ObjectValuePropertyInfo
      With p7
        .Name = "Description"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Description"
        .Description = "This transient property displays the description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      Schema.Add(p7)
      ' Department is read-only on the item. Its field _Department starts as String.Empty and can
      ' only be changed through the Friend field by code in the same assembly.
      p9 = New StringValuePropertyInfo
      With p9
        .Name = "Department"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Department"
        .Description = "This transient property displays the department."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      Schema.Add(p9)
      'Add the schema to the collection of schemas in the base.    
      Schemas.Add(Schema)
    End Sub
  
    'Added to allow access to property information at the class level
    'rather than an individual instance.
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' The item type is resolved through App, so this follows the same interface mapping used for
      ' _ItemType.
      Dim ClassType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingRelatedList))
      ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of the
      ' resolved type also be found. On the item class shown, that method returns the bindable
      ' properties sorted by its ten-name list.
      Dim SharedPropertiesMethod As System.Reflection.MethodInfo = ClassType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If SharedPropertiesMethod Is Nothing Then
        ' When the resolved type has no such method, the plain TypeDescriptor view of that type is
        ' returned, without the bindable filter or the custom order.
        Return TypeDescriptor.GetProperties(ClassType)
      End If
      ' The method is shared and takes no parameters, so it is invoked with no instance and no
      ' arguments.
      Return CType(SharedPropertiesMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
  
  End Class 'MarketingRelatedLists
  
End Namespace
