' Defines a typed collection of membership directory setup records on the shared
' BusinessObjectCollection base, and describes the MBR_DIR_SETUP table to that base.
' InitializeClass names the list and looks up the concrete list and item types from their
' interfaces through App. InitializeSchema then builds one Schema whose Name comes from the list
' interface set there, so the first must have run before the second. The schema maps each property
' to a column with its type, limits, defaults and required flags, and links three child
' collections through MembershipDirSetupId. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base calls and cast to the item interface. Fill narrows the base Filter to one
' key, and PropertyDescriptors reports the item type's bindable properties.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Enumerations

Namespace MembershipInfo
	''' <summary>A collection of Membership Dir Setup objects</summary>
  <Serializable(), Bindable(True), ListBindable(True), Description("A collection of Membership Dir Setup objects")> Public Class MembershipDirSetupList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupList

    ''' <summary>
    ''' Each of the four constructors passes its arguments unchanged to the matching base
    ''' constructor and adds no state of its own.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit ids to the base; the schema below also
    ''' declares required OrganizationId and OrganizationUnitId columns, each limited to 8
    ''' upper-cased characters.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' A non-empty Name set on the object survives InitializeClass, which fills in the default only
    ''' when Name has length zero; ParentObject goes to the base unchanged.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Uses the signature that .NET serialization calls to rebuild an object; info and context go
    ''' straight to the base, and nothing is read from them here.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#Region " Declaration Section "

    ''' <summary>
    ''' Sets the identity of the list: its default name, its namespace group, and the list and item
    ''' types that the base works with.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
    ' Only an empty Name gets the default, so a name supplied earlier is kept; Name must not be
    ' Nothing here, because reading Length on Nothing throws.
    If Name.Length = 0 Then
    Name = "MembershipDirSetupList"
    End If
    CALNENIXNamespace = NamespaceEnum.MembershipInfo
      ' Each interface field is assigned before its concrete type is looked up, because
      ' App.GetAPITypeForInterface receives that field as its argument.
      _ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupList)
      ' The concrete type is not named here; it is whatever type App returns for the interface at
      ' run time.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetup)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

    ''' <summary>
    ''' Shadows the base indexer so that it returns the item interface. With three items, nIndex 0
    ''' to 2 returns an item, while -1 or 3 falls through and returns Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetup
      Get
        ' VB's And evaluates both comparisons; both are plain comparisons against Items.Count with
        ' no side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' CType throws InvalidCastException if a stored element does not implement
          ' IMembershipDirSetup.
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipDirSetup)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the records for one MembershipDirSetupId by replacing the current filter criteria with
    ''' that key and then calling the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MembershipDirSetupId As Long)
      ' Resetting first stops criteria left by an earlier call or set by a caller from combining
      ' with the key criterion added next.
      Filter.Reset()
      ' The filter is keyed by the property name MembershipDirSetupId, not by the column name
      ' MBR_DIR_SETUP_ID that the schema maps it to.
      Filter.Add("MembershipDirSetupId", MembershipDirSetupId)
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base and returns Count - 1, which is the new item's position when the base
    ''' appends at the end; adding to a list of 4 items returns 4.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetup) As Integer
      Call MyBase.Add(Item)
      Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Shadows the base AddNew only to cast its result to the item interface; the base produces the
    ''' object.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetup
      Return CType(MyBase.AddNew(), CALNENIX.API.MembershipInfo.IMembershipDirSetup)
    End Function
    ''' <summary>
    ''' Unlike AddNew, this builds an item through BaseCreateNew and flags it as new; nothing here
    ''' adds the item to the list.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetup
      ' create the object and mark it as 'new'
      Dim oRet As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
      ' The flag is set on every object returned here, so callers receive an item already marked
      ' new.
      oRet.IsNewObjectFlag = True
      ' oRet is typed as IBusinessObject and is converted implicitly to IMembershipDirSetup on
      ' return, which fails at run time if the created object does not implement that interface.
      Return oRet
    End Function

    ''' <summary>
    ''' A typed overload that only restricts the argument to the item interface before passing it to
    ''' the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetup)
      Call MyBase.Remove(Item)
    End Sub

#Region	"Class Schema"
    ''' <summary>
    ''' Builds the single Schema that maps item properties to MBR_DIR_SETUP. Each property is
    ''' created, set up in its With block and then added; the finished schema is registered in
    ''' Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As CALNENIX.API.Core.ISchema
      Dim oSearchParameterListProp As CALNENIX.API.Core.ListPropertyInfo
      Dim oResultParameterListProp As CALNENIX.API.Core.ListPropertyInfo
      Dim oDetailSectionParameterListProp As CALNENIX.API.Core.ListPropertyInfo
      Dim oMembershipDirSetupIdProp As CALNENIX.API.Core.LongValuePropertyInfo
      Dim oDirectoryCodeProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oDirectoryTitleProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oDirectoryDescriptionProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oSearchSpNameProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oDetailSpNameProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oGhostTextProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oGobuttonTextProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oMaxResultsPerSearchProp As CALNENIX.API.Core.IntegerValuePropertyInfo
      Dim oLocationSearchFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oIncludeSearchOptionsFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oAutoSearchFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oNoResultsMessageTextProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oAddedByProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oAddedOnProp As CALNENIX.API.Core.DateValuePropertyInfo
      Dim oChangedByProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oChangedOnProp As CALNENIX.API.Core.DateValuePropertyInfo
      Dim oConcurrencyIdProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oEncryptQueryStringFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oOrganizationIdProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oOrganizationUnitIdProp As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oPublishToWebFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oLimitAccessFlagProp As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oAccessLimitWindowProp As CALNENIX.API.Core.LongValuePropertyInfo
      Dim oAccessLimitCountProp As CALNENIX.API.Core.IntegerValuePropertyInfo
      Dim oAccessDeniedErrorMessageProp As CALNENIX.API.Core.StringValuePropertyInfo
      oSchema = New CALNENIX.API.Core.Schema
      ' Reads the _ListInterface set by InitializeClass; if that has not run first, FullName is
      ' read from Nothing and throws NullReferenceException.
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Membership Dir Setup"
      oSchema.TableName = "MBR_DIR_SETUP"
      ' The nested CBool calls convert the text False to the Boolean False.
      oSchema.UsePrimarySearchGroup = CBool(CBool("False"))
      ' The property is stored as a Byte, so CType converts DatabaseObjectTypeEnum.Table to its
      ' numeric value.
      oSchema.DatabaseObjectType = CType(DatabaseObjectTypeEnum.Table, Byte)

      'membership_dir_setup_id
      oMembershipDirSetupIdProp = New CALNENIX.API.Core.LongValuePropertyInfo
      ' Primary key at KeyPosition 1: auto-numbered, flagged IsNumberGeneratedUpfront, required,
      ' and read-only on update so an existing row keeps its id. Its upper bound of
      ' 999,999,999,999 exceeds Integer's maximum of 2,147,483,647, so it needs a Long.
      With oMembershipDirSetupIdProp
        .Name = "MembershipDirSetupId"
        .ColumnName = "MBR_DIR_SETUP_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Membership Dir Setup Id"
        .Description = "Membership Dir Setup Id"
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oMembershipDirSetupIdProp)

      'directory_title
      oDirectoryTitleProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Required and limited to 50 characters, whereas DirectoryDescription further down is
      ' optional and allows 255.
      With oDirectoryTitleProp
        .Name = "DirectoryTitle"
        .ColumnName = "DIRECTORY_TITLE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Directory Title"
        .Description = "Directory Title"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(oDirectoryTitleProp)

      'search_sp_name
      oSearchSpNameProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' SearchSpName is required but DetailSpName below is not, although both allow 255
      ' characters.
      With oSearchSpNameProp
        .Name = "SearchSpName"
        .ColumnName = "SEARCH_SP_NAME"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Search Sp Name"
        .Description = "Search Sp Name"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "LONG_DESCRIPTION"
      End With
      oSchema.Add(oSearchSpNameProp)

      'detail_sp_name
      oDetailSpNameProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With oDetailSpNameProp
        .Name = "DetailSpName"
        .ColumnName = "DETAIL_SP_NAME"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Detail Sp Name"
        .Description = "Detail Sp Name"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "LONG_DESCRIPTION"
      End With
      oSchema.Add(oDetailSpNameProp)

      'ghost_text
      oGhostTextProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Optional, with no default and a limit of 120 characters; its Caption carries the 'Free
      ' Text' wording, which its Description does not.
      With oGhostTextProp
        .Name = "GhostText"
        .ColumnName = "GHOST_TEXT"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "'Free Text' Ghost Text"
        .Description = "Ghost Text"
        .IsValueType = True
        .MaxLength = 120
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      oSchema.Add(oGhostTextProp)

      'gobutton_text
      oGobuttonTextProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Required, with the literal GO as its default value and the same 120-character limit as
      ' GhostText.
      With oGobuttonTextProp
        .Name = "GobuttonText"
        .ColumnName = "GOBUTTON_TEXT"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Go Button Text"
        .Description = "Go Button Text"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "GO"
        .MaxLength = 120
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      oSchema.Add(oGobuttonTextProp)

      'max_results_per_search
      oMaxResultsPerSearchProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
      ' A required Integer defaulting to 300 and bounded 0 to 999,999,999; the upper bound stays
      ' below Integer's maximum of 2,147,483,647.
      With oMaxResultsPerSearchProp
        .Name = "MaxResultsPerSearch"
        .ColumnName = "MAX_RESULTS_PER_SEARCH"
        .Type = GetType(Integer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Max Results per Search"
        .Description = "Max Results per Search"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 300
        .MinValue = 0
        .MaxValue = 999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "COUNT_LARGE"
      End With
      oSchema.Add(oMaxResultsPerSearchProp)

      'location_search_flag
      oLocationSearchFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      ' This flag and each of the other YES_NO flags in the schema is an optional Boolean with a
      ' default of False.
      With oLocationSearchFlagProp
        .Name = "LocationSearchFlag"
        .ColumnName = "LOCATION_SEARCH_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Include Location Search"
        .Description = "Include Location Search"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oLocationSearchFlagProp)

      'include_search_options_flag
      oIncludeSearchOptionsFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oIncludeSearchOptionsFlagProp
        .Name = "IncludeSearchOptionsFlag"
        .ColumnName = "INCLUDE_SEARCH_OPTIONS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Include Search Options"
        .Description = "Include Search Options"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oIncludeSearchOptionsFlagProp)

      'auto_search_flag
      oAutoSearchFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oAutoSearchFlagProp
        .Name = "AutoSearchFlag"
        .ColumnName = "AUTO_SEARCH_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Automatically Display Results"
        .Description = "Automatically Display Results"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oAutoSearchFlagProp)

      'added_by
      oAddedByProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Audit column mapped to ADDOPER: required, at most 20 characters, upper-cased, with the
      ' literal string user_name as its default value.
      With oAddedByProp
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "user_name"
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UPPER_CASE
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oAddedByProp)

      'added_on
      oAddedOnProp = New CALNENIX.API.Core.DateValuePropertyInfo
      ' Date.Today.Date is evaluated once, while the schema is built, so the default holds that
      ' day's date with the time set to midnight.
      With oAddedOnProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = Date.Today.Date
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      oSchema.Add(oAddedOnProp)

      'changed_by
      oChangedByProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' ChangedBy and ChangedOn, unlike the AddedBy and AddedOn pair, are neither required nor
      ' given defaults.
      With oChangedByProp
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UPPER_CASE
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oChangedByProp)

      'changed_on
      oChangedOnProp = New CALNENIX.API.Core.DateValuePropertyInfo
      With oChangedOnProp
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      oSchema.Add(oChangedOnProp)

      'concurrency_id
      oConcurrencyIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' A required string of at most 9 characters; its default is the text 0, not a number.
      With oConcurrencyIdProp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "0"
        .MaxLength = 9
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oConcurrencyIdProp)

      'encrypt_query_string_flag
      oEncryptQueryStringFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oEncryptQueryStringFlagProp
        .Name = "EncryptQueryStringFlag"
        .ColumnName = "ENCRYPT_QUERY_STRING_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Encrypt Query String"
        .Description = "Encrypt Query String"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oEncryptQueryStringFlagProp)

      'directory_code
      oDirectoryCodeProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' A required, upper-cased code of up to 24 characters that, like the key, is read-only on
      ' update, so its value is set when the record is created.
      With oDirectoryCodeProp
        .Name = "DirectoryCode"
        .ColumnName = "DIRECTORY_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Directory Code"
        .Description = "Directory Code"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.UPPER_CASE
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "CODE_CODE"
      End With
      oSchema.Add(oDirectoryCodeProp)

      'directory_description
      oDirectoryDescriptionProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With oDirectoryDescriptionProp
        .Name = "DirectoryDescription"
        .ColumnName = "DIRECTORY_DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Directory Description"
        .Description = "Directory Description"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "LONG_DESCRIPTION"
      End With
      oSchema.Add(oDirectoryDescriptionProp)

      'no_results_message_text
      oNoResultsMessageTextProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Optional text of up to 2000 characters, with the same limit and TypeRef as
      ' AccessDeniedErrorMessage at the end of the column list.
      With oNoResultsMessageTextProp
        .Name = "NoResultsMessageText"
        .ColumnName = "NO_RESULTS_MESSAGE_TEXT"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "No 'Free Text' Results Message"
        .Description = "No 'Free Text' Results Message"
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(oNoResultsMessageTextProp)

      'org_id
      oOrganizationIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
      ' The organization and unit ids are each required, at most 8 characters long, upper-cased,
      ' and share the TypeRef ORG.
      With oOrganizationIdProp
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UPPER_CASE
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "ORG"
      End With
      oSchema.Add(oOrganizationIdProp)

      'org_unit_id
      oOrganizationUnitIdProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With oOrganizationUnitIdProp
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UPPER_CASE
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "ORG"
      End With
      oSchema.Add(oOrganizationUnitIdProp)

      'publish_to_web_flag
      oPublishToWebFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oPublishToWebFlagProp
        .Name = "PublishToWebFlag"
        .ColumnName = "PUBLISH_TO_WEB_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Publish To Web Flag"
        .Description = "Publish To Web Flag"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oPublishToWebFlagProp)

      'limit_access_flag
      oLimitAccessFlagProp = New CALNENIX.API.Core.BooleanValuePropertyInfo
      ' The next two numeric columns, AccessLimitWindow and AccessLimitCount, are required and
      ' default to 0, while this flag is optional and defaults to False.
      With oLimitAccessFlagProp
        .Name = "LimitAccessFlag"
        .ColumnName = "LIMIT_ACCESS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Limit Access"
        .Description = "Limit Access"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oLimitAccessFlagProp)

      'access_limit_window
      oAccessLimitWindowProp = New CALNENIX.API.Core.LongValuePropertyInfo
      ' A Long bounded 0 to 999,999,999,999 under TypeRef COUNT_LARGE, whereas AccessLimitCount
      ' below is an Integer capped at 999,999,999 under COUNT_SMALL.
      With oAccessLimitWindowProp
        .Name = "AccessLimitWindow"
        .ColumnName = "ACCESS_LIMIT_WINDOW"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Access Limit Window"
        .Description = "Access Limit Window"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "COUNT_LARGE"
      End With
      oSchema.Add(oAccessLimitWindowProp)

      'access_limit_count
      oAccessLimitCountProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
      With oAccessLimitCountProp
        .Name = "AccessLimitCount"
        .ColumnName = "ACCESS_LIMIT_COUNT"
        .Type = GetType(Integer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Access Limit Count"
        .Description = "Access Limit Count"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "COUNT_SMALL"
      End With
      oSchema.Add(oAccessLimitCountProp)

      'access_denied_error_message
      oAccessDeniedErrorMessageProp = New CALNENIX.API.Core.StringValuePropertyInfo
      With oAccessDeniedErrorMessageProp
        .Name = "AccessDeniedErrorMessage"
        .ColumnName = "ACCESS_DENIED_ERROR_MESSAGE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
        .Caption = "Access Denied Error Message"
        .Description = "Access Denied Error Message"
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(oAccessDeniedErrorMessageProp)

      ' The three child collections follow one pattern: a ChildCollection ListPropertyInfo typed
      ' by the child list interface, an AssociativeEntity relationship, and one RelationshipPair
      ' that pairs MembershipDirSetupId with the property of the same name, flagged with
      ' ValuePropogationFlags.Key.
      oSearchParameterListProp = New CALNENIX.API.Core.ListPropertyInfo
      With oSearchParameterListProp
        .Name = "SearchParameterList"
        .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupSearches)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = "Search Parameter List"
        .Description = "Search Parameter List"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupSearches)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' The key pairing is written out separately in each of the three relationships, so a
        ' change to how children link to this record must be repeated in all three.
        .Relationship.Add(New RelationshipPair("MembershipDirSetupId", "MembershipDirSetupId", True, ValuePropogationFlags.Key))
        .Relationship.RelationshipType = RelationshipTypeEnum.AssociativeEntity
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
      End With
      oSchema.Add(oSearchParameterListProp)

      oResultParameterListProp = New CALNENIX.API.Core.ListPropertyInfo
      With oResultParameterListProp
        .Name = "ResultParameterList"
        .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupResults)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = "Result Parameter List"
        .Description = "Result Parameter List"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupResults)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("MembershipDirSetupId", "MembershipDirSetupId", True, ValuePropogationFlags.Key))
        .Relationship.RelationshipType = RelationshipTypeEnum.AssociativeEntity
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
      End With
      oSchema.Add(oResultParameterListProp)

      oDetailSectionParameterListProp = New CALNENIX.API.Core.ListPropertyInfo
      With oDetailSectionParameterListProp
        .Name = "DetailSectionParameterList"
        .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSections)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildCollection
        .Caption = "Detail Section Parameter List"
        .Description = "Detail Section Parameter List"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSections)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("MembershipDirSetupId", "MembershipDirSetupId", True, ValuePropogationFlags.Key))
        .Relationship.RelationshipType = RelationshipTypeEnum.AssociativeEntity
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite
      End With
      oSchema.Add(oDetailSectionParameterListProp)

      ' Registering the schema comes last, so it is added only once every property and
      ' relationship has been attached.
      Schemas.Add(oSchema)
    End Sub
#End Region	' Class Schema

    ''' <summary>
    ''' Shared, so it can be called without a list instance. It asks the concrete item type for its
    ''' descriptors, first through that type's own static PropertyDescriptors method, and otherwise
    ''' through TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim oMethod As System.Reflection.MethodInfo
      Dim oType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetup))
      ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors declared on a
      ' base class of the item type, not only on the type itself.
      oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If oMethod Is Nothing Then
        ' Fallback when no such method is found: TypeDescriptor builds the collection from the
        ' item type's properties and attributes.
        Return TypeDescriptor.GetProperties(oType)
      End If
      ' Invoke passes Nothing as the target because the method is static, and Nothing as its
      ' arguments, so the method found must take no parameters; its result is cast to
      ' PropertyDescriptorCollection.
      Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

  End Class

End Namespace
