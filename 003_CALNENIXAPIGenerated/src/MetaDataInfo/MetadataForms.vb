' Holds a list of metadata form records and defines how they map to the META_FORM table.
' InitializeClass names the list and resolves concrete list and item types from their interfaces.
' InitializeSchema builds the schema that ties each property to a column, with FormName and
' SubmittedFlag as key positions 1 and 2. Fill narrows the base load by those two keys. The Add,
' AddNew, CreateNew and Remove members shadow base members to work with IMetadataForm, and the
' Events child list receives the same two key values from its parent form.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Reflection
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo
  <Serializable(), System.ComponentModel.Description("A collection of MetadataForm objects."), ListBindable(True), Bindable(True)> _
  Partial Public Class MetadataForms
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MetaDataInfo.IMetadataForms

#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String,
				   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      ' Takes a name and a parent object for lists that belong to another business object.
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                    ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Type-specific Initialization "
    Protected Overrides Sub InitializeClass()
      ' Keeps any name already set and falls back to MetadataForms only when the name is empty.
      If Name.Length = 0 Then Name = "MetadataForms"
      CALNENIXNamespace = NamespaceEnum.MetaDataInfo
      _ListInterface = GetType(IMetadataForms)
      ' Concrete types are looked up from the interfaces at run time, so each interface field must
      ' be assigned before its lookup.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IMetadataForm)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public Overloads ReadOnly Property Item(nIndex As Integer) As IMetadataForm Implements IMetadataForms.Item
      Get
        ' The bounds check returns Nothing instead of throwing. With three items, indexes 0 to 2
        ' return items, while -1 or 3 return Nothing. And evaluates both sides, which costs
        ' nothing extra here.
        If nIndex >= 0 And nIndex < Items.Count Then Return MyBase.Item(nIndex)
        Return Nothing
      End Get
    End Property

#End Region

#Region "Public Methods"
    Public Overridable Overloads Sub Fill(ByVal FormName As String, ByVal SubmittedFlag As Boolean) Implements IMetadataForms.Fill
      ' Clears earlier criteria so that a second Fill does not combine old and new filters.
      Filter.Reset()
      Filter.Add("FormName", FormName)
      ' The flag goes into the filter as the text True or False.
      Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
      ' Runs the base parameterless Fill with both key columns set, so rows are selected by the
      ' full two-part key.
      Fill()
    End Sub

    Public Shadows Function Add(ByVal Item As IMetadataForm) As Integer Implements IMetadataForms.Add
      MyBase.Add(Item)
      ' Reports Count - 1 as the new item's position, relying on the base Add to append at the
      ' end. With two items already present, Count becomes 3 and 2 is returned.
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As IMetadataForm Implements IMetadataForms.AddNew
				' Shadows the base member only to return the item typed as IMetadataForm.
				Return MyBase.AddNew()
    End Function

    Public Shadows Function CreateNew() As IMetadataForm Implements IMetadataForms.CreateNew
				Dim o = MyBase.BaseCreateNew()
        ' Unlike AddNew, this method sets IsNewObjectFlag explicitly on whatever BaseCreateNew
        ' returns.
        o.IsNewObjectFlag = True
				Return o
    End Function

    Public Shadows Sub Remove(Item As IMetadataForm) Implements IMetadataForms.Remove
      MyBase.Remove(Item)
    End Sub
#End Region

