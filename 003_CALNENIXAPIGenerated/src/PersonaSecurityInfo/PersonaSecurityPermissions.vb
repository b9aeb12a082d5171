' Holds the permission records of PSM_PERMISSION and tells the shared collection base how to build
' and load them. InitializeClass records the list and item interfaces along with the concrete
' types App maps them to, which the base uses when creating items. InitializeSchema then describes
' every property: its column, size and capitalization rules, the two-part key of
' ApplicationTypeCode then PermissionCode, a one-to-many link to application permissions, and one
' transient state flag. The Fill overload narrows a load to one key pair, and PropertyDescriptors
' hands binding metadata off to the item type.
Namespace PersonaSecurityInfo

  ''' <summary>
  ''' A collection of PersonaSecurityPermission objects .
  ''' </summary>
  <System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), Serializable(), System.ComponentModel.Description("A collection of Persona Security Permission objects")> _
  Public Class PersonaSecurityPermissions
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermissions

    ''' <summary>
    ''' Initializes a new instance of the PersonaSecurityPermissions class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and unit ids to the base constructor, which decides how they scope
    ''' the collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection is a named list property of a parent object, so the name it
    ''' receives is kept by InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' Applies the default name only when no constructor supplied one; a name given through the
      ' parent constructor is kept.
      If Me.Name.Length = 0 Then
        Me.Name = "PersonaSecurityPermissions"
      End If

      ' Tags the collection with its namespace enumeration value.
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo

      ' Set the class interface and type properties.  This will then use that to create the business object for us
      ' when we do AddNew or Item Ex: CreateNew
      _ListInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityPermissions)
      ' The concrete types come from App's interface-to-type mapping, so whatever type App
      ' registers for an interface is the one that gets created.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityPermission)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermissions.Item
      Get
        ' Both comparisons are evaluated because And does not short-circuit, but neither one can
        ' throw.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission)
        Else
          ' An out-of-range index returns Nothing instead of raising an error; for example, with 3
          ' items, index 3 or -1 yields Nothing, so callers must check the result.
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal ApplicationTypeCode As String, ByVal PermissionCode As String)
      ' Clearing the filter first keeps conditions from an earlier fill out of this query; without
      ' it the two new conditions would be added to whatever was already there.
      Me.Filter.Reset()
      Filter.Add("ApplicationTypeCode", ApplicationTypeCode)
      Filter.Add("PermissionCode", PermissionCode)
      ' The parameterless Fill then loads rows using the filter just built, so the result is
      ' limited to records matching both key parts.
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission) As Integer
      MyBase.Add(Item)
      ' Reports Count - 1 as the new item's position; for example, with 3 items before the call it
      ' returns 3.
      Return Me.Count - 1
    End Function

    Shadows Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission
      ' Shadows the base AddNew only to return the result cast to the permission interface.
      Return CType(MyBase.AddNew(), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission)
    End Function

    Public Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission
      ' Creates the item through BaseCreateNew instead of AddNew, then sets IsNewObjectFlag so the
      ' item is marked new.
      Dim itm As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
      itm.IsNewObjectFlag = True
      Return CType(itm, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission)
      MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
      ' Builds the schema that the base uses to map each property name used by the item's Getter
      ' and Setter to its column and rules.
      Dim newSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

      ' Relies on _ListInterface having already been set by InitializeClass; FullName is read from
      ' it.
      newSchema.Name = _ListInterface.FullName
      newSchema.ItemCaption = "Persona Security Permission"
      newSchema.TableName = "PSM_PERMISSION"

      ' Marks the source as a table rather than another kind of database object.
      newSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


      '********************************************************************************
      '******** PROPERTIES are loaded using the template REGION for SCHEMA tasks ********

      #Region "Value Properties"

      Dim PermissionDescriptionProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With PermissionDescriptionProperty
        .Name = "PermissionDescription"
        .ColumnName = "PERMISSION_DESCR"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Description"
        .Description = "This value property displays the permission's description."
        .IsValueType = True
        ' Descriptions are limited to 50 characters.
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      newSchema.Add(PermissionDescriptionProperty)

      Dim AddedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        ' AddedBy is required but ChangedBy is not, so a row can exist without ever having been
        ' modified.
        .IsRequired = True
        .MaxLength = 20
        ' User ids in both audit columns carry the lower-case capitalization rule.
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LowerCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      newSchema.Add(AddedByProperty)

      Dim AddedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      newSchema.Add(AddedOnProperty)

      Dim ChangedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LowerCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      newSchema.Add(ChangedByProperty)

      Dim ChangedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      newSchema.Add(ChangedOnProperty)

      Dim ConcurrencyIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' Limits the concurrency value to twelve digits either side of zero, which fits
        ' comfortably within the range of Long.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      newSchema.Add(ConcurrencyIdProperty)

      Dim PermissionCodeProperty As New CALNENIX.API.Core.StringValuePropertyInfo
      With PermissionCodeProperty
        .Name = "PermissionCode"
        .ColumnName = "PERMISSION_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Permission Code"
        .Description = "This value property displays the permission code."
        .IsValueType = True
        .IsRequired = True
        ' Key columns are marked read-only on update, so they can be set when a row is created but
        ' not changed afterward.
        .IsReadOnly.OnUpdate = True
        ' PermissionCode is the second key part; with ApplicationTypeCode at position 1, a
        ' permission is identified by that pair.
        .KeyPosition = 2
        .MaxLength = 24
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LowerCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      newSchema.Add(PermissionCodeProperty)

      Dim ApplicationTypeCodeProperty As New CALNENIX.API.Core.CodePropertyInfo
      With ApplicationTypeCodeProperty
        .Name = "ApplicationTypeCode"
        .ColumnName = "APPLICATION_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
        ' A code property whose type is the ApplicationTypeCode class, so the item's
        ' ApplicationTypeCodeString setter resolves text through that code's list.
        .Type = GetType(CALNENIX.API.Core.ApplicationTypeCode)
        .Caption = "Application Type"
        .Description = "Application Type"
        .KeyPosition = 1
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      newSchema.Add(ApplicationTypeCodeProperty)

      #End Region

      #Region "List Properties"

      ' Declares the one-to-many child list of application permissions; it has no column of its
      ' own.
      Dim MemberApplicationPermissionsProperty As New CALNENIX.API.Core.ListPropertyInfo
      With MemberApplicationPermissionsProperty
        .Name = "MemberApplicationPermissions"
        .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
        .Caption = "Member Application Permissions"
        .Description = "This list property displays the member application permissions."
        .IsValueType = False
        ' The target collection interface is the declared list type.
        .Relationship.TargetCollectionInterface = .Type
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Child rows are matched where their PermissionCode equals this row's PermissionCode, with
        ' the All propagation flag on that pair.
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PermissionCode", "PermissionCode", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      newSchema.Add(MemberApplicationPermissionsProperty)

      #End Region

      #Region "Object State Properties"

      ' Has no ColumnName, so it is not read from a column; the item class answers it from its own
      ' _IsObjectStateAdded field.
      Dim ObjectAddedProperty As New CALNENIX.API.Core.ObjectValuePropertyInfo
      With ObjectAddedProperty
        .Name = "IsObjectStateAdded"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Object State Added"
        .Description = "This transient property is TRUE if the object state has been added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      newSchema.Add(ObjectAddedProperty)

      #End Region


      ' **** END CODE SECTION
      Me.Schemas.Add(newSchema)
    End Sub

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Resolves the item type through App's mapping, so the lookup below targets whatever class
      ' is registered for the permission interface.
      Dim ItemType As Type = App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityPermission))
      ' Try to find the PropertyDescriptors in the class first
      Dim mi As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' The reflection search covers public static methods, including inherited ones through
      ' FlattenHierarchy; when the mapped type is PersonaSecurityPermission its Shared
      ' PropertyDescriptors is found and invoked with no target and no arguments, and otherwise
      ' TypeDescriptor lists the type's properties.
      If mi Is Nothing Then
        ' GetProperties will look at all the PropertyDescriptors in the 
        ' object (the class is one)
        ' you can implement PropertyDescriptors in your class in a partial class.
        ' GetProperties will call those first, then look at anything implemented
        ' by the user, then look at run-time defined properties.
        Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
      Else
        ' Otherwise, call the method to return the list of properties
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
