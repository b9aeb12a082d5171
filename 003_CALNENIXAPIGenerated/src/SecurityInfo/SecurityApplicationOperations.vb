' Holds SecurityApplicationOperation items and defines the schema that maps them to the
' SEC_APPL_OPERATION table, keyed by Application, three tab levels and Operation. InitializeClass
' sets the list and item interfaces and resolves their concrete types through App.
' InitializeSchema declares each column's name, length, casing and requiredness, plus the
' GroupPrivileges relationship. The keyed Fill overload resets the shared Filter, adds the five
' key values and then calls the base Fill. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection so that callers get the item interface type.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Common
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace SecurityInfo

<Serializable(), ListBindable(True), Bindable(True), _
 Description("A collection of SecurityApplicationOperation objects.")> _
Public Class SecurityApplicationOperations
  Inherits BusinessObjectCollection
  Implements ISecurityApplicationOperations

#Region " Constructors "

  Public Sub New()
    ' Parameterless constructor is required.
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

  ''' <summary>
  ''' A Name that is already non-empty is kept, and only an empty one is replaced by the default.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Name.Length = 0 Then Name = "SecurityApplicationOperations"
    CALNENIXNamespace = NamespaceEnum.SecurityInfo

    ' InitializeSchema reads _ListInterface.FullName for the schema name, so this field must be
    ' set before that method runs.
    _ListInterface = GetType(ISecurityApplicationOperations)
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(ISecurityApplicationOperation)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub
  Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ISecurityApplicationOperation
    Get
      ' An index outside 0 to Items.Count - 1, such as -1 or Items.Count, returns Nothing rather
      ' than raising an error.
      If nIndex >= 0 And nIndex < Items.Count Then
        Return MyBase.Item(nIndex)
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Overridable Overloads Sub Fill( _
  ByVal Application As String, _
  ByVal TabLevel1 As String, _
  ByVal TabLevel2 As String, _
  ByVal TabLevel3 As String, _
  ByVal Operation As String)
    ' Filter is state shared across the collection. It is reset before the five key values are
    ' added, and then the parameterless Fill runs with exactly these criteria.
    Filter.Reset()
    Filter.Add("Application", Application)
    Filter.Add("TabLevel1", TabLevel1)
    Filter.Add("TabLevel2", TabLevel2)
    Filter.Add("TabLevel3", TabLevel3)
    Filter.Add("Operation", Operation)
    Fill()
  End Sub
  ''' <summary>
  ''' Returns Count - 1 after the add, which is the last index: adding an item to a list of 3
  ''' returns 3.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As ISecurityApplicationOperation) As Integer
    MyBase.Add(Item)
    Return Count - 1
  End Function

  Public Overloads Function AddNew() As ISecurityApplicationOperation
    Return CType(MyBase.AddNew, ISecurityApplicationOperation)
  End Function

  ''' <summary>
  ''' Sets IsNewObjectFlag on the object from BaseCreateNew before casting it to the item interface,
  ''' unlike AddNew, which only casts.
  ''' </summary>
  Public Overloads Function CreateNew() As ISecurityApplicationOperation Implements ISecurityApplicationOperations.CreateNew
    Dim obj As IBusinessObject = MyBase.BaseCreateNew()
    obj.IsNewObjectFlag = True
    Return CType(obj, ISecurityApplicationOperation)
  End Function

  Public Overloads Sub Remove(ByVal Item As ISecurityApplicationOperation)
    MyBase.Remove(Item)
  End Sub

  Protected Overrides Sub InitializeSchema()
    ' The schema is named by the list interface's full name, and it maps items to the
    ' SEC_APPL_OPERATION table as a table object.
    Dim Schema As ISchema = New Schema
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Security Application Operation"
    Schema.TableName = "SEC_APPL_OPERATION"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    With New StringValuePropertyInfo
      .Name = "Application"
      .ColumnName = "APPLICATION"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Application"
      .Description = "This value property displays the application."
      .IsValueType = True
      .IsRequired = True
      ' KeyPosition runs 1 to 5 across Application, TabLevel1, TabLevel2, TabLevel3 and Operation,
      ' which gives the order of the composite key. OperationDescription, the audit fields and
      ' ConcurrencyId have no key position.
      .KeyPosition = 1
      .MaxLength = 12
      ' Application, AddedBy and ChangedBy carry the Uppercase capitalization rule, and no other
      ' property in this schema does.
      .Capitalization = CapitalizationRuleEnum.Uppercase

      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "APPLICATION_CODE"
      .IsAvailableforAdvancedSearch = True

      Schema.Add(.Self)
    End With

    With New StringValuePropertyInfo
      .Name = "TabLevel1"
      .ColumnName = "TAB_LEVEL1"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Tab Level 1"
      .Description = "This value property displays the first tab level."
      .IsValueType = True
      ' The tab levels are part of the key but are not marked IsRequired, whereas Application and
      ' Operation are.
      .KeyPosition = 2
      .MaxLength = 30

      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "TAB_LEVEL"

      Schema.Add(.Self)
    End With

    With New StringValuePropertyInfo
      .Name = "TabLevel2"
      .ColumnName = "TAB_LEVEL2"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Tab Level 2"
      .Description = "This value property displays the second tab level."
      .IsValueType = True
      .KeyPosition = 3
      .MaxLength = 30

      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "TAB_LEVEL"

      Schema.Add(.Self)
    End With

    With New StringValuePropertyInfo
      .Name = "TabLevel3"
      .ColumnName = "TAB_LEVEL3"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Tab Level 3"
      .Description = "This value property displays the third tab level."
      .IsValueType = True
      .KeyPosition = 4
      .MaxLength = 30

      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "TAB_LEVEL"

      Schema.Add(.Self)
    End With

    With New StringValuePropertyInfo
      .Name = "Operation"
      .ColumnName = "OPERATION"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Operation"
      .Description = "This value property displays the operation."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 5
      .MaxLength = 12

      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "varchar"

      Schema.Add(.Self)
    End With

    ' OperationDescription is required but is not a key column, and it is limited to 40
    ' characters.
    With New StringValuePropertyInfo
      .Name = "OperationDescription"
      .ColumnName = "OPERATION_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Description"
      .Description = "This value property displays the operation's description."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 40

      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "MEDIUM_DESCRIPTION"

      Schema.Add(.Self)
    End With

    With New StringValuePropertyInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "USER_ID"
      Schema.Add(.Self)
    End With

    ' The date fields have no IsRequired or MaxLength, so AddedOn is optional here even though
    ' AddedBy is required.
    With New DateValuePropertyInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Added on"
      .Description = "This value property displays the date the record was created."
      .IsValueType = True
      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "datetime"
      Schema.Add(.Self)
    End With

    With New StringValuePropertyInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "USER_ID"
      Schema.Add(.Self)
    End With

    With New DateValuePropertyInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "datetime"
      Schema.Add(.Self)
    End With

    With New LongValuePropertyInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      ' The range 0 to 999999999999 allows up to twelve decimal digits.
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.CodeOnly
      .TypeRef = "CONCURRENCY_ID"
      Schema.Add(.Self)
    End With

    ' GroupPrivileges has no ColumnName because it is a relationship to an
    ' ISecurityGroupPrivileges collection rather than a stored value.
    With New ListPropertyInfo
      .Name = "GroupPrivileges"
      .Type = GetType(ISecurityGroupPrivileges)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = ""
      .Description = "This list property displays the group privileges."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(ISecurityGroupPrivileges)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0

      ' Each pair links a key field of this item to the same-named field of the target collection
      ' and is flagged ValueToCriteria. Together, the five pairs cover the full composite key.
      .Relationship.Add(New RelationshipPair("Application", "Application",
                                             True, _
                                             ValuePropogationFlags.ValueToCriteria))
      .Relationship.Add(New RelationshipPair("TabLevel1", "TabLevel1",
                                             True, _
                                             ValuePropogationFlags.ValueToCriteria))
      .Relationship.Add(New RelationshipPair("TabLevel2", "TabLevel2",
                                             True, _
                                             ValuePropogationFlags.ValueToCriteria))
      .Relationship.Add(New RelationshipPair("TabLevel3", "TabLevel3",
                                             True, _
                                             ValuePropogationFlags.ValueToCriteria))
      .Relationship.Add(New RelationshipPair("Operation", "Operation",
                                             True, _
                                             ValuePropogationFlags.ValueToCriteria))
      .Relationship.RelationshipType = RelationshipTypeEnum.Simple
      .AccessModifier = AccessModifiers.CodeOnly
      Schema.Add(.Self)
    End With

    ' The schema is registered only after all its properties have been added.
    Schemas.Add(Schema)
  End Sub

#Region " Shared PropertyDescriptors "
  ''' <summary>
  ''' Resolves the item API type and looks for a public shared PropertyDescriptors method on it. If
  ''' one is found, it is invoked with no instance and no arguments; otherwise
  ''' TypeDescriptor.GetProperties supplies the default descriptors for that type.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim collCALNENIX As Type = App.GetAPITypeForInterface(GetType(ISecurityApplicationOperation))
    ' FlattenHierarchy also finds a shared PropertyDescriptors declared on a base class. If more
    ' than one public shared overload of that name exists, GetMethod throws
    ' AmbiguousMatchException.
    Dim collPropertyDescriptors As MethodInfo = collCALNENIX.GetMethod("PropertyDescriptors", _
                                                                    BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
    If collPropertyDescriptors Is Nothing Then
      'return default property descriptor for type
      Return TypeDescriptor.GetProperties(collCALNENIX)
    Else
      'call IBusinessObject.PropertyDescriptors
      Return CType(collPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function
#End Region

End Class
End Namespace
