' Defines the collection of application type records, which are rows of the APP_TYPE table keyed
' by Subsystem and Type. InitializeClass gives the collection a default name and resolves its list
' and item interfaces to concrete types through App.GetAPITypeForInterface. InitializeSchema then
' describes each column and the one-to-many link to the codes of each type, and registers that
' schema. InitializeSchema reads _ListInterface.FullName, so it depends on InitializeClass having
' run first. The typed Item, Add, AddNew, CreateNew and Remove members pass through to the base
' collection, and Fill loads the rows for one subsystem and type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of ApplicationType objects.")> _
Public Class ApplicationTypes
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationTypes

#Region "Construction"
    ''' <summary>
    ''' Each constructor only forwards its arguments to the base collection; no setup of its own
    ''' runs here.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub
    ''' <summary>
    ''' Passes an organisation ID and an organisation unit ID to the base class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Builds the collection under a given name with a parent business object. InitializeClass
    ''' keeps a name passed in here, because it only sets its default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor used with the Serializable attribute; without it the runtime
    ''' could not rebuild the collection from serialized data.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub
#End Region

#Region "Schema"
    ''' <summary>
    ''' Sets the collection's identity and resolves the four type fields that the typed members and
    ''' InitializeSchema read later.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name "ApplicationTypes" applies only when no name has been given, for
        ' example through the Name constructor.
        If (Me.Name.Length = 0) Then Me.Name = "ApplicationTypes"
        Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo

        ' _ListInterface holds the interface type, and _ListType holds whatever concrete class App
        ' maps it to, so callers depend on the interface and not on this class directly.
        _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationTypes)
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        ' The item interface is resolved the same way; PropertyDescriptors resolves the same item
        ' interface on its own, because it is Shared and cannot read these instance fields.
        _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationType)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is out of range. With three items,
    ''' indexes 0 to 2 return items, while 3 or -1 both return Nothing, so callers must check for
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationType Implements CALNENIX.API.ApplicationInfo.IApplicationTypes.Item
        Get
            If nIndex >= 0 And nIndex < MyBase.Items.Count Then
                ' The base item is returned under the IApplicationType interface type declared by
                ' this property.
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Loads the types for one subsystem and type. Filter.Reset runs first, so criteria left by an
    ''' earlier call do not narrow this load. The two filter names match the key properties
    ''' Subsystem (KeyPosition 1) and Type (KeyPosition 2) defined in InitializeSchema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(Subsystem As String, Type As String)
        Me.Filter.Reset()
    
        Me.Filter.Add("Type", Type)
        Me.Filter.Add("Subsystem", Subsystem)
    
        ' The parameterless Fill does the actual load using the filter built just above.
        Me.Fill()
    End Sub
    ''' <summary>
    ''' Returns the new item's index as Count - 1, which relies on the base Add appending at the
    ''' end. After adding to a collection of four, Count is 5 and the returned index is 4.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationType) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationTypes.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function
    ''' <summary>
    ''' Shadows the base AddNew only to return the result under the IApplicationType interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationType Implements CALNENIX.API.ApplicationInfo.IApplicationTypes.AddNew
        Return MyBase.AddNew()
    End Function
    ''' <summary>
    ''' Gets a blank object from BaseCreateNew and sets IsNewObjectFlag on it before returning it.
    ''' AddNew has no such step here.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationType Implements CALNENIX.API.ApplicationInfo.IApplicationTypes.CreateNew
        Dim oBus As CALNENIX.API.Core.IBusinessObject
        oBus = MyBase.BaseCreateNew()
        oBus.IsNewObjectFlag = True
        Return oBus
    End Function
    ''' <summary>
    ''' Typed wrapper over the base Remove, so the interface member accepts an IApplicationType.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationType) Implements CALNENIX.API.ApplicationInfo.IApplicationTypes.Remove
        MyBase.Remove(Item)
    End Sub
    ''' <summary>
    ''' Builds a single Schema for the APP_TYPE table, adds one property description per column plus
    ''' the Codes list, and registers the schema with Me.Schemas only after every property has been
    ''' added. The order of the Add calls is the order of the properties in the schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oCol As CALNENIX.API.Core.ISchema
        oCol = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface, so _ListInterface must already be set by
        ' InitializeClass or this line would fail.
        oCol.Name = Me._ListInterface.FullName
        oCol.ItemCaption = "Application Type"
        oCol.TableName = "APP_TYPE"
        oCol.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' Second key part after Subsystem. It is required, stored in uppercase, limited to 24
        ' characters, and read-only on update, so a saved type's key cannot be changed in place.
        Dim Type As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Type
            .Name = "Type"
            .ColumnName = "TYPE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Type"
            .Description = "This value property displays the type."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CODE_TYPE"
        End With
        oCol.Add(Type)

        ' Required, limited to 50 characters, and offered in advanced search.
        Dim Description As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Description
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "MEDIUM_DESCRIPTION"
            .IsAvailableforAdvancedSearch = True
        End With
        oCol.Add(Description)

        ' Read-only on both insert and update, so it cannot be set through these property rules;
        ' its default is False.
        Dim SystemFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With SystemFlag
            .Name = "SystemFlag"
            .ColumnName = "SYSTEM_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "System"
            .Description = "This value property allows for the setting of the System flag."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        oCol.Add(SystemFlag)

        ' Same rules as SystemFlag: read-only on insert and update, with a default of False.
        Dim FixedCodesFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With FixedCodesFlag
            .Name = "FixedCodesFlag"
            .ColumnName = "FIXED_CODES_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Fixed Codes"
            .Description = "This value property allows for the setting of the Fixed Codes flag."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        oCol.Add(FixedCodesFlag)

        ' Integer limited to 0 through 24 and defaulting to 24, the top of that range. The Type
        ' key above also allows up to 24 characters.
        Dim CodeLength As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With CodeLength
            .Name = "CodeLength"
            .ColumnName = "CODE_LENGTH"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Length"
            .Description = "This value property displays the code length."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 24
            .MinValue = 0
            .MaxValue = 24
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        oCol.Add(CodeLength)

        ' Free string of up to 12 characters, shown with the caption "Screen Security".
        Dim ScreenRestriction As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With ScreenRestriction
            .Name = "ScreenRestriction"
            .ColumnName = "SCREEN_RESTRICTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Screen Security"
            .Description = "This value property displays the screen security."
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SCREEN_RESTRICTION"
        End With
        oCol.Add(ScreenRestriction)

        ' Defaults to True, so a new type starts as active. Unique is set to False explicitly.
        Dim ActiveFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With ActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .Unique = False
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        oCol.Add(ActiveFlag)

        ' Read-only on insert and on update, like the system flags, so it is not written through
        ' these property rules.
        Dim StatusChangeDate As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With StatusChangeDate
            .Name = "StatusChangeDate"
            .ColumnName = "STATUS_CHANGE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Status Date"
            .Description = "This value property displays the date the status changed."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oCol.Add(StatusChangeDate)

        ' Option1 through Option3 each allow 30 characters. Of these three, only Option1 is
        ' offered in advanced search.
        Dim Option1 As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Option1
            .Name = "Option1"
            .ColumnName = "OPTION_1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Option 1"
            .Description = "This value property displays Option 1."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
            .IsAvailableforAdvancedSearch = True
        End With
        oCol.Add(Option1)

        Dim Option2 As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Option2
            .Name = "Option2"
            .ColumnName = "OPTION_2"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Option 2"
            .Description = "This value property displays Option 2."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oCol.Add(Option2)

        Dim Option3 As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Option3
            .Name = "Option3"
            .ColumnName = "OPTION_3"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Option 3"
            .Description = "This value property displays Option 3."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oCol.Add(Option3)

        ' The required flags for code options 1 to 3 all default to False and have no read-only
        ' rules, unlike the system flags.
        Dim CodeOption1RequiredFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With CodeOption1RequiredFlag
            .Name = "CodeOption1RequiredFlag"
            .ColumnName = "CODE_OPTION_1_REQD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 1 Required"
            .Description = "This value property allows for the setting of the Code Option 1 Required flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oCol.Add(CodeOption1RequiredFlag)

        Dim CodeOption2RequiredFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With CodeOption2RequiredFlag
            .Name = "CodeOption2RequiredFlag"
            .ColumnName = "CODE_OPTION_2_REQD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 2 Required"
            .Description = "This value property allows for the setting of the Code Option 2 Required flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oCol.Add(CodeOption2RequiredFlag)

        Dim CodeOption3RequiredFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With CodeOption3RequiredFlag
            .Name = "CodeOption3RequiredFlag"
            .ColumnName = "CODE_OPTION_3_REQD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 3 Required"
            .Description = "This value property allows for the setting of the Code Option 3 Required flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oCol.Add(CodeOption3RequiredFlag)

        ' The caption strings for code options 1 to 3 are each limited to 30 characters and share
        ' the COLUMN_CAPTION type reference.
        Dim CodeOption1Caption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CodeOption1Caption
            .Name = "CodeOption1Caption"
            .ColumnName = "CODE_OPTION_1_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 1"
            .Description = "This value property displays the Code Option 1 caption."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oCol.Add(CodeOption1Caption)

        Dim CodeOption2Caption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CodeOption2Caption
            .Name = "CodeOption2Caption"
            .ColumnName = "CODE_OPTION_2_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 2"
            .Description = "This value property displays the Code Option 2 caption."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oCol.Add(CodeOption2Caption)

        Dim CodeOption3Caption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CodeOption3Caption
            .Name = "CodeOption3Caption"
            .ColumnName = "CODE_OPTION_3_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 3"
            .Description = "This value property displays the Code Option 3 caption."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oCol.Add(CodeOption3Caption)

        ' Required, uppercase and limited to 20 characters. ChangedBy below has the same length
        ' and case rules but is not required.
        Dim AddedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With AddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oCol.Add(AddedBy)

        ' AddedOn and ChangedOn have no read-only or required rules set here.
        Dim AddedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oCol.Add(AddedOn)

        Dim ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        oCol.Add(ChangedBy)

        Dim ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        oCol.Add(ChangedOn)

        ' Declared as Long because its maximum of 999,999,999,999 is far above Integer's limit of
        ' 2,147,483,647. Values below 0 are outside the allowed range.
        Dim ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
        With ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        oCol.Add(ConcurrencyId)

        ' Option4 through Option6 allow up to 8000 characters, compared with 30 for Option1
        ' through Option3. Each is followed by its required flag and caption, instead of being
        ' grouped with the first three options.
        Dim Option4 As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Option4
            .Name = "Option4"
            .ColumnName = "OPTION_4"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Option 4"
            .Description = "This value property displays Option 4."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oCol.Add(Option4)

        ' Code option 4 follows the same pattern as options 1 to 3: the flag defaults to False and
        ' the caption allows 30 characters.
        Dim CodeOption4RequiredFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With CodeOption4RequiredFlag
            .Name = "CodeOption4RequiredFlag"
            .ColumnName = "CODE_OPTION_4_REQD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 4 Required"
            .Description = "This value property allows for the setting of the Code Option 4 Required flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oCol.Add(CodeOption4RequiredFlag)

        Dim CodeOption4Caption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CodeOption4Caption
            .Name = "CodeOption4Caption"
            .ColumnName = "CODE_OPTION_4_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 4"
            .Description = "This value property displays the Code Option 4 caption."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oCol.Add(CodeOption4Caption)

        ' Option5 and its flag and caption repeat the option 4 pattern.
        Dim Option5 As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Option5
            .Name = "Option5"
            .ColumnName = "OPTION_5"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Option 5"
            .Description = "This value property displays Option 5."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oCol.Add(Option5)

        Dim CodeOption5RequiredFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With CodeOption5RequiredFlag
            .Name = "CodeOption5RequiredFlag"
            .ColumnName = "CODE_OPTION_5_REQD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 5 Required"
            .Description = "This value property allows for the setting of the Code Option 5 Required flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oCol.Add(CodeOption5RequiredFlag)

        Dim CodeOption5Caption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CodeOption5Caption
            .Name = "CodeOption5Caption"
            .ColumnName = "CODE_OPTION_5_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 5"
            .Description = "This value property displays the Code Option 5 caption."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oCol.Add(CodeOption5Caption)

        ' Option6 and its flag and caption repeat the option 4 pattern.
        Dim Option6 As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With Option6
            .Name = "Option6"
            .ColumnName = "OPTION_6"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Option 6"
            .Description = "This value property displays Option 6."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        oCol.Add(Option6)

        Dim CodeOption6RequiredFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With CodeOption6RequiredFlag
            .Name = "CodeOption6RequiredFlag"
            .ColumnName = "CODE_OPTION_6_REQD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 6 Required"
            .Description = "This value property allows for the setting of the Code Option 6 Required flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        oCol.Add(CodeOption6RequiredFlag)

        Dim CodeOption6Caption As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With CodeOption6Caption
            .Name = "CodeOption6Caption"
            .ColumnName = "CODE_OPTION_6_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Code Option 6"
            .Description = "This value property displays the Code Option 6 caption."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COLUMN_CAPTION"
        End With
        oCol.Add(CodeOption6Caption)

        ' Stored in uppercase. Unlike most string properties here, it sets no MaxLength.
        Dim PrimaryCode As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With PrimaryCode
            .Name = "PrimaryCode"
            .ColumnName = "PRIMARY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Primary Code"
            .Description = "This value property displays the primary code."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CODE_CODE"
        End With
        oCol.Add(PrimaryCode)

        ' Defaults to False and is offered in advanced search.
        Dim AllowImageFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With AllowImageFlag
            .Name = "AllowImageFlag"
            .ColumnName = "ALLOW_IMAGE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Allow Image"
            .Description = "This flag will control if images will be used for App Codes"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With
        oCol.Add(AllowImageFlag)

        ' First key part, typed as an AppSubsystem code. It is required and read-only on update,
        ' so together with Type the key of a saved record stays fixed. Its name matches the
        ' "Subsystem" filter used by Fill.
        Dim Subsystem As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo()
        With Subsystem
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppSubsystem)
            .Caption = "Subsystem"
            .Description = "This code property displays the subsystem."
            .KeyPosition = 1
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Public
        End With
        oCol.Add(Subsystem)

        ' Code property whose choices are narrowed by two parameters, Subsystem "APP" and Type
        ' "IMAGE_RESIZE". These are the same two key names this collection uses, so the choices
        ' are the codes of that one application type.
        Dim ImageResizeCode As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo()
        With ImageResizeCode
            .Name = "ImageResizeCode"
            .ColumnName = "IMAGE_RESIZE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Image Resize"
            .Description = ""
            .AccessModifier = AccessModifiers.Public
            ' The parameter names must match the key property names Subsystem and Type for the
            ' narrowing to line up.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "IMAGE_RESIZE", False))
        End With
        oCol.Add(ImageResizeCode)

        ' List property with no column name and IsValueType False, so it is a related collection
        ' of IApplicationCodes and not a column of APP_TYPE. Both MinOccurs and MaxOccurs are set
        ' to 0.
        Dim Codes As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
        With Codes
            .Name = "Codes"
            .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationCodes)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Codes"
            .Description = "This list property displays the codes."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationCodes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' The two relationship pairs join each type to its codes on Subsystem and Type, the
            ' same two fields as the key. Each pair carries the OnSearch propagation flag.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Subsystem", "Subsystem", True, CALNENIX.Enumerations.ValuePropogationFlags.OnSearch))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Type", "Type", True, CALNENIX.Enumerations.ValuePropogationFlags.OnSearch))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.Public
        End With
        oCol.Add(Codes)

        ' The schema is registered only here, after all of its properties have been added.
        Me.Schemas.Add(oCol)
    End Sub
    ''' <summary>
    ''' Shared helper that describes the properties of the item type, not of the collection. It
    ''' resolves IApplicationType to its concrete class through App and uses that class's own public
    ''' static PropertyDescriptors method when one exists. Otherwise it falls back to
    ''' TypeDescriptor.GetProperties on that class.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oObjType As System.Type
        Dim oIntf As System.Type
        Dim oInfo As System.Reflection.MethodInfo
        Dim oProps As System.ComponentModel.PropertyDescriptorCollection

        oIntf = GetType(CALNENIX.API.ApplicationInfo.IApplicationType)
        oObjType = App.GetAPITypeForInterface(oIntf)

        ' FlattenHierarchy together with Static lets the lookup find a public static
        ' PropertyDescriptors method declared on a base class of the item type, not only on the
        ' type itself.
        oInfo = oObjType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
        ' When no such method is found, the standard component model descriptors for the concrete
        ' item type are used instead.
        If oInfo Is Nothing Then
            oProps = System.ComponentModel.TypeDescriptor.GetProperties(oObjType)
        Else
            ' The method is static, so Invoke needs no target object, and it is called with no
            ' arguments; its result is taken as the PropertyDescriptorCollection.
            oProps = oInfo.Invoke(Nothing, Nothing)
        End If

        Return oProps
    End Function
#End Region

End Class
End Namespace
