' Manages a bindable collection of application model views stored in the APP_SF_MAP_META_VIEW
' table, for one Application and ModelName pair at a time. InitializeClass records the list and
' item interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema describes each column, the two-part key and a has-many link to the view's
' column list. Fill(Application, ModelName) loads data by setting the shared Filter and then
' calling the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast base
' results to IApplicationSfMapMetaView or forward to the base.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

  <Serializable()> _
  <System.ComponentModel.Description("A collection of Application Sf Map Meta Views")> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  Public Class ApplicationSfMapMetaViews

    Inherits BusinessObjectCollection

    Implements IApplicationSfMapMetaViews

    Sub New()
      MyBase.New()
    End Sub

    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#Region " Generated Code "

    ''' <summary>
    ''' A Name that is already non-empty is kept, and only an empty Name falls back to the class
    ''' default.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then
        Me.Name = "ApplicationSfMapMetaViews"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
      Me._ListInterface = GetType(IApplicationSfMapMetaViews)
      ' The concrete list type is looked up from _ListInterface, so the interface must be assigned
      ' on the line before this one.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IApplicationSfMapMetaView)
      ' The item type is resolved the same way, so _ItemInterface must be set first.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationSfMapMetaView Implements IApplicationSfMapMetaViews.Item
      Get
        ' An index outside the list returns Nothing instead of throwing. For example, with 3
        ' items, index 2 returns the third view, while index 3 or -1 returns Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IApplicationSfMapMetaView)
        End If
        Return Nothing
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal ModelName As String)
      ' Resetting first keeps criteria from an earlier Fill out of this one, so successive calls
      ' do not combine their filters.
      Me.Filter.Reset()
      ' The two filter names match the schema properties at KeyPosition 1 and 2, so one pair of
      ' values selects the views of a single model.
      Me.Filter.Add("Application", Application)
      Me.Filter.Add("ModelName", ModelName)
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As IApplicationSfMapMetaView) As Integer Implements IApplicationSfMapMetaViews.Add
      MyBase.Add(Item)
      ' The returned index is Count - 1 after the add, so a list holding 4 views returns 4 for the
      ' new one.
      Return (Me.Count - 1)
    End Function
    Public Overloads Function AddNew() As IApplicationSfMapMetaView Implements IApplicationSfMapMetaViews.AddNew
      Return CType(MyBase.AddNew(), IApplicationSfMapMetaView)
    End Function
    Public Overloads Function CreateNew() As IApplicationSfMapMetaView Implements IApplicationSfMapMetaViews.CreateNew
      Dim o As IBusinessObject = MyBase.BaseCreateNew()
      ' Unlike AddNew, which goes through the base AddNew, this path marks the created object with
      ' IsNewObjectFlag before returning it.
      o.IsNewObjectFlag = True
      Return o
    End Function

    Public Sub Remove(ByVal Item As IApplicationSfMapMetaView) Implements IApplicationSfMapMetaViews.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

    ''' <summary>
    ''' Builds a single Schema that maps each property to a column of APP_SF_MAP_META_VIEW and
    ''' registers it in Schemas once every property has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim sch As ISchema = New Schema()
      ' The schema is named after the list interface's full name, so _ListInterface must already
      ' be set by InitializeClass.
      sch.Name = _ListInterface.FullName
      sch.ItemCaption = ""
      sch.TableName = "APP_SF_MAP_META_VIEW"
      sch.UsePrimarySearchGroup = "False"
      sch.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

      Dim pOperCd As StringValuePropertyInfo
      Dim pAddDate As DateValuePropertyInfo
      Dim pModOper As StringValuePropertyInfo
      Dim pModDate As DateValuePropertyInfo
      Dim pConcurrencyId As IntegerValuePropertyInfo
      Dim pModelName As StringValuePropertyInfo
      Dim pDescr As StringValuePropertyInfo
      Dim pAvailableForQueryFlag As BooleanValuePropertyInfo
      Dim pApplication As StringValuePropertyInfo
      Dim pApplicationSfMapMetaViewColumns As ListPropertyInfo

      ' This value indicates which application will be referenced for its models.
      pApplication = New StringValuePropertyInfo()
      With pApplication
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Application"
        .Description = "This value indicates which application will be referenced for its models."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        ' Application (position 1) and ModelName (position 2) form the composite key. Both are
        ' required and read-only on update, so the key of a saved view stays fixed.
        .KeyPosition = 1
        .MaxLength = 120
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With
      sch.Add(pApplication)

      ' This value indicate the name of the model.
      pModelName = New StringValuePropertyInfo()
      With pModelName
        .Name = "ModelName"
        .ColumnName = "MODEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Model Name"
        .Description = "This value indicate the name of the model."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 60
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "META_TABLE_NAME"
      End With
      sch.Add(pModelName)

      ' This value holds the description of the model.
      pDescr = New StringValuePropertyInfo()
      With pDescr
        ' The property is exposed as Description, but it is stored in the DESCR column.
        .Name = "Description"
        .ColumnName = "DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "This value holds the description of the model."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      sch.Add(pDescr)

      ' This value indicates whether the model is availble for querying.
      pAvailableForQueryFlag = New BooleanValuePropertyInfo()
      With pAvailableForQueryFlag
        .Name = "AvailableForQueryFlag"
        .ColumnName = "AVAILABLE_FOR_QUERY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Available For Query Flag"
        .Description = "This value indicates whether the model is availble for querying."
        .IsValueType = True
        ' New views default to being available for querying unless the flag is changed.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "YES_NO"
      End With
      sch.Add(pAvailableForQueryFlag)

      ' This value indicates the user that inserted the record.
      pOperCd = New StringValuePropertyInfo()
      With pOperCd
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "This value indicates the user that inserted the record."
        .IsValueType = True
        .IsRequired = True
        ' The insert audit fields, AddedBy and AddedOn, are required and locked on update. The
        ' change fields, ChangedBy and ChangedOn, are neither required nor locked.
        .IsReadOnly.OnUpdate = True
        .MaxLength = 20
        ' User ids in AddedBy, and likewise in ChangedBy, are kept in upper case.
        .Capitalization = CapitalizationRuleEnum.UPPER
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "USER_ID"
      End With
      sch.Add(pOperCd)

      ' This value indicates the date that the record was inserted.
      pAddDate = New DateValuePropertyInfo()
      With pAddDate
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "This value indicates the date that the record was inserted."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "datetime"
      End With
      sch.Add(pAddDate)

      ' This value indicates the last user to update the record.
      pModOper = New StringValuePropertyInfo()
      With pModOper
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "This value indicates the last user to update the record."
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.UPPER
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "USER_ID"
      End With
      sch.Add(pModOper)

      ' This value indicates the last date that the record was updated.
      pModDate = New DateValuePropertyInfo()
      With pModDate
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "This value indicates the last date that the record was updated."
        .IsValueType = True
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "datetime"
      End With
      sch.Add(pModDate)

      ' This value indicates the concurrency ID value.
      pConcurrencyId = New IntegerValuePropertyInfo()
      With pConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "This value indicates the concurrency ID value."
        .IsValueType = True
        .IsRequired = True
        ' The concurrency id is required and may not be negative.
        .MinValue = 0
        .AccessModifier = AccessModifiers.READONLY
        .TypeRef = "int"
      End With
      sch.Add(pConcurrencyId)

      ' This list contains the columns associated with the model.
      pApplicationSfMapMetaViewColumns = New ListPropertyInfo()
      With pApplicationSfMapMetaViewColumns
        .Name = "ApplicationSfMapMetaViewColumns"
        .Type = GetType(IApplicationSfMapMetaViewColumns)
        .PropertyType = PropertyTypeEnum.ChildCollectionProperty
        .Caption = "Application Sf Map Meta View Columns"
        .Description = "This list contains the columns associated with the model."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapMetaViewColumns)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Each pair links a parent property to the same-named property on the child items.
        ' ApplicationSfMapMetaViewColumn exposes both Application and ModelName, so a view's
        ' columns are matched on the same two key values that Fill filters on.
        .Relationship.Add(New RelationshipPair("ModelName", "ModelName", True, ValuePropogationFlags.ON_CHANGE))
        .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.ON_CHANGE))
        .Relationship.RelationshipType = RelationshipTypeEnum.HAS_MANY
        .AccessModifier = AccessModifiers.READONLY
      End With
      sch.Add(pApplicationSfMapMetaViewColumns)

      ' The schema is added only after all its property infos are in place.
      Me.Schemas.Add(sch)
    End Sub

    ''' <summary>
    ''' Gets descriptors for the item type, not the list. It looks for a public static
    ''' PropertyDescriptors on the resolved item class, and FlattenHierarchy includes inherited
    ''' statics in that search. Item classes such as ApplicationSfMapMetaViewColumn define this
    ''' method to return only bindable properties in a fixed order. If none is found, all properties
    ''' come from TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim T As Type = App.GetAPITypeForInterface(GetType(IApplicationSfMapMetaView))
      Dim TP As Reflection.MethodInfo = T.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If TP Is Nothing Then
        Return TypeDescriptor.GetProperties(T)
      Else
        ' The method is static, so it is invoked with no target instance and no arguments.
        Return CType(TP.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
