' Defines a bindable collection and its item type for membership directory setup detail sections,
' mapped to the MBR_DIR_SETUP_DETAIL_SECTION table. The collection's InitializeSchema describes
' each column with its limits and defaults, plus a composed child list of section details. The
' item reads and writes each field through the base Getter and Setter using the property names
' registered in that schema, so the two sets of names must match exactly. InitializeClass resolves
' the concrete list and item types from their interfaces through [Global].App. The shared
' PropertyDescriptors methods on both classes use the same lookup to expose bindable properties in
' a fixed order.
Imports CALNENIX
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Enumerations

Namespace MembershipInfo


  ''' <summary>
  ''' Represents a collection of MembershipDirSetupDetailSection objects.
  ''' </summary>
  <Serializable(), _
  System.ComponentModel.Bindable(True), _
  System.ComponentModel.ListBindable(True), _
  System.ComponentModel.Description("A collection of Membership Dir Setup Detail Section objects")> _
  Public Class MembershipDirSetupDetailSections
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSections

    ''' <summary>
    ''' Creates a blank new collection.
    ''' </summary>
    ''' <remarks>Use this constructor to create a new MembershipDirSetupDetailSections and pass it to the Store method on the object you want it attached to</remarks>
    Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a collection based on the member objects in the database.
    ''' </summary>
    ''' <remarks>Use this constructor to create and initial fill the collection from the database</remarks>
    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a collection based on the member object in the database
    ''' </summary>
    ''' <remarks>Use this constructor to create a new MembershipDirSetupDetailSection and pass it to the Store method on the object you want it attached to</remarks>
    Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; it hands the stored
    ''' state straight to the base collection.
    ''' </summary>
    Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up naming and type information before the collection is used. The interface-to-type
    ''' lookups let [Global].App supply whatever concrete classes are registered for these
    ''' interfaces.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeClass()
      ' A name supplied through the Name/ParentObject constructor is kept; only an empty name
      ' falls back to the default.
      If Me.Name.Length = 0 Then
        Me.Name = "MembershipDirSetupDetailSections"
      End If
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MembershipInfo
      _ListInterface = GetType(IMembershipDirSetupDetailSections)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IMembershipDirSetupDetailSection)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed indexer that returns Nothing instead of throwing for an out-of-range index. For
    ''' example, with three items, indexes 0 to 2 return items, while 3 or -1 return Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipDirSetupDetailSection Implements API.MembershipInfo.IMembershipDirSetupDetailSections.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), IMembershipDirSetupDetailSection)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the one row whose key matches the given id.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MembershipDirSetupDetailSectionId As Long)
      ' The filter is reset first so that criteria left over from an earlier Fill are not combined
      ' with this key.
      Me.Filter.Reset()
      ' The id is passed as text, so 42 becomes the criterion value "42".
      Me.Filter.Add("MembershipDirSetupDetailSectionId", CStr(MembershipDirSetupDetailSectionId))
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds an existing item and reports Count - 1 as its position. For example, a collection
    ''' holding 2 items grows to 3, and 2 is returned.
    ''' </summary>
    Public Function Add(ByVal Item As IMembershipDirSetupDetailSection) As Integer
      MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
      Return Me.Count - 1
    End Function


    ''' <summary>
    ''' Shadows the base AddNew only to return the item through its typed interface.
    ''' </summary>
    Public Shadows Function AddNew() As IMembershipDirSetupDetailSection
      Return CType(MyBase.AddNew, IMembershipDirSetupDetailSection)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it with IsNewObjectFlag so it is treated as a
    ''' new object. The flag is set here explicitly, unlike AddNew, which returns the base result
    ''' unchanged.
    ''' </summary>
    Public Shadows Function CreateNew() As IMembershipDirSetupDetailSection
      Dim newObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
      newObject.IsNewObjectFlag = True
      Return CType(newObject, IMembershipDirSetupDetailSection)
    End Function

    Public Sub Remove(ByVal Item As IMembershipDirSetupDetailSection)
      MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection: the table, each column mapping, the value
    ''' rules, and the child relationship. The Name strings given here are the keys the item class
    ''' passes to Getter and Setter.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeSchema()
      Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
      ' The schema is named after the list interface's full name, so it depends on InitializeClass
      ' having set _ListInterface first.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Membership Dir Setup Detail Section"
      Schema.TableName = "MBR_DIR_SETUP_DETAIL_SECTION"
      Schema.UsePrimarySearchGroup = CBool("False")
      ' The numeric codes here and in each PropertyType are converted from string literals to
      ' their enumerations.
      Schema.DatabaseObjectType = CType(CInt("0"), CALNENIX.API.Core.DatabaseObjectTypeEnum)


      ' Primary key: it is key position 1, auto-numbered, generated before saving, required, and
      ' read-only on update. Its allowed range is 0 to 999999999999, which is twelve digits.
      Dim sp0 As New CALNENIX.API.Core.LongValuePropertyInfo()
      With sp0
           .Name = "MembershipDirSetupDetailSectionId"
           .ColumnName = "MBR_DIR_SETUP_DETAIL_SECTION_ID"
           .Type = GetType(Long)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Membership Dir Setup Detail Section Id"
           .Description = "Membership Dir Setup Detail Section Id"
           .IsValueType = True
           .IsAutoNumbered = True
           .IsNumberGeneratedUpfront = True
           .IsRequired = True
           .IsReadOnly.OnUpdate = True
           .KeyPosition = CInt("1")
           .MinValue = CType(CLng("0"), Long)
           .MaxValue = CType(CLng("999999999999"), Long)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "NUMERIC_ID"
           End With
      Schema.Add(sp0)

      ' Required link to the owning setup record, with the same twelve-digit range as the key.
      Dim sp1 As New CALNENIX.API.Core.LongValuePropertyInfo()
      With sp1
           .Name = "MembershipDirSetupId"
           .ColumnName = "MBR_DIR_SETUP_ID"
           .Type = GetType(Long)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Membership Dir Setup Id"
           .Description = "Membership Dir Setup Id"
           .IsValueType = True
           .IsRequired = True
           .MinValue = CType(CLng("0"), Long)
           .MaxValue = CType(CLng("999999999999"), Long)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "NUMERIC_ID"
           End With
      Schema.Add(sp1)

      ' Required small integer from 0 to 255 that defaults to 1.
      Dim sp2 As New CALNENIX.API.Core.IntegerValuePropertyInfo()
      With sp2
           .Name = "TableIndex"
           .ColumnName = "TABLE_INDEX"
           .Type = GetType(Integer)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Table Name"
           .Description = "Table Name"
           .IsValueType = True
           .IsRequired = True
           .DefaultValue = CType(CInt("1"), Integer)
           .MinValue = CType(CInt("0"), Integer)
           .MaxValue = CType(CInt("255"), Integer)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "int"
           End With
      Schema.Add(sp2)

      ' Optional title, limited to 50 characters.
      Dim sp3 As New CALNENIX.API.Core.StringValuePropertyInfo()
      With sp3
           .Name = "SectionTitle"
           .ColumnName = "SECTION_TITLE"
           .Type = GetType(String)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Section Title"
           .Description = "Section Title"
           .IsValueType = True
           .MaxLength = CInt("50")
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "MEDIUM_DESCRIPTION"
           End With
      Schema.Add(sp3)

      ' Required audit column that is limited to 20 characters, with the literal text "user_name"
      ' as its default. The item class exposes it as read-only.
      Dim sp4 As New CALNENIX.API.Core.StringValuePropertyInfo()
      With sp4
           .Name = "AddedBy"
           .ColumnName = "ADDOPER"
           .Type = GetType(String)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Added By"
           .Description = "Added By"
           .IsValueType = True
           .IsRequired = True
           .DefaultValue = CType("user_name", String)
           .MaxLength = CInt("20")
           .Capitalization = CType(CInt("5"), CALNENIX.Enumerations.CapitalizationRuleEnum)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "USER_ID"
           End With
      Schema.Add(sp4)

      ' The default is computed as the date on which this schema is built, not the date on which a
      ' row is saved.
      Dim sp5 As New CALNENIX.API.Core.DateValuePropertyInfo()
      With sp5
           .Name = "AddedOn"
           .ColumnName = "ADDDATE"
           .Type = GetType(Date)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Added On"
           .Description = "Added On"
           .IsValueType = True
           .IsRequired = True
           .DefaultValue = CType(Date.Today.Date, Date)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "datetime"
           End With
      Schema.Add(sp5)

      ' Optional audit column with the same length and capitalization rule as AddedBy.
      Dim sp6 As New CALNENIX.API.Core.StringValuePropertyInfo()
      With sp6
           .Name = "ChangedBy"
           .ColumnName = "MODOPER"
           .Type = GetType(String)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Changed By"
           .Description = "Changed By"
           .IsValueType = True
           .MaxLength = CInt("20")
           .Capitalization = CType(CInt("5"), CALNENIX.Enumerations.CapitalizationRuleEnum)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "USER_ID"
           End With
      Schema.Add(sp6)

      Dim sp7 As New CALNENIX.API.Core.DateValuePropertyInfo()
      With sp7
           .Name = "ChangedOn"
           .ColumnName = "MODDATE"
           .Type = GetType(Date)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Changed On"
           .Description = "Changed On"
           .IsValueType = True
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "datetime"
           End With
      Schema.Add(sp7)

      ' Required text of up to 9 characters that defaults to "0". The item class exposes it as
      ' read-only.
      Dim sp8 As New CALNENIX.API.Core.StringValuePropertyInfo()
      With sp8
           .Name = "ConcurrencyId"
           .ColumnName = "CONCURRENCY_ID"
           .Type = GetType(String)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Concurrency Id"
           .Description = "Concurrency Id"
           .IsValueType = True
           .IsRequired = True
           .DefaultValue = CType("0", String)
           .MaxLength = CInt("9")
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "CONCURRENCY_ID"
           End With
      Schema.Add(sp8)

      ' Optional ordering value that defaults to 0, with no range set.
      Dim sp9 As New CALNENIX.API.Core.IntegerValuePropertyInfo()
      With sp9
           .Name = "SortOrder"
           .ColumnName = "SORT_ORDER"
           .Type = GetType(Integer)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Sort Order"
           .Description = ""
           .IsValueType = True
           .DefaultValue = CType(CInt("0"), Integer)
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "SORT_ORDER"
           End With
      Schema.Add(sp9)

      ' Required text with no MaxLength set on this property.
      Dim sp10 As New CALNENIX.API.Core.StringValuePropertyInfo()
      With sp10
           .Name = "TableName"
           .ColumnName = "TABLE_NAME"
           .Type = GetType(String)
           .PropertyType = CType(CInt("0"), CALNENIX.Enumerations.PropertyTypeEnum)
           .Caption = "Table Name"
           .Description = "Table Name"
           .IsValueType = True
           .IsRequired = True
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .TypeRef = "MEDIUM_DESCRIPTION"
           End With
      Schema.Add(sp10)

      ' Code-valued column whose allowed codes are selected by two parameters: Type DISPLAY_TYPE
      ' and Subsystem MBR.
      Dim sp11 As New CALNENIX.API.Core.CodePropertyInfo()
      With sp11
           .Name = "RelationshipType"
           .ColumnName = "RELATIONSHIP_TYPE_CODE"
           .IsValueType = True
           .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
           .Type = GetType(CALNENIX.API.Core.AppCode)
           .Caption = "Relationship Type"
           .Description = "Relationship Type"
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "DISPLAY_TYPE", False))
           .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MBR", False))
           End With
      Schema.Add(sp11)

      ' Composed child collection of section details. It is linked on
      ' MembershipDirSetupDetailSectionId, and that key is propagated from this record to its
      ' children only.
      Dim sp12 As New CALNENIX.API.Core.ListPropertyInfo()
      With sp12
           .Name = "SectionDetailParameterList"
           .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails)
           .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Reference
           .Caption = "Section Detail Parameter List"
           .Description = "Section Detail Parameter List"
           .IsValueType = False
           .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails)
           .Relationship.MinOccurs = CInt("0")
           .Relationship.MaxOccurs = CInt("0")
           .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MembershipDirSetupDetailSectionId", "MembershipDirSetupDetailSectionId", True, CALNENIX.Enumerations.ValuePropogationFlags.PropogateToChildOnly))
           .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
           .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected_
           End With
      Schema.Add(sp12)


      ' The schema takes effect only once it is added here, so any new property must be added to
      ' Schema before this line.
      Me.Schemas.Add(Schema)
    End Sub

    ''' <summary>
    ''' Returns descriptors for the concrete item type. If that type has a public static
    ''' PropertyDescriptors method, including one that is inherited, the method is invoked with no
    ''' arguments. Otherwise the method falls back to TypeDescriptor.GetProperties.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim tp As Type = [Global].App.GetAPITypeForInterface(GetType(IMembershipDirSetupDetailSection))

      Dim mi As System.Reflection.MethodInfo = tp.GetMethod("PropertyDescriptors", _
          Reflection.BindingFlags.Static Or _
          Reflection.BindingFlags.Public Or _
          Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(tp)
      End If
      Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

  End Class

  ''' <summary>
  ''' Single detail section record. Each value is stored in the base business object under its
  ''' schema property name, and the typed properties below only convert to and from that store.
  ''' </summary>
  <Serializable(), _
  System.ComponentModel.Description("Membership Dir Setup Detail Section")> _
  Public Class MembershipDirSetupDetailSection
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection


    Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Builds an item from an existing data row on behalf of its collection.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Points back to the collection class whose InitializeSchema defines this item's fields.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(MembershipDirSetupDetailSections)
      End Get
    End Property


  ''' <summary>
  ''' Key property. The schema marks it read-only on update, so setting it is intended for new
  ''' records.
  ''' </summary>
  Public Overridable Property MembershipDirSetupDetailSectionId() As Long Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.MembershipDirSetupDetailSectionId
    Get
      Return CType(Getter("MembershipDirSetupDetailSectionId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("MembershipDirSetupDetailSectionId", Value)
    End Set
  End Property


  Public Overridable Property MembershipDirSetupId() As Long Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.MembershipDirSetupId
    Get
      Return CType(Getter("MembershipDirSetupId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("MembershipDirSetupId", Value)
    End Set
  End Property


  Public Overridable Property TableIndex() As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.TableIndex
    Get
      Return CType(Getter("TableIndex"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("TableIndex", Value)
    End Set
  End Property

  Public Overridable Property RelationshipType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.RelationshipType
    Get
      Return CType(Getter("RelationshipType"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal value As CALNENIX.API.Core.ICode)
      Setter("RelationshipType", value)
    End Set
  End Property

  ''' <summary>
  ''' Text form of RelationshipType, for binding. The setter looks up the given text in the current
  ''' code's List and stores the resulting code object. It therefore needs RelationshipType to be
  ''' non-null before it is assigned.
  ''' </summary>
  Public Property RelationshipTypeString() As String
    Get
      Return CStr(Getter("RelationshipType", True))
    End Get
    Set(ByVal value As String)
      Me.RelationshipType = Me.RelationshipType.List(value).ToCodeObject
    End Set
  End Property


  Public Overridable Property SectionTitle() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.SectionTitle
    Get
      Return CType(Getter("SectionTitle"), String)
    End Get
    Set(ByVal Value As String)
      Setter("SectionTitle", Value)
    End Set
  End Property


  ''' <summary>
  ''' Has no setter because the value comes from the schema default or from stored data.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property


  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property


  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property


  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), Date)
    End Get
  End Property


  ''' <summary>
  ''' Read-only here. The schema gives it a default of "0" and a limit of 9 characters.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), String)
    End Get
  End Property


  Public Overridable Property SortOrder() As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.SortOrder
    Get
      Return CType(Getter("SortOrder"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("SortOrder", Value)
    End Set
  End Property


  ''' <summary>
  ''' Read-only reference to the composed child collection. Children are changed through the
  ''' returned collection rather than by replacing it.
  ''' </summary>
  Public Overridable ReadOnly Property SectionDetailParameterList() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.SectionDetailParameterList
    Get
      Return CType(Getter("SectionDetailParameterList"), CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails)
    End Get
  End Property


  Public Overridable Property TableName() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection.TableName
    Get
      Return CType(Getter("TableName"), String)
    End Get
    Set(ByVal Value As String)
      Setter("TableName", Value)
    End Set
  End Property


    ''' <summary>
    ''' Returns the bindable properties of the concrete item type, sorted so that these twelve names
    ''' come first in the listed order. SectionDetailParameterList is not among them, so if it is
    ''' bindable, Sort places it after the named ones.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim properties() As String = {"MembershipDirSetupDetailSectionId", "MembershipDirSetupId", "TableIndex", "RelationshipType", "SectionTitle", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "SortOrder", "TableName"}
      ' The single BindableAttribute(True) filter limits the result to properties that are marked
      ' bindable.
      Dim attributes(0) As System.Attribute
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection
      pdc = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection)), attributes)
      ' PropertyDescriptorCollection.Sort puts the named properties first in array order and sorts
      ' any others by name after them.
      Return pdc.Sort(properties)
    End Function

  End Class

End Namespace
