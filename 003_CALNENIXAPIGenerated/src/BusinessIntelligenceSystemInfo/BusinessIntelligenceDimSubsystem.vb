' Defines a bindable list of subsystem dimension records and the record type itself, both tied to
' the BIS_DIM_SUBSYSTEM table through a schema built in code. The list class resolves its concrete
' list and item types through App.GetAPITypeForInterface, builds a schema that maps eight
' properties to columns, and wraps the base collection's indexing, adding, creating, removing and
' filling in typed members. The item class reads and writes each value through Getter and Setter,
' using the same property names that the schema declares. Both classes expose a shared
' PropertyDescriptors. The list version finds the item type's static method by reflection, so it
' returns the item's fixed column order when the resolved type is the item class.
Option Explicit On
Option Strict On


Namespace BusinessIntelligenceSystemInfo

  ''' <summary>
  ''' A collection of Business Intelligence System Sub System Dim related Business Objects
  ''' </summary>
  <Serializable()> _
  <ComponentModel.ListBindable(True)> _
  <ComponentModel.Bindable(True)> _
  <ComponentModel.Description("A collection of Business Intelligence System Dim Subsystem objects")> _
  Public Class BusinessIntelligenceDimSubsystems
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystems

#Region " Constructors "
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' The constructors should be left empty. Put all initialization
    ' code in Initialize
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hands the organisation and unit identifiers to the base collection unchanged. No setup of
    ''' its own is done here.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a collection with a given name under a parent object. If the name is empty,
    ''' InitializeClass later replaces it with the default list name.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It passes the stored data to the base so a serialized list can
    ''' be rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                  ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Sets the list's identity. A default name is applied only when none was given. The interface
    ''' fields are filled before the concrete types are resolved from them, because the App lookup
    ''' needs the interface. InitializeSchema reads _ListInterface.FullName, so it depends on this
    ''' method having run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "BusinessIntelligenceDimSubsystems"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo
      _ListInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystems)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

    ''' <summary>
    ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing. With three
    ''' items, indexes 0 to 2 return items, while -1 or 3 return Nothing. Both bounds are checked
    ''' together, since And does not short-circuit.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), 
                            CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads only the rows for one subsystem key. Any earlier filter conditions are reset first, so
    ''' a previous Fill's conditions do not combine with this one. Then the parameterless base Fill
    ''' runs with the single SubsystemKey condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(SubsystemKey As String)
      Filter.Reset()
      Filter.Add("SubsystemKey", SubsystemKey)
      
      Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base and reports Count - 1, which is the last position in the list. With
    ''' two items already present, the result is 2, provided the base Add appended exactly one item.
    ''' </summary>
    Public Function Add(Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem) As Integer
      MyBase.Add(Item)
      Return Count - 1
    End Function


    ''' <summary>
    ''' Thin typed wrapper over the base AddNew. The cast fails if the base returns an object that
    ''' does not implement the item interface.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem)
    End Function

    ''' <summary>
    ''' Differs from AddNew because it goes through BaseCreateNew and then explicitly marks the
    ''' object as new before returning it.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem
      Dim Item As CALNENIX.API.Core.IBusinessObject
      Item = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True
      Return DirectCast(Item, CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem)
    End Function

    ''' <summary>
    ''' Typed wrapper that lets callers remove by interface reference. All the removal work is done
    ''' by the base.
    ''' </summary>
    Public Sub Remove(Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem)
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes the table behind the list. Each property entry pairs a property name with a column
    ''' name, and these names are the same strings the item class passes to Getter and Setter, so
    ''' both sides must be kept in step. The schema is registered only at the end, after all eight
    ''' entries are added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
      Dim Prop As CALNENIX.API.Core.IValuePropertyInfo
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Business Intelligence System Dim Subsystem"
      Schema.TableName = "BIS_DIM_SUBSYSTEM"
      Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Subsystem Key
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.StringValuePropertyInfo()
      With Prop
        .Name = "SubsystemKey"
        .ColumnName = "SUBSYSTEM_KEY"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Subsystem Key"
        .Description = "Subsystem Key"
        .IsValueType = True
        .IsRequired = True
        ' SubsystemKey is the only property given a KeyPosition, so it alone forms the key. Its
        ' four-character limit keeps keys short. The item class exposes this property read-only.
        .KeyPosition = 1
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 4
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "varchar"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Subsystem
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With Prop
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Subsystem"
        .Description = "Subsystem"
        .IsValueType = True
        .IsRequired = True
        ' Subsystem and SubsystemName allow up to 8000 characters. They are the only properties
        ' the item class lets callers set.
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 8000
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "varchar"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Subsystem Name
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With Prop
        .Name = "SubsystemName"
        .ColumnName = "SUBSYSTEM_NAME"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Subsystem Name"
        .Description = "Subsystem Name"
        .IsValueType = True
        .IsRequired = True
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 8000
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "varchar"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Added By
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With Prop
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 20
        ' The User capitalization rule and the USER_ID type reference apply to both the AddedBy
        ' and the ChangedBy user columns.
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.User
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "USER_ID"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Added On
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.DateValuePropertyInfo
      With Prop
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "datetime"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Changed By
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.StringValuePropertyInfo
      With Prop
        ' ChangedBy and ChangedOn are the only properties not marked IsRequired, so rows that were
        ' never modified can leave them empty.
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).MaxLength = 20
        DirectCast(Prop, CALNENIX.API.Core.StringValuePropertyInfo).Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.User
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "USER_ID"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Changed On
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.DateValuePropertyInfo
      With Prop
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "datetime"
      End With
      Schema.Add(Prop)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Concurrency ID
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Prop = New CALNENIX.API.Core.LongValuePropertyInfo
      With Prop
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' The concurrency value defaults to 0 and is limited to 0 through 999999999999. The
        ' twelve-nine upper bound fits in a Long.
        DirectCast(Prop, CALNENIX.API.Core.LongValuePropertyInfo).DefaultValue = 0
        DirectCast(Prop, CALNENIX.API.Core.LongValuePropertyInfo).MinValue = 0
        DirectCast(Prop, CALNENIX.API.Core.LongValuePropertyInfo).MaxValue = 999999999999
        Prop.AccessModifier = Enumerations.AccessModifiers.Public
        Prop.TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(Prop)

      Schemas.Add(Schema)
    End Sub

    ''' <summary>
    ''' Returns the item's property descriptors without needing an instance. FlattenHierarchy also
    ''' lets a public static PropertyDescriptors inherited from a base class count as a match.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim ItemType As Type
      Dim miProp As Reflection.MethodInfo
      ItemType = App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem))

      ' See if the class has a PropertyDescriptors method
      miProp = ItemType.GetMethod("PropertyDescriptors",
                                  Reflection.BindingFlags.Static Or
                                  Reflection.BindingFlags.Public Or
                                  Reflection.BindingFlags.FlattenHierarchy)
      ' If no such method exists, the framework's default property list is returned, which carries
      ' none of the item's sort order.
      If miProp Is Nothing Then
        ' No type specific PropertyDescriptors found.
        Return ComponentModel.TypeDescriptor.GetProperties(ItemType)
      Else
        ' Call the class's PropertyDescriptors, which handles sorting.
        Return DirectCast(miProp.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

  ''' <summary>
  ''' Represents a Business Intelligence System Dim Subsystem
  ''' </summary>
  <Serializable()> _
  <ComponentModel.Description("Business Intelligence System Dim Subsystem")> _
  Public Class BusinessIntelligenceDimSubsystem
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem

#Region " Constructors "
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' The constructors should be left empty. Put all initialization
    ' code in Initialize
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Creates an item owned by a collection. The ContainerType property names the list class this
    ''' item belongs to.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Creates an item from a database row within its collection. This is how loaded records get
    ''' their values.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                  ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Links the item back to its list class. The list class in turn resolves its item type through
    ''' App, so the two types point at each other.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As type
      Get
        Return GetType(BusinessIntelligenceDimSubsystems)
      End Get
    End Property

#Region " Properties "
    Public Overridable ReadOnly Property SubsystemKey() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.SubsystemKey
      Get
        ' DirectCast needs the stored value to be exactly a String. The Date and Long getters
        ' below likewise need a boxed Date or Long, not merely a value that could be converted.
        Return DirectCast(Getter("SubsystemKey"), String)
      End Get
    End Property

    Public Overridable Property Subsystem() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.Subsystem
      Get
        Return DirectCast(Getter("Subsystem"), String)
      End Get
      Set(Value As String)	
        ' Writes through Setter under the same name the schema uses. Any validation such as
        ' MaxLength comes from that schema entry rather than from this class.
        Setter("Subsystem", Value)
      End Set
    End Property

    Public Overridable Property SubsystemName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.SubsystemName
      Get
        Return DirectCast(Getter("SubsystemName"), String)
      End Get
      Set(Value As String)	
        Setter("SubsystemName", Value)
      End Set
    End Property

    ''' <summary>
    ''' Audit fields have only getters here, so callers cannot set who added or changed the record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.AddedBy
      Get
        Return DirectCast(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.AddedOn
      Get
        Return DirectCast(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.ChangedBy
      Get
        Return DirectCast(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.ChangedOn
      Get
        Return DirectCast(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Read-only here as well. A boxed Integer stored under this name would fail the DirectCast to
    ''' Long.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem.ConcurrencyId
      Get
        Return DirectCast(Getter("ConcurrencyId"), Long)
      End Get
    End Property
#End Region

#Region " PropertyDescriptors and Sort Orders "
    ''' <summary>
    ''' Builds the item's sorted property list. The list class's PropertyDescriptors calls this
    ''' method through reflection when it resolves to this type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim Attributes(0) As Attribute
      ' VB array bounds are upper indexes, so SortOrder(7) holds the eight names assigned below.
      Dim SortOrder(7) As String
      Dim itemtype As Type

      ' The sort order follows the order of the schema entries: key first, then descriptive
      ' fields, then audit fields, and ConcurrencyId last.
      SortOrder(0) = "SubsystemKey"
      SortOrder(1) = "Subsystem"
      SortOrder(2) = "SubsystemName"
      SortOrder(3) = "AddedBy"
      SortOrder(4) = "AddedOn"
      SortOrder(5) = "ChangedBy"
      SortOrder(6) = "ChangedOn"
      SortOrder(7) = "ConcurrencyId"

      ' Only properties marked Bindable(True) are requested from the type cache, so unbindable
      ' members drop out before sorting.
      Attributes(0) = New ComponentModel.BindableAttribute(True)

      itemtype = App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimSubsystem))
      Dim PropertyDescriptorCollection As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(itemtype, Attributes)
      ' Sorting by the name array puts the listed properties in this fixed order regardless of
      ' reflection order.
      Return PropertyDescriptorCollection.Sort(SortOrder)
    End Function
#End Region

  End Class

End Namespace
