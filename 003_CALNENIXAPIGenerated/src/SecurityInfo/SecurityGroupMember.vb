' Defines the security group member business object and its typed collection. Each
' SecurityGroupMember reads and writes fields through the base Getter and Setter, using property
' names that the collection's schema pairs with columns of the SEC_GROUP_MEMBER table.
' SecurityGroupMembers sets its name, namespace and item and list types in InitializeClass.
' InitializeSchema then builds the schema using _ListInterface, so the class setup has to come
' first. Fill loads members by the four key fields. The collection's shared PropertyDescriptors
' defers to the item type's own ordered list when one exists.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Visibility

Namespace SecurityInfo

#Region "Security Group Member class"
''' <summary>
''' This provides a representation of a single object.
''' </summary>
<Serializable()>
<ComponentModel.Description("Security Group Member")>
Public Class SecurityGroupMember

   Inherits BusinessObject
   Implements CALNENIX.API.SecurityInfo.ISecurityGroupMember


#Region " PropertyDescriptors "

   ''' <summary>
   ''' Gets the bindable properties of the type resolved for ISecurityGroupMember, filtered by
   ''' Bindable(True). It orders them by props and leaves any unnamed ones after.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' The four key fields come first, in the same order as their schema key positions 1 to 4,
      ' and the audit fields follow.
      Dim props() As String = New String() {"OrganizationId", "OrganizationUnitId", "UserId", "UserGroup", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
      Dim attributes() As Attribute = New Attribute() {New ComponentModel.BindableAttribute(True)}
      Dim pdc As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISecurityGroupMember)), attributes)
      Return pdc.Sort(props)
   End Function

#End Region

#Region " Constructors "
   ''' <summary>
   ''' Creates a new SecurityGroupMember Object
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(Container As IBusinessObjectCollection)
      ' Nothing is passed for the row, so the member joins its container without a supplied data
      ' row.
      MyBase.new(Container, Nothing)
   End Sub

   Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.new(Container, Row)
   End Sub

   ''' <summary>
   ''' Used to apply Schema during deserialization.
   ''' </summary>
   Public Sub New(Schema As ISchema)
      MyBase.new(Schema)
   End Sub

   Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' This is the constructor signature runtime serialization uses, and the state is restored by
      ' the base constructor.
      MyBase.new(info, context)
   End Sub

#End Region

#Region " Container Factory "

   ''' <summary>
   ''' Returns a new container
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType As Type
      Get
         ' Reports SecurityGroupMembers, defined below in this file, as the collection type for
         ' this item.
         Return GetType(SecurityGroupMembers)
      End Get
   End Property


#Region " OrganizationId Property Code "

   ''' <summary><b>This value property displays the organization ID.</b></summary>
   Public Overridable Property OrganizationId As String Implements ISecurityGroupMember.OrganizationId
      Get
         ' The key must equal the schema Name "OrganizationId", which InitializeSchema pairs with
         ' the ORG_ID column. The same holds for each accessor in this class.
         Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
         Setter("OrganizationId", Value)
      End Set
   End Property


#End Region

#Region " OrganizationUnitId Property Code "

   ''' <summary><b>This value property displays the Org Unit ID.</b></summary>
   Public Overridable Property OrganizationUnitId As String Implements ISecurityGroupMember.OrganizationUnitId
      Get
         Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
         Setter("OrganizationUnitId", Value)
      End Set
   End Property


#End Region

#Region " UserId Property Code "

   ''' <summary><b>This value property displays the user ID.</b></summary>
   Public Overridable Property UserId As String Implements ISecurityGroupMember.UserId
      Get
         Return CType(Getter("UserId"), String)
      End Get
      Set(Value As String)
         Setter("UserId", Value)
      End Set
   End Property


#End Region