#Region " Type-specific Schema "
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema
      ' Because this is declared As Object, members such as Relationship on the Events entry are
      ' bound late, at run time.
      Dim oProperty As Object

      oSchema = New Schema
      ' Relies on _ListInterface having been set by InitializeClass, so that method must run
      ' before this one.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Metadata Form"
      oSchema.TableName = "META_FORM"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' KeyPosition 1 makes FormName the first part of the record key. It is required, limited to
      ' 40 characters and given the uppercase rule.
      oProperty = New StringValuePropertyInfo With
      {
        .Name = "FormName",
        .ColumnName = "FORM_NAME",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Form Name",
        .Description = "This value property displays the name of the form.",
        .IsValueType = True,
        .IsRequired = True,
        .KeyPosition = 1,
        .MaxLength = 40,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "APPLICATION_CODE"
      }
      oSchema.Add(oProperty)

      oProperty = New StringValuePropertyInfo With
      {
        .Name = "FormCaption",
        .ColumnName = "FORM_CAPTION",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Form Caption",
        .Description = "This value property displays the name of the caption.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 50,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oProperty)

      oProperty = New BooleanValuePropertyInfo With
      {
        .Name = "SystemFlag",
        .ColumnName = "SYSTEM_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "System Level",
        .Description = "This value property allows for the setting of the System Level flag.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "YES_NO"
      }
      oSchema.Add(oProperty)

      oProperty = New StringValuePropertyInfo With
      {
        .Name = "TableName",
        .ColumnName = "TABLE_NAME",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Table Name",
        .Description = "This value property displays the name of the table.",
        .IsValueType = True,
        .MaxLength = 30,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "TABLE_VIEW_NAME"
      }
      oSchema.Add(oProperty)

      ' Width and height accept -999999 to 999999, so negative values pass the range check.
      oProperty = New IntegerValuePropertyInfo With
      {
        .Name = "FormWidth",
        .ColumnName = "FORM_WIDTH",
        .Type = GetType(System.Int32),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Form Width",
        .Description = "This value property displays the width of the form.",
        .IsValueType = True,
        .MinValue = -999999,
        .MaxValue = 999999,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "CONTROL_SIZE_POSITION"
      }
      oSchema.Add(oProperty)

      oProperty = New IntegerValuePropertyInfo With
      {
        .Name = "FormHeight",
        .ColumnName = "FORM_HEIGHT",
        .Type = GetType(System.Int32),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Form Height",
        .Description = "This value property displays the height of the form.",
        .IsValueType = True,
        .MinValue = -999999,
        .MaxValue = 999999,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "CONTROL_SIZE_POSITION"
      }
      oSchema.Add(oProperty)

      ' The audit columns ADDOPER, ADDDATE, MODOPER and MODDATE are ReadWrite in the schema, even
      ' though MetadataForm exposes no setter for them.
      oProperty = New StringValuePropertyInfo With
      {
        .Name = "AddedBy",
        .ColumnName = "ADDOPER",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added by",
        .Description = "This value property displays the name of the person who created the record.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "USER_ID"
      }
      oSchema.Add(oProperty)

      oProperty = New DateValuePropertyInfo With
      {
        .Name = "AddedOn",
        .ColumnName = "ADDDATE",
        .Type = GetType(System.DateTime),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added on",
        .Description = "This value property displays the date the record was created.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "datetime"
      }
      oSchema.Add(oProperty)

      oProperty = New StringValuePropertyInfo With
      {
        .Name = "ChangedBy",
        .ColumnName = "MODOPER",
        .Type = GetType(System.String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Modified by",
        .Description = "This value property displays the name of the person who last modified the record.",
        .IsValueType = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "USER_ID"
      }
      oSchema.Add(oProperty)

      oProperty = New DateValuePropertyInfo With
      {
        .Name = "ChangedOn",
        .ColumnName = "MODDATE",
        .Type = GetType(System.DateTime),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Modified on",
        .Description = "This value property displays the date the record was last modified.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "datetime"
      }
      oSchema.Add(oProperty)

      ' The concurrency value is bounded from 0 to twelve nines, which fits within Int64.
      oProperty = New LongValuePropertyInfo With
      {
        .Name = "ConcurrencyId",
        .ColumnName = "CONCURRENCY_ID",
        .Type = GetType(System.Int64),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Concurrency ID",
        .Description = "This value property displays the concurrency ID.",
        .IsValueType = True,
        .MinValue = 0,
        .MaxValue = 999999999999,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "CONCURRENCY_ID"
      }
      oSchema.Add(oProperty)

      ' KeyPosition 2 completes the key together with FormName, so one form name can hold one
      ' unsubmitted row and one submitted row. DefaultValue False applies when no value is given.
      oProperty = New BooleanValuePropertyInfo With
      {
        .Name = "SubmittedFlag",
        .ColumnName = "SUBMITTED_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Submitted",
        .Description = "This value property allows for the setting of the Submitted flag.",
        .IsValueType = True,
        .KeyPosition = 2,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "YES_NO",
        .DefaultValue = False
      }
      oSchema.Add(oProperty)

      oProperty = New BooleanValuePropertyInfo With
      {
        .Name = "FormModifiedFlag",
        .ColumnName = "FORM_MODIFIED_FLAG",
        .Type = GetType(System.Boolean),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Form Modified",
        .Description = "This value property allows for the setting of the Form Modified flag.",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "YES_NO",
        .DefaultValue = False
      }
      oSchema.Add(oProperty)

      ' Events has no ColumnName because it describes a child collection, not a column of
      ' META_FORM.
      oProperty = New ListPropertyInfo With
      {
        .Name = "Events",
        .Type = GetType(IMetadataFormEvents),
        .PropertyType = PropertyTypeEnum.ChildCollection,
        .Caption = "",
        .Description = "This list property displays the events.",
        .IsValueType = False,
        .AccessModifier = AccessModifiers.ReadWrite
      }
      oProperty.Relationship.TargetCollectionInterface = GetType(IMetadataFormEvents)
      oProperty.Relationship.MinOccurs = 0
      oProperty.Relationship.MaxOccurs = 0
      ' Each pair links a parent property to the child property of the same name and carries its
      ' value from parent to child. As a result, child events share the form's two key values.
      oProperty.Relationship.Add(New RelationshipPair("FormName", "FormName", True, ValuePropogationFlags.ParentToChild))
      oProperty.Relationship.Add(New RelationshipPair("SubmittedFlag", "SubmittedFlag", True, ValuePropogationFlags.ParentToChild))
      oProperty.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
      oSchema.Add(oProperty)

      ' The schema is registered only after every property has been added, so it is complete when
      ' stored.
      Schemas.Add(oSchema)
    End Sub

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Resolves the concrete item type. When that type is MetadataForm, the reflected call
      ' reaches MetadataForm.PropertyDescriptors and its fixed ordering.
      Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(IMetadataForm))

      '-- Dynamically invoke a shared/static PropertyDescriptors() method on the type,
      '-- if one exists; otherwise, return the default property collection.
      Dim mi As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or _
                                         BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' The fallback returns the resolved type's standard descriptors, unfiltered and in default
        ' order.
        Return TypeDescriptor.GetProperties(t)
      Else
        ' A Nothing target and no arguments suit a shared, parameterless method. The result is
        ' cast to the descriptor collection.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class
End Namespace
