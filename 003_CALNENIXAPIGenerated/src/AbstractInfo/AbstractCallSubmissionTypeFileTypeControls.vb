' Holds and loads the Abstract Call Submission Type File Type Control items defined alongside it,
' as a bindable collection over the ABS_CALL_SUBMISSION_TYPE_FILE_TYPE_CONTROL table.
' InitializeClass resolves the concrete list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema reads _ListInterface, so it relies on
' InitializeClass having set it first. The schema maps each item property to its column, with
' limits, read-only rules and one composite unique key. The typed members forward to the base
' collection and cast the results to the item interface, and Fill by id narrows the shared Filter
' before loading.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Enumerations

Namespace AbstractInfo

  <Serializable()> _
  <System.ComponentModel.Description("A collection of Abstract Call Submission Type File Type Control objects")> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.ListBindable(True)> _
  Public Class AbstractCallSubmissionTypeFileTypeControls
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls

#Region "Constructors - Overrides if Necessary"

    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Creates a new instance for the given organization and organization unit
    ''' </summary>
    ''' <param name="OrgId">Organization Id</param>
    ''' <param name="OrgUnitId">Organization Unit Id</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Sets up the identity the rest of the class relies on. The list and item types come from
    ''' App.GetAPITypeForInterface rather than being hard-coded, so whatever type App maps each
    ''' interface to is the one used.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' A name passed to the (Name, ParentObject) constructor is kept. The type name is used only
      ' when Name is still empty.
      If Name.Length = 0 Then

        Name = "AbstractCallSubmissionTypeFileTypeControls"

      End If

      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
      _ListInterface = GetType(IAbstractCallSubmissionTypeFileTypeControls)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAbstractCallSubmissionTypeFileTypeControl)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Returns Nothing instead of raising for an out-of-range index. With 3 items, indexes 0 to 2
    ''' return items, while -1 or 3 returns Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls.Item

      Get

        If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl)

        Return Nothing

      End Get

    End Property

#End Region

#Region "Public Methods All Collections Should Have"

    ''' <summary>
    ''' Filter.Reset comes first so conditions from an earlier fill do not combine with the id. The
    ''' id is passed as text, for example 42 becomes "42". The parameterless Fill then runs with
    ''' that single condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeFileTypeControlId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls.Fill

      Filter.Reset()
      Filter.Add("AbstractCallSubmissionTypeFileTypeControlId", CStr(AbstractCallSubmissionTypeFileTypeControlId))
      Fill()

    End Sub

    ''' <summary>
    ''' The returned index is Count - 1, which is the new item's position only when the base Add
    ''' appends at the end.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls.Add

      MyBase.Add(Item)
      Return Me.Count - 1

    End Function

    Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls.AddNew

      Return CType(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl)

    End Function

    ''' <summary>
    ''' The item comes from BaseCreateNew and has IsNewObjectFlag set before it is returned, so it
    ''' is treated as a new object and not as a loaded row.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls.CreateNew

      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True

      Return CType(Item, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl)

    End Function

    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControls.Remove

      MyBase.Remove(Item)
      Return

    End Sub

#End Region

