' Defines a bindable, serializable collection of application code records that sits over the
' APP_CODE table and describes that table's columns and relations to its base collection class.
' InitializeClass names the list and resolves the concrete list and item types from their
' interfaces. InitializeSchema then builds one schema named after the list interface, so the class
' setup has to be in place first. Typed members wrap the base collection's untyped index, add,
' create and remove operations. Fill narrows loading to one Subsystem, Type and Code before
' handing off to the base load, and the shared PropertyDescriptors call exposes the item type's
' properties for data binding.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
''' <summary>
''' Serializable goes with the SerializationInfo constructor below; ListBindable and Bindable let
''' designers and binding code treat the collection as a bound list.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of ApplicationCode objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class ApplicationCodes
    Inherits BusinessObjectCollection
    Implements IApplicationCodes

    ''' <summary>
    ''' Adds nothing beyond the base class's parameterless construction; the class-specific setup is
    ''' in the InitializeClass and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
        ' Do Nothing
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit by passing both identifiers
    ''' straight to the base constructor, with no checks here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' A name given here survives InitializeClass, which fills in a default only when Name is
    ''' empty; the parent object is handed to the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard ISerializable signature; restoring state is
    ''' left entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Sets the per-class metadata the base collection works from. It records the list and item
    ''' interfaces and maps each to a concrete type through [Global].App.GetAPITypeForInterface, so
    ''' the types actually used depend on that registration rather than on this class. The namespace
    ''' is fixed to ApplicationInfo.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Name.Length needs Name to be a string rather than Nothing; an empty name is what
        ' triggers the ApplicationCodes default.
        If Name.Length = 0 Then Name = "ApplicationCodes"
        CALNENIXNamespace = NamespaceEnum.ApplicationInfo
        ' _ListInterface has to be set before InitializeSchema runs, because the schema takes its
        ' name from _ListInterface.FullName.
        _ListInterface = GetType(IApplicationCodes)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IApplicationCode)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub


    ''' <summary>
    ''' Typed indexer over the base Items. An out-of-range index returns Nothing instead of
    ''' throwing: with three items, indexes 0 to 2 return items, while 3 or -1 return Nothing, so
    ''' callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationCode Implements IApplicationCodes.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast works only if the stored object implements IApplicationCode; any
                ' other object raises InvalidCastException.
                Return DirectCast(MyBase.Item(nIndex), IApplicationCode)
            End If

            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Loads the collection for one Subsystem, Type and Code, which are the three key parts
    ''' declared in the schema. The filter is reset first so that criteria from an earlier Fill do
    ''' not pile up, then each value is added under its property name. Overridable, so a subclass
    ''' can change the criteria.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String)
        Me.Filter.Reset()

        Filter.Add("Type", Type)

        Filter.Add("Subsystem", Subsystem)

        Filter.Add("Code", Code)

        ' Calls the parameterless base overload, which works from the Filter just built, so all
        ' three conditions must be added before this call.
        Me.Fill()

    End Sub

    ''' <summary>
    ''' Appends through the base Add and reports the new position as Count - 1, which assumes the
    ''' base adds at the end: if the collection holds four items after the add, this returns 3.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IApplicationCode) As Integer Implements IApplicationCodes.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns the base AddNew result typed as IApplicationCode; creating and attaching the item
    ''' are left to the base class.
    ''' </summary>
    Public Overloads Function AddNew() As IApplicationCode Implements IApplicationCodes.AddNew
        Return MyBase.AddNew
    End Function

    ''' <summary>
    ''' Creates an object through BaseCreateNew and sets IsNewObjectFlag on it before returning. The
    ''' return converts the IBusinessObject to IApplicationCode implicitly, so the created type must
    ''' implement that interface.
    ''' </summary>
    Public Overloads Function CreateNew() As IApplicationCode Implements IApplicationCodes.CreateNew
        Dim NewObject As IBusinessObject = MyBase.BaseCreateNew
        NewObject.IsNewObjectFlag = True
        Return NewObject
    End Function

    ''' <summary>
    ''' Typed pass-through to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IApplicationCode) Implements IApplicationCodes.Remove
        MyBase.Remove(Item)
    End Sub

#Region " Schema Initialization "

    ''' <summary>
    ''' Builds the single schema for this collection and registers it in Schemas as the last step.
    ''' It maps each stored property to an APP_CODE column with its type, length limit,
    ''' capitalization rule and TypeRef. It declares the composite key Subsystem, Type, Code through
    ''' KeyPosition 1 to 3 and adds four list properties relating a code to subcodes, securities,
    ''' its type and an image resource. A final group of properties is declared with no ColumnName.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objVP As StringValuePropertyInfo
        Dim boolVP As BooleanValuePropertyInfo
        Dim objCP As CodePropertyInfo
        Dim dateVP As DateValuePropertyInfo
        Dim lp As ListPropertyInfo
        Dim sch As ISchema
        sch = New Schema
        ' The schema name comes from the list interface's full name, so this depends on
        ' InitializeClass having already set _ListInterface.
        sch.Name = _ListInterface.FullName
        sch.ItemCaption = "Application Code"
        sch.TableName = "APP_CODE"
        ' Marks APP_CODE as a table rather than another DatabaseObjectTypeEnum kind for the column
        ' mappings below.
        sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim longVP As LongValuePropertyInfo
        Dim objOP As ObjectValuePropertyInfo
        Dim integerVP As IntegerValuePropertyInfo

#Region " Properties "
        ' Type is the second key part. It is required, upper-cased, at most 24 characters, and
        ' read-only on update, so once saved, a code cannot be moved to another type by editing
        ' this field.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Type"

            .ColumnName = "TYPE"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Type"

            .Description = "This value property displays the type."

            .IsValueType = True

            .IsRequired = True

            .IsReadOnly.OnUpdate = True

            .KeyPosition = 2

            .MaxLength = 24

            .Capitalization = CapitalizationRuleEnum.UpperCase

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "CODE_TYPE"

            .IsAvailableforAdvancedSearch = True

        End With

        ' Each sch.Add follows its With block, so the variable is reused for the next property
        ' only after the finished one has been added.
        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        ' Description is required and limited to 50 characters, but has no capitalization rule, so
        ' mixed case is kept.
        With objVP

            .Name = "Description"

            .ColumnName = "DESCR"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Description"

            .Description = "This value property displays the description."

            .IsValueType = True

            .IsRequired = True

            .MaxLength = 50

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "MEDIUM_DESCRIPTION"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(objVP)
        ' SystemFlag defaults to False, while ActiveFlag further down defaults to True, so a new
        ' code starts active but not system level.
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "SystemFlag"

            .ColumnName = "SYSTEM_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "System Level"

            .Description = "This value property allows for the setting of the System Flag."

            .IsValueType = True

            .DefaultValue = False

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(boolVP)
        ' DisplayOrder defaults to 0 and is bounded from 0 to 999; a value such as 1000 falls
        ' outside the declared range.
        integerVP = New IntegerValuePropertyInfo

        With integerVP

            .Name = "DisplayOrder"

            .ColumnName = "DISPLAY_ORDER"

            .Type = GetType(System.Int32)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Display Order"

            .Description = "This value property displays the order."

            .IsValueType = True

            .DefaultValue = 0

            .MinValue = 0

            .MaxValue = 999

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "SORT_ORDER"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(integerVP)
        ' ScreenRestriction allows 12 characters and, unlike the fields around it, is not marked
        ' for advanced search.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "ScreenRestriction"

            .ColumnName = "SCREEN_RESTRICTION"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Screen Security"

            .Description = "This value property displays the screen security."

            .IsValueType = True

            .MaxLength = 12

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "SCREEN_RESTRICTION"

        End With

        sch.Add(objVP)
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "ActiveFlag"

            .ColumnName = "ACTIVE_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Active"

            .Description = "This value property allows for the setting of the Active flag."

            .IsValueType = True

            .DefaultValue = True

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(boolVP)
        ' StatusChangeDate has no default and is not required, so it can stay empty on a new
        ' record.
        dateVP = New DateValuePropertyInfo

        With dateVP

            .Name = "StatusChangeDate"

            .ColumnName = "STATUS_CHANGE_DATE"

            .Type = GetType(System.DateTime)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Status Date"

            .Description = "This value property displays the status change date."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "datetime"

        End With

        sch.Add(dateVP)
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "AutoPopulateFlag"

            .ColumnName = "AUTO_POPULATE_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Auto Populate"

            .Description = "This value property allows for the setting of the Auto Populate flag."

            .IsValueType = True

            .DefaultValue = False

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

        End With

        sch.Add(boolVP)
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "AvailableToWebFlag"

            .ColumnName = "AVAILABLE_TO_WEB_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Available to Web"

            .Description = "This value property allows for the setting of the Available to Web flag."

            .IsValueType = True

            .DefaultValue = False

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

        End With

        sch.Add(boolVP)
        ' Option1 to Option3 share the same 30-character varchar limit and, like Option5 and
        ' Option6 further down, have no capitalization rule.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option1"

            .ColumnName = "OPTION_1"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option 1"

            .Description = "This value property displays the first option."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option2"

            .ColumnName = "OPTION_2"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option 2"

            .Description = "This value property displays the second option."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option3"

            .ColumnName = "OPTION_3"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option 3"

            .Description = "This value property displays the third option."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

        End With

        sch.Add(objVP)

        ' The three SubcodeOption required flags all default to False, and the three SubcodeOption
        ' caption fields after them pair with them by number.
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "SubcodeOption1RequiredFlag"

            .ColumnName = "SUBCODE_OPTION_1_REQD_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Option 1 Required"

            .Description = "This value property allows for the setting of the Subcode Option1 Required flag."

            .IsValueType = True

            .DefaultValue = False

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

        End With

        sch.Add(boolVP)
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "SubcodeOption2RequiredFlag"

            .ColumnName = "SUBCODE_OPTION_2_REQD_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Option 2 Required"

            .Description = "This value property allows for the setting of the Subcode Option2 Required flag."

            .IsValueType = True

            .DefaultValue = False

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

        End With

        sch.Add(boolVP)
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "SubcodeOption3RequiredFlag"

            .ColumnName = "SUBCODE_OPTION_3_REQD_FLAG"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Option 3 Required"

            .Description = "This value property allows for the setting of the Subcode Option3 Required flag."

            .IsValueType = True

            .DefaultValue = False

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "YES_NO"

        End With

        sch.Add(boolVP)

        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "SubcodeOption1Caption"

            .ColumnName = "SUBCODE_OPTION_1_CAPTION"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Option 1 Caption"

            .Description = "This value property displays the subcode option1 caption."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "COLUMN_CAPTION"

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "SubcodeOption2Caption"

            .ColumnName = "SUBCODE_OPTION_2_CAPTION"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Option 2 Caption"

            .Description = "This value property displays the subcode option2 caption."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "COLUMN_CAPTION"

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "SubcodeOption3Caption"

            .ColumnName = "SUBCODE_OPTION_3_CAPTION"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Option 3 Caption"

            .Description = "This value property displays the subcode option3 caption."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "COLUMN_CAPTION"

        End With

        sch.Add(objVP)
        ' AddedBy is required and upper-cased to 20 characters, while ChangedBy below has the same
        ' limit and case rule but is not marked required.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "AddedBy"

            .ColumnName = "ADDOPER"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Added by"

            .Description = "This value property displays the name of the person who added the record."

            .IsValueType = True

            .IsRequired = True

            .MaxLength = 20

            .Capitalization = CapitalizationRuleEnum.UpperCase

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "USER_ID"

        End With

        sch.Add(objVP)
        ' The added and modified dates carry no default or required setting here.
        dateVP = New DateValuePropertyInfo

        With dateVP

            .Name = "AddedOn"

            .ColumnName = "ADDDATE"

            .Type = GetType(System.DateTime)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Added on"

            .Description = "This value property displays the date the record was added."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "datetime"

        End With

        sch.Add(dateVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "ChangedBy"

            .ColumnName = "MODOPER"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Modified by"

            .Description = "This value property displays the name of the person who last modified the record."

            .IsValueType = True

            .MaxLength = 20

            .Capitalization = CapitalizationRuleEnum.UpperCase

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "USER_ID"

        End With

        sch.Add(objVP)
        dateVP = New DateValuePropertyInfo

        With dateVP

            .Name = "ChangedOn"

            .ColumnName = "MODDATE"

            .Type = GetType(System.DateTime)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Modified on"

            .Description = "This value property displays the date the record was last modified."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "datetime"

        End With

        sch.Add(dateVP)
        ' ConcurrencyId is a 64-bit value limited to 0 through 999999999999 (twelve nines), which
        ' fits well within Int64.
        longVP = New LongValuePropertyInfo

        With longVP

            .Name = "ConcurrencyId"

            .ColumnName = "CONCURRENCY_ID"

            .Type = GetType(System.Int64)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Concurrency ID"

            .Description = "This value property displays the concurrency ID."

            .IsValueType = True

            .MinValue = 0

            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "CONCURRENCY_ID"

        End With

        sch.Add(longVP)
        ' Option4 allows up to 8000 characters, far wider than the 30 of the other option fields,
        ' and is still offered for advanced search.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option4"

            .ColumnName = "OPTION_4"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option 4"

            .Description = "This value property displays the fourth option."

            .IsValueType = True

            .MaxLength = 8000

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(objVP)
        ' Code is the third key part and follows the same rules as Type: required, upper-cased, 24
        ' characters and read-only on update.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Code"

            .ColumnName = "CODE"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Code"

            .Description = "This value property displays the code."

            .IsValueType = True

            .IsRequired = True

            .IsReadOnly.OnUpdate = True

            .KeyPosition = 3

            .MaxLength = 24

            .Capitalization = CapitalizationRuleEnum.UpperCase

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "CODE_CODE"

            .IsAvailableforAdvancedSearch = True

        End With

        sch.Add(objVP)
        ' PrimarySubcode matches Code's 24-character length but has no upper-case rule and is not
        ' required.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "PrimarySubcode"

            .ColumnName = "PRIMARY_SUBCODE"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Sub-Primary"

            .Description = "This value property displays the primary subcode."

            .IsValueType = True

            .MaxLength = 24

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option5"

            .ColumnName = "OPTION_5"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option 5"

            .Description = "This value property displays the fifth option."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option6"

            .ColumnName = "OPTION_6"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option 6"

            .Description = "This value property displays the sixth option."

            .IsValueType = True

            .MaxLength = 30

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "varchar"

        End With

        sch.Add(objVP)
        ' AccessPointCode shares Code's CODE_CODE TypeRef, length and upper-case rule, but it is
        ' neither a key part nor required.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "AccessPointCode"

            .ColumnName = "ACCESSPOINT_CODE"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Access Point Code"

            .Description = "This value property displays the access point code."

            .IsValueType = True

            .MaxLength = 24

            .Capitalization = CapitalizationRuleEnum.UpperCase

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "CODE_CODE"

        End With

        sch.Add(objVP)
        ' UserInstruction and HelpText below each allow 2000 characters under the COMMENTS_LONG
        ' TypeRef.
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "UserInstruction"

            .ColumnName = "USER_INSTRUCTION"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "User Instruction"

            .Description = "This value property displays the instructions for the user."

            .IsValueType = True

            .MaxLength = 2000

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "COMMENTS_LONG"

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "HelpText"

            .ColumnName = "HELP_TEXT"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Help Text"

            .Description = "This value property displays the help text for Code."

            .IsValueType = True

            .MaxLength = 2000

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "COMMENTS_LONG"

        End With

        sch.Add(objVP)
        ' ResourceId is the value the ResourceInfo relation matches on; it has no range or
        ' required setting.
        longVP = New LongValuePropertyInfo

        With longVP

            .Name = "ResourceId"

            .ColumnName = "RESOURCE_ID"

            .Type = GetType(System.Int64)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Resource Id"

            .Description = "This value gives the Resource Id of the Image"

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

            .TypeRef = "NUMERIC_ID"

        End With

        sch.Add(longVP)

        ' Subsystem is the first key part and the only code property, typed as AppSubsystem rather
        ' than free text. Like the other key parts, it is required and read-only on update.
        objCP = New CodePropertyInfo

        With objCP

            .Name = "Subsystem"

            .ColumnName = "SUBSYSTEM"

            .IsValueType = True

            .PropertyType = PropertyTypeEnum.CodeProperty

            .Type = GetType(AppSubsystem)

            .Caption = "Subsystem"

            .Description = "This code property displays the subsystem."

            .KeyPosition = 1

            .IsRequired = True

            .IsReadOnly.OnUpdate = True

            .IsAvailableforAdvancedSearch = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objCP)

        ' Subcodes are owned children matched on all three key parts, and PropagateKey on each
        ' pair carries the parent's Subsystem, Type and Code into the children. MinOccurs and
        ' MaxOccurs are both 0 here, unlike the 1 used for the single-valued relations further
        ' down.
        lp = New ListPropertyInfo

        With lp

            .Name = "Subcodes"

            .Type = GetType(IApplicationSubcodes)

            .PropertyType = PropertyTypeEnum.ListProperty

            .Caption = "Sub Codes"

            .Description = "This list property displays the subcodes."

            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(IApplicationSubcodes)

            .Relationship.MinOccurs = 0

            .Relationship.MaxOccurs = 0

            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.PropagateKey))
            .Relationship.Add(New RelationshipPair("Type", "Type", True, ValuePropogationFlags.PropagateKey))
            .Relationship.Add(New RelationshipPair("Code", "Code", True, ValuePropogationFlags.PropagateKey))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedType

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(lp)

        ' Securities follow the same owned, three-part, key-propagating pattern as Subcodes.
        lp = New ListPropertyInfo

        With lp

            .Name = "Securities"

            .Type = GetType(IApplicationCodeSecurities)

            .PropertyType = PropertyTypeEnum.ListProperty

            .Caption = "Code Securities"

            .Description = "This list property displays the code securities."

            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(IApplicationCodeSecurities)

            .Relationship.MinOccurs = 0

            .Relationship.MaxOccurs = 0

            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.PropagateKey))
            .Relationship.Add(New RelationshipPair("Type", "Type", True, ValuePropogationFlags.PropagateKey))
            .Relationship.Add(New RelationshipPair("Code", "Code", True, ValuePropogationFlags.PropagateKey))

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedType

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(lp)
        ' ApplicationType is a reference rather than an owned child. It matches on Subsystem and
        ' Type only, propagates nothing and allows at most one target. Its Type is the item
        ' interface, while the target is the collection interface.
        lp = New ListPropertyInfo

        With lp

            .Name = "ApplicationType"

            .Type = GetType(IApplicationType)

            .PropertyType = PropertyTypeEnum.ListProperty

            .Caption = "Application Type"

            .Description = "This list property displays the application type."

            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(IApplicationTypes)

            .Relationship.MinOccurs = 0

            .Relationship.MaxOccurs = 1

            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("Type", "Type", True, ValuePropogationFlags.None))

            .Relationship.RelationshipType = RelationshipTypeEnum.HasReferenceTo

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(lp)

        ' ResourceInfo is owned and allows at most one target, matched on ResourceId without
        ' propagation; this is the only relation here with AutoDelete set.
        lp = New ListPropertyInfo

        With lp

            .Name = "ResourceInfo"

            .Type = GetType(IApplicationResource)

            .PropertyType = PropertyTypeEnum.ListProperty

            .Caption = "Resource"

            .Description = "This is the Resource Information for the Image"

            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(IApplicationResources)

            .Relationship.MinOccurs = 0

            .Relationship.MaxOccurs = 1

            .Relationship.Add(New RelationshipPair("ResourceId", "ResourceId", True, ValuePropogationFlags.None))

            .Relationship.AutoDelete = True

            .Relationship.RelationshipType = RelationshipTypeEnum.OwnedType

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(lp)
#End Region

        ' From here on, the properties have no ColumnName, so none of them maps to an APP_CODE
        ' column; they hold values such as the subcode count and option captions for each item.
        integerVP = New IntegerValuePropertyInfo

        With integerVP

            .Name = "NumberOfSubcodes"

            .Type = GetType(System.Int32)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Number of Subcodes"

            .Description = "This transient property displays the number of subcodes."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

            .DefaultValue = 0

        End With

        sch.Add(integerVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option1Caption"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option1 Caption"

            .Description = "This transient property displays the caption for the option1 field."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option2Caption"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option2 Caption"

            .Description = "This transient property displays the caption for the option2  field."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option3Caption"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option3 Caption"

            .Description = "This transient property displays the caption for the option3 field."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option4Caption"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option4 Caption"

            .Description = "This transient property displays the caption for the option4 field."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objVP)
        ' CanHaveSpecialSecurity has no DefaultValue, unlike the column-mapped Boolean flags
        ' above.
        boolVP = New BooleanValuePropertyInfo

        With boolVP

            .Name = "CanHaveSpecialSecurity"

            .Type = GetType(System.Boolean)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Can Have Special Security"

            .Description = "This transient property controls whether a code can have special security."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(boolVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option5Caption"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option5 Caption"

            .Description = "This transient property displays the caption for the option5 field."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objVP)
        objVP = New StringValuePropertyInfo

        With objVP

            .Name = "Option6Caption"

            .Type = GetType(System.String)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Option6 Caption"

            .Description = "This transient property displays the caption for the option6 field."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objVP)
        ' This is the only ObjectValuePropertyInfo; its type is a collection interface from the
        ' CustomerInfo namespace, yet it is declared with IsValueType True.
        objOP = New ObjectValuePropertyInfo

        With objOP

            .Name = "CustomerAddressDetailStructures"

            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures)

            .PropertyType = PropertyTypeEnum.DataProperty

            .Caption = "Customer Address Detail Structures"

            .Description = "This transient property displays the customer address detail structures."

            .IsValueType = True

            .AccessModifier = AccessModifiers.ReadWrite

        End With

        sch.Add(objOP)
        ' The schema is attached to the collection only here, after every property has been added.
        Me.Schemas.Add(sch)

    End Sub

#End Region

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type for data binding. It resolves
    ''' IApplicationCode to its registered type and looks for a public static PropertyDescriptors
    ''' method there, calling it when present. Otherwise it falls back to
    ''' TypeDescriptor.GetProperties for that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationCode))
        ' FlattenHierarchy also counts a public static PropertyDescriptors declared on a base
        ' class of the item type.
        Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invoke gets no target because the method is static and no arguments; its Object
            ' result is converted to PropertyDescriptorCollection on return.
            Return m.Invoke(Nothing, Nothing)
        End If
    End Function
End Class
End Namespace
