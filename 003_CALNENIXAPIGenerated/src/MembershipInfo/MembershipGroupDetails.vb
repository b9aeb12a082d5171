' Holds a typed, data-bindable list of membership group detail business objects on top of the
' generic business object collection. InitializeClass sets the collection's name, namespace and
' list and item interfaces, and asks App for the concrete types behind those interfaces.
' InitializeSchema then builds the table mapping, the four-part key and the links to related
' collections. That schema reads _ListInterface, so InitializeClass must already have run. Fill
' loads rows through the base Filter and the parameterless Fill, while the Add, AddNew, CreateNew
' and Remove wrappers convert between the item interface and the base business object type.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports [Global]

Namespace MembershipInfo
''' <summary>
''' A typed collection of membership group detail items. The Bindable and ListBindable attributes
''' let designers and data-binding code treat the whole class as a bindable list.
''' </summary>
<Serializable()> <Description("A collection of MembershipGroupDetail objects.")> <Bindable(True)> <ListBindable(True)> Public Class MembershipGroupDetails
  Inherits API.Core.BusinessObjectCollection
  Implements API.MembershipInfo.IMembershipGroupDetails

#Region " Public Constructors "
  ''' <summary>
  ''' Each constructor only forwards to the matching base constructor; no state is set here.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Scopes the collection to an organization and org unit through the base constructor.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Gives the collection a name and a parent business object. A name passed here is kept by
  ''' InitializeClass, which only fills in a default when the name is empty.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that hands the serialized state to the base class, matching the
  ''' Serializable attribute on the class.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region "Initialize this class"
  Protected Overrides Sub InitializeClass()
    ' Keeps any name already assigned and only falls back to the default when the name has zero
    ' length.
    If (Name.Length = 0) Then Name = "MembershipGroupDetails"
    CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.MembershipInfo
    _ListInterface = GetType(API.MembershipInfo.IMembershipGroupDetails)
    ' The concrete list and item types are looked up from their interfaces at run time through
    ' App, rather than named directly in this class.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(API.MembershipInfo.IMembershipGroupDetail)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub
#End Region

#Region " IMembershipGroupDetails "
#Region " Public Properties "
  Public ReadOnly Property Item(ByVal nIndex As Integer) As API.MembershipInfo.IMembershipGroupDetail
    Get
      ' An out-of-range index returns Nothing instead of throwing. With 3 items, Item(3) and
      ' Item(-1) both return Nothing, while Item(2) returns the last item.
      If (nIndex >= 0 And nIndex < Items.Count) Then Return Me.Items(nIndex)
      Return Nothing
    End Get
  End Property
#End Region

#Region " Public Methods "
#Region " Fill "
  ''' <summary>
  ''' Loads the details for one organization, org unit, member group and level. The four filter
  ''' names match the schema properties that carry key positions 1 to 4.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MemberGroup As String, ByVal Level1 As String)

    ' Clears criteria left from any earlier call first, so that only the four values below apply
    ' to this load.
    Filter.Reset()
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("MemberGroup", MemberGroup)
    Filter.Add("Level1", Level1)

    '' Fill the object
    Fill()

  End Sub
#End Region

#Region " Add, AddNew, CreateNew, Remove "
  ''' <summary>
  ''' Returns the new item's index as Count - 1, read after the base add. With 2 items already
  ''' present, Count becomes 3 and the method returns 2, which is the item's position when the base
  ''' appends it at the end.
  ''' </summary>
  Public Function Add(ByVal Item As API.MembershipInfo.IMembershipGroupDetail) As Integer
    MyBase.Add(Item)
    Return (Count - 1)
  End Function

  ''' <summary>
  ''' Shadows the base AddNew so callers get the item interface back. DirectCast throws
  ''' InvalidCastException if the base returns an object that does not implement it.
  ''' </summary>
  Public Shadows Function AddNew() As API.MembershipInfo.IMembershipGroupDetail
    Return DirectCast(MyBase.AddNew(),API.MembershipInfo.IMembershipGroupDetail)
  End Function

  ''' <summary>
  ''' Builds the object through BaseCreateNew and sets IsNewObjectFlag on it before returning it as
  ''' the item interface.
  ''' </summary>
  Public Shadows Function CreateNew() As API.MembershipInfo.IMembershipGroupDetail
    Dim Temp As API.Core.IBusinessObject = MyBase.BaseCreateNew()
    Temp.IsNewObjectFlag = True
    Return DirectCast(Temp,API.MembershipInfo.IMembershipGroupDetail)
  End Function

  Public Overloads Sub Remove(ByVal Item As API.MembershipInfo.IMembershipGroupDetail)
    ' The cast to IBusinessObject selects the base Remove overload, rather than calling this
    ' overload again.
    MyBase.Remove(DirectCast(Item,API.Core.IBusinessObject))
  End Sub