#Region "Schema Setup"

    ''' <summary>
    ''' Describes the table row layout for the item type. Each property entry gives its column,
    ''' type, caption, required flag, read-only rules and limits, and the finished schema is
    ''' registered in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim Schema As ISchema = New Schema
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Abstract Call Submission Type File Type Control"
      Schema.TableName = "ABS_CALL_SUBMISSION_TYPE_FILE_TYPE_CONTROL"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' The primary key, at key position 1. It is auto-numbered with the number generated upfront,
      ' read-only on update, and limited to 0 through 999999999999, which is twelve nines.
      Dim Property_AbstractCallSubmissionTypeFileTypeControlId As LongValuePropertyInfo = New LongValuePropertyInfo()
      With Property_AbstractCallSubmissionTypeFileTypeControlId
        .Name = "AbstractCallSubmissionTypeFileTypeControlId"
        .ColumnName = "ABS_CALL_SUBMISSION_TYPE_FILE_TYPE_CONTROL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Abstract Call Submission Type File Type Control Id"
        .Description = "Abstract Call Submission Type File Type Control Id"
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(Property_AbstractCallSubmissionTypeFileTypeControlId)

      ' Read-only on both insert and update, at most 8 characters, and stored upper case. The
      ' organization unit entry below follows the same rules.
      Dim OrganizationId_NotTrack As New StringValuePropertyInfo()
      With OrganizationId_NotTrack
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True

        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationId_NotTrack)

      Dim OrganizationUnitId_NotTrack As New StringValuePropertyInfo()
      With OrganizationUnitId_NotTrack
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True

        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationUnitId_NotTrack)

      ' Abstract call and submission type codes are each required, read-only on insert and update,
      ' and limited to 24 characters.
      Dim Property_AbstractCallCode As StringValuePropertyInfo = New StringValuePropertyInfo()
      With Property_AbstractCallCode
        .Name = "AbstractCallCode"
        .ColumnName = "ABS_CALL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Abstract Call Code"
        .Description = "Abstract Call Code"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "PRODUCT_CODE"
      End With
      Schema.Add(Property_AbstractCallCode)

      Dim Property_SubmissionTypeCode As StringValuePropertyInfo = New StringValuePropertyInfo()
      With Property_SubmissionTypeCode
        .Name = "SubmissionTypeCode"
        .ColumnName = "SUBMISSION_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Submission Type Code"
        .Description = "Submission Type Code"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "PRODUCT_CODE"
      End With
      Schema.Add(Property_SubmissionTypeCode)

      ' AddedOn and AddedBy are required, while ChangedOn and ChangedBy further down are not. All
      ' four are public read-only, matching the read-only properties on the item class.
      Dim Property_AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
      With Property_AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(Property_AddedOn)

      ' User ids for the audit columns are at most 20 characters and upper-cased.
      Dim Property_AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
      With Property_AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(Property_AddedBy)

      Dim Property_ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo
      With Property_ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(Property_ChangedOn)

      Dim Property_ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo
      With Property_ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(Property_ChangedBy)

      ' Defaults to 0 and is limited to 0 through 999999999999. It is required and public
      ' read-only, like the key.
      Dim Property_ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo
      With Property_ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(Property_ConcurrencyId)

      ' The file type is a code property of type AppCode rather than a plain string. Its two
      ' parameters, Type FILE_TYPE and Subsystem ABS, go with the code lookup. On the item,
      ' FileTypeCodeString sets this value by looking its text up in FileTypeCode.List.
      Dim FileTypeCode_NotTrack As New CodePropertyInfo
      With FileTypeCode_NotTrack
        .Name = "FileTypeCode"
        .ColumnName = "FILE_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "File Type Code"
        .Description = "File Type Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.PublicReadOnly
        .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
      End With
      Schema.Add(FileTypeCode_NotTrack)

      ' An empty list is added and then filled through index Count - 1, so the five properties
      ' form one composite unique key: organization, unit, call code, submission type and file
      ' type. Schema.Item finds entries by name, so this step must follow the Schema.Add calls
      ' above.
      Schema.UniqueConstraints.Add(New PropertyInfoList)
      With Schema.UniqueConstraints.Item(Schema.UniqueConstraints.Count - 1)
        .Add(Schema.Item("OrganizationId"))
        .Add(Schema.Item("OrganizationUnitId"))
        .Add(Schema.Item("AbstractCallCode"))
        .Add(Schema.Item("SubmissionTypeCode"))
        .Add(Schema.Item("FileTypeCode"))
      End With

      ' Nothing above takes effect until the schema is added to Schemas.
      Schemas.Add(Schema)

    End Sub

#End Region

    ''' <summary>
    ''' Looks up a public static PropertyDescriptors method on the resolved item type.
    ''' FlattenHierarchy lets a static method inherited from a base class be found too. On the item
    ''' class, that method returns the bindable properties sorted in a fixed order of eleven names.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim Method As System.Reflection.MethodInfo
      Dim ItemType As System.Type = App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeFileTypeControl))
      Method = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' If the item type has no such method, the descriptors come from
      ' TypeDescriptor.GetProperties, unfiltered and in its own order.
      If Method Is Nothing Then

        Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)

      End If

      ' Both arguments are Nothing because the method is static and takes no parameters. The
      ' result is cast back to PropertyDescriptorCollection.
      Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

  End Class

End Namespace