#Region " UserGroup Property Code "

   ''' <summary><b>This value property displays the user group.</b></summary>
   Public Overridable Property UserGroup As String Implements ISecurityGroupMember.UserGroup
      Get
         Return CType(Getter("UserGroup"), String)
      End Get
      Set(Value As String)
         Setter("UserGroup", Value)
      End Set
   End Property


#End Region

#Region " AddedBy Property Code "

   ''' <summary><b>This value property displays the name of the person who created the record.</b></summary>
   Public Overridable ReadOnly Property AddedBy As String Implements ISecurityGroupMember.AddedBy
      Get
         ' The audit fields and ConcurrencyId expose no setter, so they can be read but not
         ' assigned through this class or ISecurityGroupMember.
         Return CType(Getter("AddedBy"), String)
      End Get
   End Property


#End Region

#Region " AddedOn Property Code "

   ''' <summary><b>This value property displays the date the record was created.</b></summary>
   Public Overridable ReadOnly Property AddedOn As DateTime Implements ISecurityGroupMember.AddedOn
      Get
         ' CType yields the default DateTime for a Nothing value, and raises InvalidCastException
         ' for a value that cannot convert.
         Return CType(Getter("AddedOn"), DateTime)
      End Get
   End Property


#End Region

#Region " ChangedBy Property Code "

   ''' <summary><b>This value property displays the name of the person who last modified the record.</b></summary>
   Public Overridable ReadOnly Property ChangedBy As String Implements ISecurityGroupMember.ChangedBy
      Get
         Return CType(Getter("ChangedBy"), String)
      End Get
   End Property


#End Region

#Region " ChangedOn Property Code "

   ''' <summary><b>This value property displays the date the record was last modified.</b></summary>
   Public Overridable ReadOnly Property ChangedOn As DateTime Implements ISecurityGroupMember.ChangedOn
      Get
         Return CType(Getter("ChangedOn"), DateTime)
      End Get
   End Property


#End Region

#Region " ConcurrencyId Property Code "

   ''' <summary><b>This value property displays the concurrency ID.</b></summary>
   Public Overridable ReadOnly Property ConcurrencyId As Long Implements ISecurityGroupMember.ConcurrencyId
      Get
         ' A Nothing value comes back as 0, the same as a stored zero.
         Return CType(Getter("ConcurrencyId"), Long)
      End Get
   End Property


#End Region

#End Region


End Class

#End Region

#Region "Security Group Member Collection Class"
''' <summary>
''' <b>This represents the collection class of SecurityGroupMember objects</b>
''' </summary>
<Serializable()>
<ComponentModel.ListBindable(True)>
<ComponentModel.Bindable(True)>
<ComponentModel.Description("A collection of SecurityGroupMember objects.")>
Public Class SecurityGroupMembers

	Inherits BusinessObjectCollection
	Implements CALNENIX.API.SecurityInfo.ISecurityGroupMembers

#Region " Constructors "
	''' <summary>
	''' Creates a new SecurityGroupMembers object.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

   Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub

   Public Sub New(Name As String, ParentObject As IBusinessObject)
      ' A non-empty Name passed here survives InitializeClass, which only assigns the default when
      ' Name is empty.
      MyBase.New(Name, ParentObject)
   End Sub

   Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' This is the serialization constructor signature, and it forwards to the base to restore
      ' state.
      MyBase.New(info, context)
   End Sub
#End Region

#Region " InitializeClass "

   ''' <summary>
   ''' This method provides class specific initialization
   ''' </summary>
   Protected Overrides Sub InitializeClass()

      ' if the caller didn't set a name at construction, set the default
      If Name.Length = 0 Then
         ' The default applies only when Name is still empty at this point, so a name supplied
         ' earlier is kept.
         Name = "SecurityGroupMembers"
      End If

      ' This could be set in the class constructor or override initialize class
      CALNENIXNamespace = NamespaceEnum.SecurityInfo

      ' Set the Item Type properties
      _ListInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityGroupMembers)
      ' The list and item types are resolved from the interfaces instead of being fixed to these
      ' classes, so App.GetAPITypeForInterface decides the concrete types. InitializeSchema also
      ' reads _ListInterface to name the schema.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityGroupMember)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
   End Sub

#End Region