#End Region
#End Region
#End Region

#Region "Schema Initialization"
  ''' <summary>
  ''' Builds the single schema that maps each item property to a column of the MBR_GROUP_DETAIL
  ''' table and describes its key parts, validation limits and related collections. The schema is
  ''' registered in Schemas only after every property has been added.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim _Schema As API.Core.ISchema = New API.Core.Schema()

    ' The schema is named after the list interface's full name. This needs _ListInterface to have
    ' been set by InitializeClass; otherwise FullName would be read from Nothing.
    _Schema.Name = _ListInterface.FullName
    _Schema.ItemCaption = "Membership Group Detail"
    _Schema.TableName = "MBR_GROUP_DETAIL"
    _Schema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

    #Region "Initialize the schema property list"
    #Region " OrganizationId "
    ' OrganizationId is required, capped at 8 characters, uppercased, and is key part 1.
    Dim _OrganizationId As API.Core.StringValuePropertyInfo = new API.Core.StringValuePropertyInfo
    With _OrganizationId
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = true
      .IsRequired = true
      .KeyPosition = 1
      .MaxLength = 8
      .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "ORG"
    End With
    _Schema.Add(DirectCast(_OrganizationId,API.Core.IPropertyInfo))
    #End Region
    #Region " OrganizationUnitId "
    ' OrganizationUnitId uses the same 8-character uppercase rules as OrganizationId and is key
    ' part 2.
    Dim _OrganizationUnitId As API.Core.StringValuePropertyInfo = new API.Core.StringValuePropertyInfo
    With _OrganizationUnitId
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = true
      .IsRequired = true
      .KeyPosition = 2
      .MaxLength = 8
      .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "ORG"
    End With
    _Schema.Add(DirectCast(_OrganizationUnitId,API.Core.IPropertyInfo))
    #End Region
    #Region " Level1 "
    ' Level1 is key part 4 even though it is declared before MemberGroup (part 3). KeyPosition,
    ' not declaration order, fixes where each field sits in the key.
    Dim _Level1 As API.Core.StringValuePropertyInfo = new API.Core.StringValuePropertyInfo
    With _Level1
      .Name = "Level1"
      .ColumnName = "LEVEL1"
      .Type = GetType(String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Level 1"
      .Description = "This value property displays the Level 1."
      .IsValueType = true
      .IsRequired = true
      ' Level1 and MemberGroup are marked read-only on update. OrganizationId and
      ' OrganizationUnitId, the other key parts, do not set this.
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 4
      .MaxLength = 12
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "MBR_LEVEL"
    End With
    _Schema.Add(DirectCast(_Level1,API.Core.IPropertyInfo))
    #End Region
    #Region " Description "
    ' Description is required and capped at 50 characters. Unlike the ID fields, it sets no
    ' capitalization rule.
    Dim _Description As API.Core.StringValuePropertyInfo = new API.Core.StringValuePropertyInfo
    With _Description
      .Name = "Description"
      .ColumnName = "DESCR"
      .Type = GetType(String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Description"
      .Description = "This value property displays the description."
      .IsValueType = true
      .IsRequired = true
      .MaxLength = 50
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "MEDIUM_DESCRIPTION"
    End With
    _Schema.Add(DirectCast(_Description,API.Core.IPropertyInfo))
    #End Region
    #Region " ActiveFlag "
    ' ActiveFlag defaults to True, while IncludeZipLinksFlag and ZipLinkedFlag default to False.
    Dim _ActiveFlag As API.Core.BooleanValuePropertyInfo = new API.Core.BooleanValuePropertyInfo
    With _ActiveFlag
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Active"
      .Description = "This value property allows for the setting of the Active flag."
      .IsValueType = true
      .DefaultValue = True
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(DirectCast(_ActiveFlag,API.Core.IPropertyInfo))
    #End Region
    #Region " PrimaryFlag "
    ' PrimaryFlag is the only Boolean flag here that sets no DefaultValue.
    Dim _PrimaryFlag As API.Core.BooleanValuePropertyInfo = new API.Core.BooleanValuePropertyInfo
    With _PrimaryFlag
      .Name = "PrimaryFlag"
      .ColumnName = "PRIMARY_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Primary"
      .Description = "This value property allows for the setting of the Primary flag."
      .IsValueType = true
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(DirectCast(_PrimaryFlag,API.Core.IPropertyInfo))
    #End Region
    #Region " IncludeZipLinksFlag "
    Dim _IncludeZipLinksFlag As API.Core.BooleanValuePropertyInfo = new API.Core.BooleanValuePropertyInfo
    With _IncludeZipLinksFlag
      .Name = "IncludeZipLinksFlag"
      .ColumnName = "INCLUDE_ZIP_LINKS_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Include Zip Links"
      .Description = "This value property allows for the setting of the Include Zip Links flag."
      .IsValueType = true
      .DefaultValue = False
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(DirectCast(_IncludeZipLinksFlag,API.Core.IPropertyInfo))
    #End Region
    #Region " ZipLinkedFlag "
    Dim _ZipLinkedFlag As API.Core.BooleanValuePropertyInfo = new API.Core.BooleanValuePropertyInfo
    With _ZipLinkedFlag
      .Name = "ZipLinkedFlag"
      .ColumnName = "ZIP_LINKED_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Zip Linked"
      .Description = "This value property allows for the setting of the Zip Linked flag."
      .IsValueType = true
      .DefaultValue = False
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "YES_NO"
    End With
    _Schema.Add(DirectCast(_ZipLinkedFlag,API.Core.IPropertyInfo))
    #End Region
    #Region " AddedBy "
    ' AddedBy is required, while the matching ChangedBy is not. Both are capped at 20 characters
    ' and uppercased.
    Dim _AddedBy As API.Core.StringValuePropertyInfo = new API.Core.StringValuePropertyInfo
    With _AddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = true
      .IsRequired = true
      .MaxLength = 20
      .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "USER_ID"
    End With
    _Schema.Add(DirectCast(_AddedBy,API.Core.IPropertyInfo))
    #End Region
    #Region " AddedOn "
    ' AddedOn and ChangedOn are DateTime values. Unlike the other fields, they set no required
    ' flag or length limit.
    Dim _AddedOn As API.Core.DateValuePropertyInfo = new API.Core.DateValuePropertyInfo
    With _AddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(DateTime)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = true
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "datetime"
    End With
    _Schema.Add(DirectCast(_AddedOn,API.Core.IPropertyInfo))
    #End Region
    #Region " ChangedBy "
    Dim _ChangedBy As API.Core.StringValuePropertyInfo = new API.Core.StringValuePropertyInfo
    With _ChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = true
      .MaxLength = 20
      .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "USER_ID"
    End With
    _Schema.Add(DirectCast(_ChangedBy,API.Core.IPropertyInfo))
    #End Region
    #Region " ChangedOn "
    Dim _ChangedOn As API.Core.DateValuePropertyInfo = new API.Core.DateValuePropertyInfo
    With _ChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(DateTime)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = true
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "datetime"
    End With
    _Schema.Add(DirectCast(_ChangedOn,API.Core.IPropertyInfo))
    #End Region
    #Region " ConcurrencyId "
    ' ConcurrencyId is a Long limited to the range 0 through 999999999999.
    Dim _ConcurrencyId As API.Core.LongValuePropertyInfo = new API.Core.LongValuePropertyInfo
    With _ConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = true
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .TypeRef = "CONCURRENCY_ID"
    End With
    _Schema.Add(DirectCast(_ConcurrencyId,API.Core.IPropertyInfo))
    #End Region
    #Region " MemberGroup "
    ' MemberGroup is a code property typed as a lookup class. It sets no MaxLength or TypeRef and
    ' relies on that lookup type instead.
    Dim _MemberGroup As API.Core.CodePropertyInfo = new API.Core.CodePropertyInfo
    With _MemberGroup
      .Name = "MemberGroup"
      .ColumnName = "MEMBER_GROUP"
      .IsValueType = true
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
      .Type = GetType(API.Core.MemberGroupLookup)
      .Caption = "Member Group"
      .Description = "This code property displays the Member Group code."
      .KeyPosition = 3
      .IsRequired = true
      .IsReadOnly.OnUpdate = True
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
    End With
    _Schema.Add(DirectCast(_MemberGroup,API.Core.IPropertyInfo))
    #End Region
    #Region " RecordTypeCode "
    ' RecordTypeCode draws its allowed codes from AppCode, narrowed by the Subsystem and Type
    ' parameters added below.
    Dim _RecordTypeCode As API.Core.CodePropertyInfo = new API.Core.CodePropertyInfo
    With _RecordTypeCode
      .Name = "RecordTypeCode"
      .ColumnName = "RECORD_TYPE_CODE"
      .IsValueType = true
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
      .Type = GetType(API.Core.AppCode)
      .Caption = "Record Type"
      .Description = "This code property displays the Record Type code."
      .IsRequired = true
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
      .Parameters.Add(new API.Core.CodeParameter("Subsystem", "MBR", False))
      .Parameters.Add(new API.Core.CodeParameter("Type", "RECORD_TYPE", False))
    End With
    _Schema.Add(DirectCast(_RecordTypeCode,API.Core.IPropertyInfo))
    #End Region
    #Region " Products "
    ' Products links each detail to its product rows as a ParentChild relationship, matched on all
    ' four key fields.
    Dim _Products As API.Core.ListPropertyInfo = new API.Core.ListPropertyInfo
    With _Products
      .Name = "Products"
      .Type = GetType(API.MembershipInfo.IMembershipProducts)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = "This list property displays the products."
      .IsValueType = False
      With .Relationship
        .TargetCollectionInterface = GetType(API.MembershipInfo.IMembershipProducts)
        .MinOccurs = 0
        .MaxOccurs = 0
        ' Each pair matches a property of the same name on both sides and uses
        ' ValuePropogationFlags.All.
        .Add(new API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Add(new API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Add(new API.Core.RelationshipPair("MemberGroup", "MemberGroup", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Add(new API.Core.RelationshipPair("Level1", "Level1", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
      End With
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
    End With
    _Schema.Add(DirectCast(_Products,API.Core.IPropertyInfo))
    #End Region
    #Region " MemberGroupInfo "
    ' MemberGroupInfo is a ChildParent link matched on MemberGroup alone, so it does not depend on
    ' OrganizationId, OrganizationUnitId or Level1. MaxOccurs is 1 here, against 0 on the two
    ' ParentChild lists.
    Dim _MemberGroupInfo As API.Core.ListPropertyInfo = new API.Core.ListPropertyInfo
    With _MemberGroupInfo
      .Name = "MemberGroupInfo"
      ' The property is typed as the single-group interface, while TargetCollectionInterface below
      ' names the group collection. The other two list properties use the collection interface for
      ' both.
      .Type = GetType(API.MembershipInfo.IMembershipGroup)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Member Group Info"
      .Description = "This list property displays information about the member group."
      .IsValueType = False
      With .Relationship
        .TargetCollectionInterface = GetType(API.MembershipInfo.IMembershipGroups)
        .MinOccurs = 0
        .MaxOccurs = 1
        .Add(new API.Core.RelationshipPair("MemberGroup", "MemberGroup", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.ChildParent
      End With
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
    End With
    _Schema.Add(DirectCast(_MemberGroupInfo,API.Core.IPropertyInfo))
    #End Region
    #Region " MemberProductsView "
    ' MemberProductsView uses the same four-field ParentChild match as Products, but points at the
    ' product view list instead of the product collection.
    Dim _MemberProductsView As API.Core.ListPropertyInfo = new API.Core.ListPropertyInfo
    With _MemberProductsView
      .Name = "MemberProductsView"
      .Type = GetType(API.MembershipInfo.IMembershipProductViewList)
      .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Member Products"
      .Description = ""
      .IsValueType = False
      With .Relationship
        .TargetCollectionInterface = GetType(API.MembershipInfo.IMembershipProductViewList)
        .MinOccurs = 0
        .MaxOccurs = 0
        .Add(new API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Add(new API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Add(new API.Core.RelationshipPair("MemberGroup", "MemberGroup", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Add(new API.Core.RelationshipPair("Level1", "Level1", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.All))
        .RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
      End With
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.DefaultAccess
    End With
    _Schema.Add(DirectCast(_MemberProductsView,API.Core.IPropertyInfo))
    #End Region
    #End Region

    ' Registers the finished schema with the base class's Schemas collection once all properties
    ' have been added.
    Schemas.Add(_Schema)
  End Sub
#End Region

#Region "AutoLoad Property Descriptors"
  ''' <summary>
  ''' Shared and Shadows, so it is called on this class rather than on an instance. It returns the
  ''' item type's property descriptors, not the collection's own. It resolves the concrete item type
  ''' and looks for a public static PropertyDescriptors method on it, including inherited ones
  ''' through FlattenHierarchy.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
    '' Locate the API type for the item interface
    Dim _PropertyDescriptorType As Type = App.GetAPITypeForInterface(GetType(API.MembershipInfo.IMembershipGroupDetail))
    '' Get the shared Autoloader method for that type
    Dim LoadTypePropertyDescriptors As Reflection.MethodInfo = _PropertyDescriptorType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    '' Use reflection to execute the method if it exists,
    '' otherwise call the default TypeDescriptor.GetProperties method
    If (LoadTypePropertyDescriptors Is Nothing) Then
      ' If the item type has no such method, this falls back to the standard component-model
      ' descriptors for that type.
      Return TypeDescriptor.GetProperties(_PropertyDescriptorType)
    Else
      ' Invokes the static method with no target and no arguments. DirectCast throws
      ' InvalidCastException if the result is not a PropertyDescriptorCollection.
      Return DirectCast(LoadTypePropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function
#End Region

End Class
End Namespace
