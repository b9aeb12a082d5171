Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo
''' <summary>
''' A collection of Persona Security Application Permission objects
''' </summary>
<Serializable(), _
 Description("A collection of Persona Security Application Permission objects"), _
 ListBindable(True), _
 Bindable(True)> _
Public Class PersonaSecurityApplicationPermissions
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions


    '''	<summary>
    ''' 	Creates a new PersonaSecurityApplicationPermissions object
    ''' 	</summary>
	Public Sub New()

		MyBase.New()

	End Sub

    '''	<summary>
    ''' 	Creates a new PersonaSecurityApplicationPermissions object from an Organization Id and Organization Unit Id
    ''' 	</summary>
	Public Sub New(
		OrgId As String,
		OrgUnitId As String)

		MyBase.New(OrgId, OrgUnitId)

	End Sub

    '''	<summary>
    ''' 	Creates a new PersonaSecurityApplicationPermissions object from a Name and a Parent Object
    ''' 	</summary>
	Public Sub New(
		Name As String,
		ParentObject As IBusinessObject)

		MyBase.New(Name, ParentObject)

	End Sub

    '''	<summary>
    ''' 	Creates a new object form a SerializationInfo and StreamingContext object
    ''' 	</summary>
	Public Sub New(
		info As System.Runtime.Serialization.SerializationInfo,
		context As System.Runtime.Serialization.StreamingContext)

		MyBase.New(info, context)

	End Sub

    '''	<summary>
    ''' 	Initializes the information for this class
    ''' 	</summary>
	Protected Overrides Sub InitializeClass()

    If Name.Length = 0 Then Name = "PersonaSecurityApplicationPermissions"
    CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
    _ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
    _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission)
    _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

	End Sub

    '''	<summary>
    ''' 	Returns the item typed 
    ''' 	</summary>
	Public Shadows Default ReadOnly Property Item(
		nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions.Item
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return MyBase.Item(nIndex)
			End If
			Return Nothing
		End Get
	End Property

    '''	<summary>
    ''' 	This method fills the collection given an Application, PermissionCode, GroupId, OrganizationId, OrganizationUnitId
    ''' 	</summary>
	Public Overridable Overloads Sub Fill(
		Application As String,
		PermissionCode As String,
		GroupId As String,
		OrganizationId As String,
		OrganizationUnitId As String)

		Filter.Reset()
		Filter.Add("Application", Application)
		Filter.Add("GroupId", GroupId)
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("PermissionCode", PermissionCode)
		Fill()

	End Sub

    '''	<summary>
    ''' 	Adds an item to the collection
    ''' 	</summary>
	Public Function Add(
		Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission) As Integer

		MyBase.Add(Item)
		Return Count - 1

	End Function

    '''	<summary>
    ''' 	Adds a new member to the collection and returns a reference to it.
    ''' 	</summary>
	Public Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission

		Return MyBase.AddNew

	End Function

    '''	<summary>
    ''' 	Creates a new member object and returns it.  The new object will not be added to the collection.
    ''' 	</summary>
	Public Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission

		Dim obj As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
		obj.IsNewObjectFlag = True
		Return obj

	End Function

    '''	<summary>
    ''' 	Removes an item from the collection and sets its ParentObject value to Nothing.
    ''' 	</summary>
	Public Sub Remove(
		Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission)

		MyBase.Remove(Item)

	End Sub

    '''	<summary>
    ''' 	Initializes the schema information for this class
    ''' 	</summary>
	Protected Overrides Sub InitializeSchema()

    Dim psch As ISchema = New Schema
    psch.Name = _ListInterface.FullName
    psch.ItemCaption = "Persona Security Application Access-point"
    psch.TableName = "PSM_APPLICATION_PERMISSION"
    psch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    With CType(psch, IPropertyInfoList)

      Dim oInfo1 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo1
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      .Add(oInfo1)

      Dim oInfo2 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo2
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      .Add(oInfo2)

      Dim oInfo3 As DateValuePropertyInfo = New DateValuePropertyInfo
      With oInfo3
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Added On"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      .Add(oInfo3)

      Dim oInfo4 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo4
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      .Add(oInfo4)

      Dim oInfo5 As DateValuePropertyInfo = New DateValuePropertyInfo
      With oInfo5
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      .Add(oInfo5)

      Dim oInfo6 As LongValuePropertyInfo = New LongValuePropertyInfo
      With oInfo6
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(oInfo6)

      Dim oInfo7 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo7
        .Name = "GroupId"
        .ColumnName = "GROUP_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Group Id"
        .Description = "This value property displays the group ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "GROUP_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(oInfo7)

      Dim oInfo8 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo8
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 4
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ORG"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(oInfo8)

      Dim oInfo9 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo9
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsReadOnly.OnUpdate = True
        .Unique = True
        .KeyPosition = 5
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ORG"
        .IsAvailableforAdvancedSearch = True
      End With
      .Add(oInfo9)

      Dim oInfo10 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo10
        .Name = "PermissionCode"
        .ColumnName = "PERMISSION_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Permission Code"
        .Description = "This value property displays the permission code."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 24
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      .Add(oInfo10)

      Dim oInfo11 As ListPropertyInfo = New ListPropertyInfo
      With oInfo11
        .Name = "ApplicationInfo"
        .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Application Information"
        .Description = "This list property displays information about the application."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications)
          .MinOccurs = 0
          .MaxOccurs = 1
          .Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.UpdateOnly))
          .RelationshipType = RelationshipTypeEnum.ParentReference
        End With
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      .Add(oInfo11)

      Dim oInfo12 As ListPropertyInfo = New ListPropertyInfo
      With oInfo12
        .Name = "GroupInfo"
        .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Group Information"
        .Description = "This list property displays information about the group."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
          .MinOccurs = 0
          .MaxOccurs = 1
          .Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.UpdateOnly))
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateOnly))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.UpdateOnly))
          .RelationshipType = RelationshipTypeEnum.ParentReference
        End With
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      .Add(oInfo12)

      Dim oInfo13 As ListPropertyInfo = New ListPropertyInfo
      With oInfo13
        .Name = "GroupMembers"
        .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Group Members"
        .Description = "This list property identifies the group members."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
          .MinOccurs = 0
          .MaxOccurs = 0
          .Add(New RelationshipPair("GroupId", "GroupId", True, ValuePropogationFlags.UpdateOnly))
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateOnly))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.UpdateOnly))
          .RelationshipType = RelationshipTypeEnum.ParentReference
        End With
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      .Add(oInfo13)

      Dim oInfo14 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo14
        .Name = "ApplicationDescription"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Description"
        .Description = "This transient property displays the application's description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      .Add(oInfo14)

      Dim oInfo15 As StringValuePropertyInfo = New StringValuePropertyInfo
      With oInfo15
        .Name = "GroupName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Group Name"
        .Description = "This transient property displays the group's name."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      .Add(oInfo15)

      Dim oInfo16 As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      With oInfo16
        .Name = "IsObjectStateAdded"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Standard
        .Caption = "Object State Added"
        .Description = "This transient property is TRUE if the object state has been added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadWrite
      End With
      .Add(oInfo16)

    End With

    Schemas.Add(psch)

	End Sub

	''' 	<summary>
	''' 	Returns a collection of property descriptors so Visual Studio can provide easier access 
	''' 	</summary>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

		Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission))
		Dim method = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
		If method Is Nothing Then Return TypeDescriptor.GetProperties(t)
		Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

	End Function

End Class
End Namespace