#Region " Item "

   ''' <summary>
	''' Provides a typed indexer into the collection
	''' </summary>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityGroupMember
		Get
			' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0
			' to 2 return members, while -1 or 3 return Nothing. And evaluates both comparisons,
			' and neither one has side effects.
			If (nIndex >= 0 And nIndex < Me.Items.Count) Then
				Return Me(nIndex)
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region

#Region " Fill "

   ''' <summary>
   ''' Fills the collection with the members matching the given keys
   ''' </summary>
   Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, UserId As String, UserGroup As String)
      ' Reset clears criteria left from any earlier Fill, so only these four keys apply. The Adds
      ' follow key positions 1 to 4, and the parameterless Fill then loads using this Filter.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("UserId", UserId)
      Filter.Add("UserGroup", UserGroup)
      Fill()
   End Sub

#End Region

#Region " Add / Remove "

   ''' <summary>
   ''' Adds an item to the collection and returns its index
   ''' </summary>
   Public Overloads Function Add(Item As CALNENIX.API.SecurityInfo.ISecurityGroupMember) As Integer
      MyBase.Add(Item)
      ' Returns the last position after the add, which is the new item's index when the base Add
      ' appends. With two items beforehand, the result is 2.
      Return Count - 1
   End Function

   ''' <summary>
   ''' Adds a new item to the collection
   ''' </summary>
   Public Shadows Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityGroupMember
      ' Hides the base AddNew only to return the typed member interface instead of the base
      ' result.
      Return CType(MyBase.AddNew(), CALNENIX.API.SecurityInfo.ISecurityGroupMember)
   End Function

   ''' <summary>
   ''' Creates a new item flagged as new
   ''' </summary>
   Public Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityGroupMember
      Dim NewItem As IBusinessObject = MyBase.BaseCreateNew()
      ' The flag is set right after creation, so the caller gets an item already marked new
      ' without another step.
      NewItem.IsNewObjectFlag = True
      Return CType(NewItem, CALNENIX.API.SecurityInfo.ISecurityGroupMember)
   End Function

   ''' <summary>
   ''' Removes an item from the collection
   ''' </summary>
   Public Overloads Sub Remove(Item As CALNENIX.API.SecurityInfo.ISecurityGroupMember)
      MyBase.Remove(Item)
   End Sub

#End Region

