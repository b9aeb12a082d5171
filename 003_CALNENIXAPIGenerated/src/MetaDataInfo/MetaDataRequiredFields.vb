' Defines the collection of required-field metadata records stored in the META_REQUIRED_FIELD
' table, with typed wrappers over the BusinessObjectCollection base. InitializeClass sets the
' collection name, namespace and list and item interfaces, and resolves their concrete API types
' through App; InitializeSchema then describes each column with its key position, length and
' default, and registers the schema. The three-part key Application, SectionName, ControlName is
' the same set that Fill(Application, SectionName, ControlName) filters on before running the base
' Fill. Add, AddNew, CreateNew, Remove and the indexer only cast to and from the item interface.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace MetaDataInfo
''' <summary>A collection of Meta Data Required Field objects</summary>
<Serializable(), ListBindable(True), Description("A collection of Meta Data Required Field objects"), Bindable(True)>
Public Class MetaDataRequiredFields
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredFields

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Forwards the organization and organization-unit identifiers unchanged to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.new(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when Name is empty, so an existing name is never
        ' overwritten.
        If Name.Length = 0 Then Name = "MetaDataRequiredFields"
        CALNENIXNamespace = NamespaceEnum.MetaDataInfo
        ' _ListInterface must be set before InitializeSchema reads its FullName as the schema
        ' name; _ListType and _ItemType are whatever App maps the two interfaces to.
        _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetaDataRequiredFields)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetaDataRequiredField)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetaDataRequiredField
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
            ' to 2 return items while -1 or 3 return Nothing. And does not short-circuit, so both
            ' bounds are tested, which is harmless here.
            If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetaDataRequiredField)
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(Application As String, SectionName As String, ControlName As String)
        ' Order matters: the filter is reset, the three key values are added, and only then does
        ' the parameterless Fill run with that filter.
        Filter.Reset()
        Filter.Add("Application", Application)
        Filter.Add("SectionName", SectionName)
        Filter.Add("ControlName", ControlName)
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, the index of the last item; with two items before the
    ''' call it returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetaDataRequiredField) As Integer Implements CALNENIX.API.MetaDataInfo.IMetaDataRequiredFields.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetaDataRequiredField
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.MetaDataInfo.IMetaDataRequiredField)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetaDataRequiredField
        ' Creates the item through BaseCreateNew and marks it new with IsNewObjectFlag; unlike
        ' AddNew, no Add call is made on this collection here.
        Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return DirectCast(item, CALNENIX.API.MetaDataInfo.IMetaDataRequiredField)
    End Function

    Public Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetaDataRequiredField)
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
        ' The schema is keyed by the list interface's full name, so InitializeClass must already
        ' have set _ListInterface.
        Dim schema As ISchema = New Schema()
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Meta Data Required Field"
        schema.TableName = "META_REQUIRED_FIELD"
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

        Dim applicationInfo As New StringValuePropertyInfo()
        With applicationInfo
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Application"
            .Description = "This value property displays the application."
            .IsValueType = True
            .IsRequired = True
            ' Key positions 1 to 3 form the composite key Application, SectionName, ControlName,
            ' matching the Fill overload's filter; AssocLabelName, the flags and the audit columns
            ' have no key position.
            .KeyPosition = 1
            .MaxLength = 40
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "FORM_NAME"
        End With
        schema.Add(applicationInfo)

        Dim sectionNameInfo As New StringValuePropertyInfo()
        With sectionNameInfo
            .Name = "SectionName"
            .ColumnName = "SECTION_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Section Name"
            .Description = "This value property displays the name of the section."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 60
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "CONTROL_NAME"
        End With
        schema.Add(sectionNameInfo)

        Dim controlNameInfo As New StringValuePropertyInfo()
        With controlNameInfo
            .Name = "ControlName"
            .ColumnName = "CONTROL_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Control Name"
            .Description = "This value property displays the name of the control."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MaxLength = 60
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "CONTROL_NAME"
        End With
        schema.Add(controlNameInfo)

        Dim assocLabelNameInfo As New StringValuePropertyInfo()
        With assocLabelNameInfo
            .Name = "AssocLabelName"
            .ColumnName = "ASSOC_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Associate"
            .Description = "This value property displays the name of the associate."
            .IsValueType = True
            .MaxLength = 60
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "CONTROL_NAME"
        End With
        schema.Add(assocLabelNameInfo)

        Dim requiredForAddInfo As New BooleanValuePropertyInfo()
        With requiredForAddInfo
            .Name = "RequiredForAddFlag"
            .ColumnName = "REQUIRED_FOR_ADD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Required for Add"
            .Description = "This value property allows for the setting of the Required For Add flag."
            .IsValueType = True
            ' Both required flags default to True and both locked flags to False, so by schema
            ' default a new record is required, and not locked, for add and for edit.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "YES_NO"
        End With
        schema.Add(requiredForAddInfo)

        Dim requiredForEditInfo As New BooleanValuePropertyInfo()
        With requiredForEditInfo
            .Name = "RequiredForEditFlag"
            .ColumnName = "REQUIRED_FOR_EDIT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Required for Edit"
            .Description = "This value property allows for the setting of the Required For Edit flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "YES_NO"
        End With
        schema.Add(requiredForEditInfo)

        Dim lockedForAddInfo As New BooleanValuePropertyInfo()
        With lockedForAddInfo
            .Name = "LockedForAddFlag"
            .ColumnName = "LOCKED_FOR_ADD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Locked for Add"
            .Description = "This value property allows for the setting of the Locked For Add flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "YES_NO"
        End With
        schema.Add(lockedForAddInfo)

        Dim lockedForEditInfo As New BooleanValuePropertyInfo()
        With lockedForEditInfo
            .Name = "LockedForEditFlag"
            .ColumnName = "LOCKED_FOR_EDIT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Locked for Edit"
            .Description = "This value property allows for the setting of the Locked For Edit flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "YES_NO"
        End With
        schema.Add(lockedForEditInfo)

        Dim addedByInfo As New StringValuePropertyInfo()
        With addedByInfo
            .Name = "AddedBy"
            ' The audit properties map to the ADDOPER, ADDDATE, MODOPER and MODDATE columns; only
            ' AddedBy and AddedOn are marked required, ChangedBy and ChangedOn are not.
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "USER_ID"
        End With
        schema.Add(addedByInfo)

        Dim addedOnInfo As New DateValuePropertyInfo()
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "datetime"
        End With
        schema.Add(addedOnInfo)

        Dim changedByInfo As New StringValuePropertyInfo()
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UPPERCASE
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "USER_ID"
        End With
        schema.Add(changedByInfo)

        Dim changedOnInfo As New DateValuePropertyInfo()
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "datetime"
        End With
        schema.Add(changedOnInfo)

        Dim concurrencyIdInfo As New LongValuePropertyInfo()
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DATA
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' The allowed range is symmetric, from minus to plus twelve nines, well inside the
            ' Long range, and the default of 0 lies within it.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.READONLY
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(concurrencyIdInfo)

        ' The schema is registered once, after all thirteen property descriptions have been added
        ' to it.
        Schemas.Add(schema)
    End Sub

    ''' <summary>
    ''' Delegates to the item type: reflection looks for a public static PropertyDescriptors method,
    ''' FlattenHierarchy letting one declared on a base type be found, and invokes it with no target
    ''' and no arguments. If the item type has none, TypeDescriptor.GetProperties returns its
    ''' default descriptors, without any bindable filter or column ordering such a method may apply.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetaDataRequiredField))
        Dim method = type.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)
        If method Is Nothing Then Return TypeDescriptor.GetProperties(type)
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class

End Namespace
