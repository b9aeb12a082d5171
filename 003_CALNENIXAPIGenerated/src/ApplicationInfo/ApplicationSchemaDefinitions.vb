' Defines the collection of application schema definitions, each describing a database object by
' name, type, description, purpose and the modules that use it. InitializeClass sets the
' collection name and the list and item types, which App resolves from their interfaces.
' InitializeSchema builds the metadata that maps every property to a column of the APP_SCHEMA_DEF
' table, with every property read-only. Fill(ObjectName) resets the shared Filter to that one
' condition before loading, and the typed Add, AddNew, CreateNew, Remove and indexer wrap the base
' collection for IApplicationSchemaDefinition items. PropertyDescriptors hands off, through
' reflection, to a shared method on the resolved item type when one exists.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

   ''' <summary>
   ''' These attributes mark the collection as usable as a bound list and as a bindable object in
   ''' data-binding contexts.
   ''' </summary>
   <Serializable>
   <Description("A collection of ApplicationSchemaDefinition objects.")>
   <ListBindable(True)>
   <Bindable(True)>
   Public Class ApplicationSchemaDefinitions
      Inherits BusinessObjectCollection
      Implements IApplicationSchemaDefinitions

      Public Sub New()
         MyBase.New()
      End Sub

      Public Sub New(ByVal OrgId As String, OrgUnitId As String)
         MyBase.New(OrgId, OrgUnitId)
      End Sub
      Public Sub New(ByVal Name As String, ParentObject As IBusinessObject)
         MyBase.New(Name, ParentObject)
      End Sub
      Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

      Protected Overrides Sub InitializeClass()
         ' The default name is only applied when Name is empty; a non-empty Name is left
         ' unchanged.
         If Name.Length = 0 Then Name = "ApplicationSchemaDefinitions"
         CALNENIXNamespace = NamespaceEnum.ApplicationInfo
         _ListInterface = GetType(IApplicationSchemaDefinitions)
         ' The concrete list and item types come from App's interface mapping, so _ListType and
         ' _ItemType follow whatever App registers for each interface rather than being fixed
         ' here.
         _ListType = App.GetAPITypeForInterface(_ListInterface)
         _ItemInterface = GetType(IApplicationSchemaDefinition)
         _ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub

      Default Public ReadOnly Property Item(nIndex As Integer) As IApplicationSchemaDefinition
         Get
            ' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes -1
            ' and 3 both give Nothing, while 0 to 2 return items.
            If nIndex >= 0 And nIndex < Items.Count Then
               Return MyBase.Item(nIndex)
            End If
            Return Nothing
         End Get
      End Property

      Public Overridable Overloads Sub Fill(ObjectName As String) Implements IApplicationSchemaDefinitions.Fill
         ' Reset must come first; without it the ObjectName condition would be added on top of any
         ' conditions left in Filter by an earlier fill.
         Filter.Reset()
         Filter.Add("ObjectName", ObjectName)
         Fill()
      End Sub

      Public Function Add(Item As IApplicationSchemaDefinition) As Integer
         MyBase.Add(Item)
         ' The result is taken from Count after the add, so it is the new item's index when the
         ' base Add appends; with 2 items before the call it returns 2.
         Return Count - 1
      End Function

      Public Function AddNew() As IApplicationSchemaDefinition
         Return MyBase.AddNew
      End Function

      Public Function CreateNew() As IApplicationSchemaDefinition
         Dim NewItem As IBusinessObject = BaseCreateNew()
         ' CreateNew marks the item as new itself; AddNew above returns whatever MyBase.AddNew
         ' produces without setting the flag here.
         NewItem.IsNewObjectFlag = True
         Return NewItem
      End Function

      Public Sub Remove(Item As IApplicationSchemaDefinition)
         MyBase.Remove(Item)
      End Sub

      Protected Overrides Sub InitializeSchema()

         ' One Schema describes the whole table; each property below names both the API property
         ' and its column, and Schemas.Add at the end registers it.
         Dim Schema As ISchema = New Schema
         Schema.Name = _ListInterface.FullName
         Schema.ItemCaption = "Application Schema Definition"
         Schema.TableName = "APP_SCHEMA_DEF"
         Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

         Dim objectName = New StringValuePropertyInfo
         With objectName
            .Name = "ObjectName"
            .ColumnName = "OBJECT_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Object Name"
            .Description = "This value property displays the object name."
            .IsValueType = True
            .IsRequired = True
            ' ObjectName is the only property given a KeyPosition, so it alone forms the key of
            ' this schema.
            .KeyPosition = 1
            .MaxLength = 30
            ' Every property in this schema is ReadOnly, so the collection exposes these rows for
            ' reading only.
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "TABLE_VIEW_NAME"
         End With
         Schema.Add(objectName)

         Dim objectType = New StringValuePropertyInfo
         With objectType
            .Name = "ObjectType"
            .ColumnName = "OBJECT_TYPE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Object Type"
            .Description = "This value property displays the object type."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            ' Object types are kept in capitals, as are the user names in AddedBy and ChangedBy.
            .Capitalization = CapitalizationRuleEnum.AllCapitals
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CODE_TYPE"
         End With
         Schema.Add(objectType)

         Dim description = New StringValuePropertyInfo
         With description
            ' The property is named ObjectDescription even though its local variable and caption
            ' say description; callers and filters must use ObjectDescription.
            .Name = "ObjectDescription"
            .ColumnName = "OBJECT_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Description"
            .Description = "This value property displays the object description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "LONG_DESCRIPTION"
         End With
         Schema.Add(description)

         Dim purpose = New StringValuePropertyInfo
         With purpose
            .Name = "Purpose"
            .ColumnName = "PURPOSE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Purpose"
            .Description = "This value property displays the purpose."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 16
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "text"
         End With
         Schema.Add(purpose)

         Dim usedByModules = New StringValuePropertyInfo
         With usedByModules
            .Name = "UsedByModules"
            .ColumnName = "USED_BY_MODULES"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Used By"
            .Description = "This value property displays the 'Used By' modules."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 254
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
         End With
         Schema.Add(usedByModules)

         Dim customFlag = New BooleanValuePropertyInfo
         With customFlag
            .Name = "CustomFlag"
            .ColumnName = "CUSTOM_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Custom"
            .Description = "This value property allows for the setting of the Custom flag."
            .IsValueType = True
            ' CustomFlag sets no IsRequired and no length, unlike the string properties above it.
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
         End With
         Schema.Add(customFlag)

         Dim addedBy = New StringValuePropertyInfo
         With addedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCapitals
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
         End With
         Schema.Add(addedBy)

         Dim addedOn = New DateValuePropertyInfo
         With addedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
         End With
         Schema.Add(addedOn)

         Dim changedBy = New StringValuePropertyInfo
         With changedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            ' ChangedBy and ChangedOn are not required, unlike AddedBy and AddedOn, so a row that
            ' was never modified can leave them empty.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCapitals
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
         End With
         Schema.Add(changedBy)

         Dim changedOn = New DateValuePropertyInfo
         With changedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
         End With
         Schema.Add(changedOn)

         Dim concurrencyId = New LongValuePropertyInfo
         With concurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.GeneralProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            ' Caps the value at twelve nines, with 0 as the lower bound; the literal exceeds the
            ' Integer range, so it is a Long.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
         End With
         Schema.Add(concurrencyId)

         Schemas.Add(Schema)
      End Sub

      ''' <summary>
      ''' If the resolved item type has a shared PropertyDescriptors, its ordered list is returned;
      ''' otherwise this falls back to TypeDescriptor's plain list for that type.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

         Dim type = App.GetAPITypeForInterface(GetType(IApplicationSchemaDefinition))

         ' FlattenHierarchy lets the lookup find a Shared method declared on a base class of the
         ' resolved type; if several public static overloads share the name, GetMethod throws
         ' AmbiguousMatchException.
         Dim method = type.GetMethod("PropertyDescriptors",
            (BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy))

         If method Is Nothing Then
            Return TypeDescriptor.GetProperties(type)
         End If

         ' Invoked with no target because the method is Shared, and with no arguments, so this
         ' only works when the found method takes no parameters; the Object result is converted to
         ' PropertyDescriptorCollection on return.
         Return method.Invoke(Nothing, Nothing)

      End Function

   End Class

End Namespace