#Region " InitializeSchema "

   ''' <summary>
   ''' Builds the schema of the items in the collection
   ''' </summary>
   Protected Overrides Sub InitializeSchema()
      Dim NewSchema As ISchema = New CALNENIX.API.Core.Schema()
      ' FullName is read from _ListInterface, which stays Nothing until InitializeClass sets it,
      ' so running this first would raise NullReferenceException.
      NewSchema.Name = _ListInterface.FullName
      NewSchema.ItemCaption = "Security Group Member"
      ' Each property below pairs a Name, which matches the item's Getter and Setter key, with a
      ' ColumnName in this table.
      NewSchema.TableName = "SEC_GROUP_MEMBER"
      NewSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim OrganizationIdInfo As New StringValuePropertyInfo()
      With OrganizationIdInfo
         .Name = "OrganizationId"
         .ColumnName = "ORG_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Organization"
         .Description = "This value property displays the organization ID."
         .IsValueType = True
         .IsRequired = True
         ' KeyPositions 1 to 4 on OrganizationId, OrganizationUnitId, UserId and UserGroup make
         ' those four together the key of a member record. These are also the values Fill filters
         ' on.
         .KeyPosition = 1
         ' Lengths differ per field: 8 for both organization fields, 20 for UserId and the
         ' operator fields, and 30 for UserGroup. Every string field uses Upper capitalization.
         .MaxLength = 8
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "ORG"
      End With
      NewSchema.Add(OrganizationIdInfo)

      Dim OrganizationUnitIdInfo As New StringValuePropertyInfo()
      With OrganizationUnitIdInfo
         .Name = "OrganizationUnitId"
         .ColumnName = "ORG_UNIT_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Org Unit"
         .Description = "This value property displays the Org Unit ID."
         .IsValueType = True
         .IsRequired = True
         .KeyPosition = 2
         .MaxLength = 8
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "ORG"
      End With
      NewSchema.Add(OrganizationUnitIdInfo)

      Dim UserIdInfo As New StringValuePropertyInfo()
      With UserIdInfo
         .Name = "UserId"
         .ColumnName = "USER_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "User ID"
         .Description = "This value property displays the user ID."
         .IsValueType = True
         .IsRequired = True
         .KeyPosition = 3
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      NewSchema.Add(UserIdInfo)

      Dim UserGroupInfo As New StringValuePropertyInfo()
      With UserGroupInfo
         .Name = "UserGroup"
         .ColumnName = "USER_GROUP"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "User Group"
         .Description = "This value property displays the user group."
         .IsValueType = True
         .IsRequired = True
         .KeyPosition = 4
         .MaxLength = 30
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "GROUP_CODE"
      End With
      NewSchema.Add(UserGroupInfo)

      Dim AddedByInfo As New StringValuePropertyInfo()
      With AddedByInfo
         .Name = "AddedBy"
         .ColumnName = "ADDOPER"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Added by"
         .Description = "This value property displays the name of the person who created the record."
         .IsValueType = True
         ' AddedBy is marked required but ChangedBy is not, and neither date sets IsRequired, so a
         ' record can exist without modification data.
         .IsRequired = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      NewSchema.Add(AddedByInfo)

      Dim AddedOnInfo As New DateValuePropertyInfo()
      With AddedOnInfo
         .Name = "AddedOn"
         .ColumnName = "ADDDATE"
         .Type = GetType(DateTime)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Added on"
         .Description = "This value property displays the date the record was created."
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      NewSchema.Add(AddedOnInfo)

      Dim ChangedByInfo As New StringValuePropertyInfo()
      With ChangedByInfo
         .Name = "ChangedBy"
         .ColumnName = "MODOPER"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Modified by"
         .Description = "This value property displays the name of the person who last modified the record."
         .IsValueType = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Upper
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "USER_ID"
      End With
      NewSchema.Add(ChangedByInfo)

      Dim ChangedOnInfo As New DateValuePropertyInfo()
      With ChangedOnInfo
         .Name = "ChangedOn"
         .ColumnName = "MODDATE"
         .Type = GetType(DateTime)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Modified on"
         .Description = "This value property displays the date the record was last modified."
         .IsValueType = True
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "datetime"
      End With
      NewSchema.Add(ChangedOnInfo)

      Dim ConcurrencyIdInfo As New LongValuePropertyInfo()
      With ConcurrencyIdInfo
         .Name = "ConcurrencyId"
         .ColumnName = "CONCURRENCY_ID"
         .Type = GetType(Long)
         .PropertyType = PropertyTypeEnum.Value
         .Caption = "Concurrency ID"
         .Description = "This value property displays the concurrency ID."
         .IsValueType = True
         .MinValue = 0L
         ' The range 0 to 999999999999 allows at most twelve digits, well inside the limits of
         ' Long.
         .MaxValue = 999999999999L
         .AccessModifier = AccessModifiers.Public
         .TypeRef = "CONCURRENCY_ID"
      End With
      NewSchema.Add(ConcurrencyIdInfo)

      Schemas.Add(NewSchema)
   End Sub

#End Region

#Region " Shared Factory "

   ''' <summary>
   ''' This is a fast method to provide property descriptors for the items in the collection.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.SecurityInfo.ISecurityGroupMember))
      ' Looks for a public shared PropertyDescriptors on the item type, and FlattenHierarchy means
      ' a method inherited from a base class is also found.
      Dim mi As Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
         ' When the item type has no such method, this returns the descriptors from
         ' TypeDescriptor, without the bindable filter or the key-first ordering.
         Return ComponentModel.TypeDescriptor.GetProperties(ItemType)
      Else
         ' The shared method is invoked with no target and no arguments. For SecurityGroupMember,
         ' this returns its key-first ordered list.
         Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
   End Function

#End Region

End Class

#End Region

End Namespace
