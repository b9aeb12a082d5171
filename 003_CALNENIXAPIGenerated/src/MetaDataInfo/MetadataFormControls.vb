' Defines a bindable, serializable collection of metadata form-control records built on the shared
' BusinessObjectCollection base and described as the META_FORM_CONTROL table. InitializeClass
' gives the collection a default name and looks up concrete list and item types from their
' interfaces through App. InitializeSchema then uses _ListInterface to build one schema covering
' every column, a five-part key, three code lookups and two child collections linked by the first
' four key fields. Fill(...) resets the base Filter, writes the five key values into it and then
' calls the parameterless Fill, so the filter names must match the schema property names. Add,
' AddNew, CreateNew and Remove expose the base list operations through the typed interface, and
' the shared PropertyDescriptors hands off to the item type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace MetaDataInfo
''' <summary>
''' Serializable lets instances go through .NET serialization, which is why there is a
''' (SerializationInfo, StreamingContext) constructor below. ListBindable and Bindable mark the
''' collection for data binding.
''' </summary>
<Serializable()>
<Description("A collection of MetadataFormControl objects.")>
<ListBindable(True)>
<Bindable(True)>
Public Class MetadataFormControls
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MetaDataInfo.IMetadataFormControls

#Region " Constructors "
    ''' <summary>
    ''' None of the constructors adds state of its own. Each one passes its arguments straight to
    ''' the matching base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and unit identifiers through to the base unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a name and parent object. A non-empty Name given here is kept,
    ''' because InitializeClass only supplies a default when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Matches the constructor signature that .NET serialization calls when it deserializes an
    ''' ISerializable type, and forwards the stored data to the base.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Initialization Functions "
    ''' <summary>
    ''' Sets the default name only when Name.Length is 0, so a name passed to a constructor is never
    ''' overwritten.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then Name = "MetadataFormControls"
        CALNENIXNamespace = 17
        ' Each interface field is assigned before its concrete type is looked up from it with
        ' App.GetAPITypeForInterface. InitializeSchema later reads _ListInterface.FullName, so it
        ' relies on this assignment having run.
        _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataFormControls)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataFormControl)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns Nothing instead of throwing for an index out of range. With 3 items, indexes 0 to 2
    ''' return items, while -1 or 3 return Nothing. The bound uses Items.Count on each call, so it
    ''' follows adds and removes.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataFormControl Implements CALNENIX.API.MetaDataInfo.IMetadataFormControls.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                ' DirectCast needs the stored object to implement IMetadataFormControl; if it does
                ' not, an InvalidCastException is raised.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataFormControl)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The five filter names match the properties that have KeyPosition 1 to 5 in InitializeSchema,
    ''' so one call narrows the fill to a single full key combination.
    ''' </summary>
    Public Overridable Overloads Sub Fill(FormName As String, ControlName As String, ControlIndex As Integer, ParentForm As String, SubmittedFlag As Boolean)
        ' Clearing the filter first keeps conditions from an earlier Fill call from piling up with
        ' the new ones.
        Filter.Reset()
        Filter.Add("FormName", FormName)
        Filter.Add("ControlName", ControlName)
        ' Filter values are passed as strings. CStr turns ControlIndex 3 into "3", and on the next
        ' call SubmittedFlag True into "True".
        Filter.Add("ControlIndex", CStr(ControlIndex))
        Filter.Add("ParentForm", ParentForm)
        Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
        ' Me.Fill dispatches to the parameterless Fill, including any override, which works from
        ' the Filter just built.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add. A collection holding 2 items holds 3 after the add and
    ''' returns 2, the index of the last position.
    ''' </summary>
    Public Function Add(Item As API.MetaDataInfo.IMetadataFormControl) As Integer Implements API.MetaDataInfo.IMetadataFormControls.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    ''' <summary>
    ''' Creation is left entirely to the base AddNew. Unlike CreateNew, this method does not set
    ''' IsNewObjectFlag itself.
    ''' </summary>
    Public Function AddNew() As API.MetaDataInfo.IMetadataFormControl Implements API.MetaDataInfo.IMetadataFormControls.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it with IsNewObjectFlag. This method makes no
    ''' Add call of its own. The return relies on an implicit conversion from IBusinessObject to
    ''' IMetadataFormControl, which fails at run time with InvalidCastException if the created
    ''' object lacks that interface.
    ''' </summary>
    Public Function CreateNew() As API.MetaDataInfo.IMetadataFormControl Implements API.MetaDataInfo.IMetadataFormControls.CreateNew
        Dim newItem As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
        newItem.IsNewObjectFlag = True
        Return newItem
    End Function

    ''' <summary>
    ''' Hands the item to the base Remove; no existence check or index lookup is done here.
    ''' </summary>
    Public Sub Remove(Item As API.MetaDataInfo.IMetadataFormControl) Implements API.MetaDataInfo.IMetadataFormControls.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "
    ''' <summary>
    ''' Builds one ISchema for the META_FORM_CONTROL table and adds it to Schemas only after every
    ''' property entry is in place. Each entry maps a property Name to a ColumnName and carries its
    ''' type, caption, limits and TypeRef. Every entry in this method uses the Immutable access
    ''' modifier.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim colPropInfo As ISchema = New Schema()
        ' The schema name comes from _ListInterface.FullName, so InitializeClass must have set
        ' _ListInterface before this runs; if it is Nothing, this line throws.
        colPropInfo.Name = _ListInterface.FullName
        colPropInfo.ItemCaption = "Metadata Form Control"
        colPropInfo.TableName = "META_FORM_CONTROL"
        colPropInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' KeyPosition 1 to 5 (FormName, ControlName, ControlIndex, ParentForm, SubmittedFlag) make
        ' up the record key, the same five fields Fill filters on. FormName is required and
        ' limited to 40 characters.
        Dim propInfoUser As New StringValuePropertyInfo With {
            .Name = "FormName",
            .ColumnName = "FORM_NAME",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Form Name",
            .Description = "This value property displays the name of the form.",
            .IsValueType = True,
            .IsRequired = True,
            .KeyPosition = 1,
            .MaxLength = 40,
            .Capitalization = 5,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "APPLICATION_CODE"
        }
        colPropInfo.Add(propInfoUser)


        ' Second key field, up to 60 characters. That width matches ControlParent and the
        ' ExtdCtrlProperty2 to 5 entries, whose TypeRef is CONTROL_NAME.
        Dim propInfoString2 = New StringValuePropertyInfo With {
            .Name = "ControlName",
            .ColumnName = "CONTROL_NAME",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Name",
            .Description = "This value property displays the name of the control.",
            .IsValueType = True,
            .IsRequired = True,
            .KeyPosition = 2,
            .MaxLength = 60,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "varchar"
        }
        colPropInfo.Add(propInfoString2)


        ' Third key field, limited to -999 through 999, so an index such as 1000 falls outside the
        ' declared range.
        Dim propInfoInteger1 = New IntegerValuePropertyInfo With {
            .Name = "ControlIndex",
            .ColumnName = "CONTROL_INDEX",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Index",
            .Description = "This value property displays the control index.",
            .IsValueType = True,
            .IsRequired = True,
            .KeyPosition = 3,
            .MinValue = -999,
            .MaxValue = 999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "numeric"
        }
        colPropInfo.Add(propInfoInteger1)


        ' Fourth key field. It has the same 40-character limit, Capitalization setting and
        ' required status as FormName, and it shares the FORM_NAME TypeRef with FormToLaunch.
        Dim propInfoString1 = New StringValuePropertyInfo With {
            .Name = "ParentForm",
            .ColumnName = "PARENT_FORM",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Parent Form",
            .Description = "This value property displays the parent form.",
            .IsValueType = True,
            .IsRequired = True,
            .KeyPosition = 4,
            .MaxLength = 40,
            .Capitalization = 5,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "FORM_NAME"
        }
        colPropInfo.Add(propInfoString1)


        ' TableName and ColumnName (the next entry) are both optional and share the 30-character
        ' limit and the TABLE_VIEW_NAME TypeRef.
        Dim propInfoString18 = New StringValuePropertyInfo With {
            .Name = "TableName",
            .ColumnName = "TABLE_NAME",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Table Name",
            .Description = "This value property displays the name of the table.",
            .IsValueType = True,
            .MaxLength = 30,
            .AccessModifier = Enumerations.AccessModifiers.Immutable,
            .TypeRef = "TABLE_VIEW_NAME"
        }
        colPropInfo.Add(propInfoString18)


        Dim propInfoString17 = New StringValuePropertyInfo With {
            .Name = "ColumnName",
            .ColumnName = "COLUMN_NAME",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Column Name",
            .Description = "This value property displays the name of the column.",
            .IsValueType = True,
            .MaxLength = 30,
            .AccessModifier = Enumerations.AccessModifiers.Immutable,
            .TypeRef = "TABLE_VIEW_NAME"
        }
        colPropInfo.Add(propInfoString17)


        ' Optional caption of up to 255 characters, the longest text limit apart from the two
        ' 2000-character SQLSTATEMENT entries.
        Dim propInfoString9 = New StringValuePropertyInfo With {
            .Name = "ControlCaption",
            .ColumnName = "CONTROL_CAPTION",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Caption",
            .Description = "This value property displays the caption for the control.",
            .IsValueType = True,
            .MaxLength = 255,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "varchar"
        }
        colPropInfo.Add(propInfoString9)


        ' ControlParent and AddedBy are the only non-key text fields marked IsRequired.
        Dim propInfoString15 = New StringValuePropertyInfo With {
            .Name = "ControlParent",
            .ColumnName = "CONTROL_PARENT",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Parent",
            .Description = "This value property displays the control's parent.",
            .IsValueType = True,
            .IsRequired = True,
            .MaxLength = 60,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "varchar"
        }
        colPropInfo.Add(propInfoString15)


        ' ControlLeft, ControlTop, ControlHeight and ControlWidth share the range -999999 through
        ' 999999 and the CONTROL_SIZE_POSITION TypeRef. Negative heights and widths therefore lie
        ' inside the declared range.
        Dim propInfoInteger11 = New IntegerValuePropertyInfo With {
            .Name = "ControlLeft",
            .ColumnName = "CONTROL_LEFT",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Left",
            .Description = "This value property displays the left control.",
            .IsValueType = True,
            .MinValue = -999999,
            .MaxValue = 999999,
            .AccessModifier = Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_SIZE_POSITION"
        }
        colPropInfo.Add(propInfoInteger11)


        Dim propInfoInteger10 = New IntegerValuePropertyInfo With {
            .Name = "ControlTop",
            .ColumnName = "CONTROL_TOP",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Top",
            .Description = "This value property displays the control's top.",
            .IsValueType = True,
            .MinValue = -999999,
            .MaxValue = 999999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_SIZE_POSITION"
        }
        colPropInfo.Add(propInfoInteger10)


        Dim propInfoInteger8 = New IntegerValuePropertyInfo With {
            .Name = "ControlHeight",
            .ColumnName = "CONTROL_HEIGHT",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Height",
            .Description = "This value property displays the control's height.",
            .IsValueType = True,
            .MinValue = -999999,
            .MaxValue = 999999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_SIZE_POSITION"
        }
        colPropInfo.Add(propInfoInteger8)


        Dim propInfoInteger7 = New IntegerValuePropertyInfo With {
            .Name = "ControlWidth",
            .ColumnName = "CONTROL_WIDTH",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Control Width",
            .Description = "This value property displays the control's width.",
            .IsValueType = True,
            .MinValue = -999999,
            .MaxValue = 999999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_SIZE_POSITION"
        }
        colPropInfo.Add(propInfoInteger7)


        ' SystemFlag, ScriptAllowedFlag, VisibleFlag, FontItalicFlag and FontBoldFlag all use
        ' TypeRef YES_NO and declare no DefaultValue. Only SubmittedFlag, further down, declares
        ' one.
        Dim propInfoFlag1 = New BooleanValuePropertyInfo With {
            .Name = "SystemFlag",
            .ColumnName = "SYSTEM_FLAG",
            .Type = GetType(Boolean),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "System Level",
            .Description = "This value property allows for the setting of the System flag.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "YES_NO"
        }
        colPropInfo.Add(propInfoFlag1)


        Dim propInfoFlag2 = New BooleanValuePropertyInfo With {
            .Name = "ScriptAllowedFlag",
            .ColumnName = "SCRIPT_ALLOWED_FLAG",
            .Type = GetType(Boolean),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Script Allowed",
            .Description = "This value property allows for the setting of the Script Allowed flag.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "YES_NO"
        }
        colPropInfo.Add(propInfoFlag2)


        Dim propInfoFlag7 = New BooleanValuePropertyInfo With {
            .Name = "VisibleFlag",
            .ColumnName = "VISIBLE_FLAG",
            .Type = GetType(Boolean),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Visible",
            .Description = "This value property allows for the setting of the Visible flag.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "YES_NO"
        }
        colPropInfo.Add(propInfoFlag7)


        ' Optional font name, limited to 20 characters.
        Dim propInfoString19 = New StringValuePropertyInfo With {
            .Name = "FontName",
            .ColumnName = "FONT_NAME",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Font",
            .Description = "This value property displays the name of the font.",
            .IsValueType = True,
            .MaxLength = 20,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "varchar"
        }
        colPropInfo.Add(propInfoString19)


        ' Font size uses the same -999 to 999 range and numeric TypeRef as ControlIndex, but it is
        ' not required.
        Dim propInfoInteger12 = New IntegerValuePropertyInfo With {
            .Name = "FontSize",
            .ColumnName = "FONT_SIZE",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Size",
            .Description = "This value property displays the size of the font.",
            .IsValueType = True,
            .MinValue = -999,
            .MaxValue = 999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "numeric"
        }
        colPropInfo.Add(propInfoInteger12)


        ' Declared as Long because the limits of plus or minus 9,999,999,999 go beyond the Int32
        ' maximum of 2,147,483,647.
        Dim propInfoLong1 = New LongValuePropertyInfo With {
            .Name = "Color",
            .ColumnName = "COLOR",
            .Type = GetType(Long),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Color",
            .Description = "This value property displays the color of the font.",
            .IsValueType = True,
            .MinValue = -9999999999,
            .MaxValue = 9999999999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "numeric"
        }
        colPropInfo.Add(propInfoLong1)


        Dim propInfoFlag4 = New BooleanValuePropertyInfo With {
            .Name = "FontItalicFlag",
            .ColumnName = "FONT_ITALIC_FLAG",
            .Type = GetType(Boolean),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Italic",
            .Description = "This value property allows for the setting of the Italic flag.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "YES_NO"
        }
        colPropInfo.Add(propInfoFlag4)


        Dim propInfoFlag3 = New BooleanValuePropertyInfo With {
            .Name = "FontBoldFlag",
            .ColumnName = "FONT_BOLD_FLAG",
            .Type = GetType(Boolean),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Bold",
            .Description = "This value property allows for the setting of the Bold flag.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "YES_NO"
        }
        colPropInfo.Add(propInfoFlag3)


        ' Tab order value limited to -99999 through 99999.
        Dim propInfoInteger5 = New IntegerValuePropertyInfo With {
            .Name = "TabIndex",
            .ColumnName = "TAB_INDEX",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Tab Index",
            .Description = "This value property displays the tab index.",
            .IsValueType = True,
            .MinValue = -99999,
            .MaxValue = 99999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "numeric"
        }
        colPropInfo.Add(propInfoInteger5)


        ' Optional reference to another form by the FORM_NAME TypeRef. It uses the same
        ' 40-character limit and Capitalization setting as ParentForm.
        Dim propInfoString5 = New StringValuePropertyInfo With {
            .Name = "FormToLaunch",
            .ColumnName = "FORM_TO_LAUNCH",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "From to Launch",
            .Description = "This value property displays the name of the form to be launched.",
            .IsValueType = True,
            .MaxLength = 40,
            .Capitalization = 5,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "FORM_NAME"
        }
        colPropInfo.Add(propInfoString5)


        ' AddedBy/AddedOn and ChangedBy/ChangedOn record the creator and the last change through
        ' the ADDOPER/ADDDATE and MODOPER/MODDATE columns. Of the four, only AddedBy is marked
        ' required.
        Dim propInfoString6 = New StringValuePropertyInfo With {
            .Name = "AddedBy",
            .ColumnName = "ADDOPER",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Added by",
            .Description = "This value property displays the name of the person who created the record.",
            .IsValueType = True,
            .IsRequired = True,
            .MaxLength = 20,
            .Capitalization = 5,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "USER_ID"
        }

        colPropInfo.Add(propInfoString6)


        ' Both date entries use TypeRef datetime and set no limits.
        Dim propInfoDate2 = New DateValuePropertyInfo With {
            .Name = "AddedOn",
            .ColumnName = "ADDDATE",
            .Type = GetType(Date),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Added on",
            .Description = "This value property displays the date the record was created.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "datetime"
        }
        colPropInfo.Add(propInfoDate2)


        Dim propInfoString10 = New StringValuePropertyInfo With {
            .Name = "ChangedBy",
            .ColumnName = "MODOPER",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Modified by",
            .Description = "This value property displays the name of the person who last modified the record.",
            .IsValueType = True,
            .MaxLength = 20,
            .Capitalization = 5,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "USER_ID"
        }

        colPropInfo.Add(propInfoString10)


        Dim propInfoDate5 = New DateValuePropertyInfo With {
            .Name = "ChangedOn",
            .ColumnName = "MODDATE",
            .Type = GetType(Date),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Modified on",
            .Description = "This value property displays the date the record was last modified.",
            .IsValueType = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "datetime"
        }
        colPropInfo.Add(propInfoDate5)


        ' A Long ranging from 0 to 999999999999 (twelve nines), again beyond Int32, so a negative
        ' concurrency value lies outside the declared range.
        Dim propInfoLong4 = New LongValuePropertyInfo With {
            .Name = "ConcurrencyId",
            .ColumnName = "CONCURRENCY_ID",
            .Type = GetType(Long),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Concurrency ID",
            .Description = "This value property displays the concurrency ID.",
            .IsValueType = True,
            .MinValue = 0,
            .MaxValue = 999999999999,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONCURRENCY_ID"
        }
        colPropInfo.Add(propInfoLong4)


        ' ExtdCtrlProperty1 and ExtdCtrlProperty6 allow 2000 characters with TypeRef SQLSTATEMENT.
        ' ExtdCtrlProperty2 through 5 are 60-character values with TypeRef CONTROL_NAME.
        Dim propInfoString3 = New StringValuePropertyInfo With {
            .Name = "ExtdCtrlProperty1",
            .ColumnName = "EXTD_CTRL_PROPERTY_1",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Extd Ctrl Property 1",
            .Description = "This value property displays the first executed control property.",
            .IsValueType = True,
            .MaxLength = 2000,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "SQLSTATEMENT"
        }
        colPropInfo.Add(propInfoString3)


        Dim propInfoString4 = New StringValuePropertyInfo With {
            .Name = "ExtdCtrlProperty2",
            .ColumnName = "EXTD_CTRL_PROPERTY_2",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Extd Ctrl Property 2",
            .Description = "This value property displays the second executed control property.",
            .IsValueType = True,
            .MaxLength = 60,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_NAME"
        }
        colPropInfo.Add(propInfoString4)


        Dim propInfoString7 = New StringValuePropertyInfo With {
            .Name = "ExtdCtrlProperty3",
            .ColumnName = "EXTD_CTRL_PROPERTY_3",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Extd Ctrl Property 3",
            .Description = "This value property displays the third executed control property.",
            .IsValueType = True,
            .MaxLength = 60,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_NAME"
        }
        colPropInfo.Add(propInfoString7)


        Dim propInfoString8 = New StringValuePropertyInfo With {
            .Name = "ExtdCtrlProperty4",
            .ColumnName = "EXTD_CTRL_PROPERTY_4",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Extd Ctrl Property 4",
            .Description = "This value property displays the fourth executed control property.",
            .IsValueType = True,
            .MaxLength = 60,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_NAME"
        }
        colPropInfo.Add(propInfoString8)


        Dim propInfoString11 = New StringValuePropertyInfo With {
            .Name = "ExtdCtrlProperty5",
            .ColumnName = "EXTD_CTRL_PROPERTY_5",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Extd Ctrl Property 5",
            .Description = "This value property displays the fifth executed control property.",
            .IsValueType = True,
            .MaxLength = 60,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "CONTROL_NAME"
        }
        colPropInfo.Add(propInfoString11)


        Dim propInfoString14 = New StringValuePropertyInfo With {
            .Name = "ExtdCtrlProperty6",
            .ColumnName = "EXTD_CTRL_PROPERTY_6",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Extd Ctrl Property 6",
            .Description = "This value property displays the sixth executed control property.",
            .IsValueType = True,
            .MaxLength = 2000,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "SQLSTATEMENT"
        }
        colPropInfo.Add(propInfoString14)


        ' Fifth key field. It is the only key part that has a DefaultValue (False) and no
        ' IsRequired. The child relationships below do not pair it, so children are linked by the
        ' first four key fields only.
        Dim propInfoFlag6 = New BooleanValuePropertyInfo With {
            .Name = "SubmittedFlag",
            .ColumnName = "SUBMITTED_FLAG",
            .Type = GetType(Boolean),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Submitted",
            .Description = "This value property allows for the setting of the Submitted flag.",
            .IsValueType = True,
            .KeyPosition = 5,
            .DefaultValue = False,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable,
            .TypeRef = "YES_NO"
        }
        colPropInfo.Add(propInfoFlag6)


        ' Code properties hold an AppCode chosen by the Subsystem and Type parameters. All three
        ' code entries use subsystem META and differ only in Type, and of them only
        ' ControltypeCode is required.
        Dim codePropertyInfo2 = New CodePropertyInfo With {
            .Name = "ControltypeCode",
            .ColumnName = "CONTROLTYPE_CODE",
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .IsValueType = True,
            .Caption = "Control Type",
            .Description = "Control Type",
            .IsRequired = True,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
        }
        codePropertyInfo2.Parameters.Add(New CodeParameter("Subsystem", "META", False))
        ' The Type parameter value (CONTROLTYPE here, ALIGNMENT and VALIDATION below) is what
        ' tells the three lookups apart.
        codePropertyInfo2.Parameters.Add(New CodeParameter("Type", "CONTROLTYPE", False))
        colPropInfo.Add(codePropertyInfo2)


        Dim codePropertyInfo5 = New CodePropertyInfo With {
            .Name = "AlignmentCode",
            .ColumnName = "ALIGNMENT_CODE",
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .IsValueType = True,
            .Caption = "Alignment",
            .Description = "Alignment",
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
        }
        codePropertyInfo5.Parameters.Add(New CodeParameter("Subsystem", "META", False))
        codePropertyInfo5.Parameters.Add(New CodeParameter("Type", "ALIGNMENT", False))
        colPropInfo.Add(codePropertyInfo5)


        Dim codePropertyInfo6 = New CodePropertyInfo With {
            .Name = "ValidationCode",
            .ColumnName = "VALIDATION_CODE",
            .PropertyType = PropertyTypeEnum.CodeProperty,
            .Type = GetType(AppCode),
            .IsValueType = True,
            .Caption = "Validation Code",
            .Description = "Validation Code",
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
        }
        codePropertyInfo6.Parameters.Add(New CodeParameter("Subsystem", "META", False))
        codePropertyInfo6.Parameters.Add(New CodeParameter("Type", "VALIDATION", False))
        colPropInfo.Add(codePropertyInfo6)


        ' Child collection of IMetadataControlEvents with no ColumnName of its own.
        ' TargetCollectionInterface repeats the declared Type.
        Dim listPropertyInfo2 = New ListPropertyInfo With {
            .Name = "ControlEvents",
            .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataControlEvents),
            .PropertyType = PropertyTypeEnum.ChildCollectionProperty,
            .Caption = "",
            .Description = "This list property displays the control's events.",
            .IsValueType = False,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
        }
        listPropertyInfo2.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataControlEvents)
        listPropertyInfo2.Relationship.MinOccurs = 0
        listPropertyInfo2.Relationship.MaxOccurs = 0
        ' The four pairs cover key positions 1 to 4 and leave out SubmittedFlag. Each pair links a
        ' parent property to the child property of the same name and sets both ToChild and
        ' NewChild by combining them with a bitwise Or.
        listPropertyInfo2.Relationship.Add(New RelationshipPair("FormName", "FormName", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo2.Relationship.Add(New RelationshipPair("ControlName", "ControlName", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo2.Relationship.Add(New RelationshipPair("ControlIndex", "ControlIndex", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo2.Relationship.Add(New RelationshipPair("ParentForm", "ParentForm", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo2.Relationship.RelationshipType = RelationshipTypeEnum.Inherited
        colPropInfo.Add(listPropertyInfo2)


        ' Built exactly like ControlEvents, with the same four key pairs, but it targets
        ' IMetadataGridColumns. Changing the key fields means updating both relationship blocks as
        ' well as Fill.
        Dim listPropertyInfo1 = New ListPropertyInfo With {
            .Name = "GridColumns",
            .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataGridColumns),
            .PropertyType = PropertyTypeEnum.ChildCollectionProperty,
            .Caption = "",
            .Description = "This list property displays the grid columns.",
            .IsValueType = False,
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Immutable
        }
        listPropertyInfo1.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataGridColumns)
        listPropertyInfo1.Relationship.MinOccurs = 0
        listPropertyInfo1.Relationship.MaxOccurs = 0
        listPropertyInfo1.Relationship.Add(New RelationshipPair("FormName", "FormName", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo1.Relationship.Add(New RelationshipPair("ControlName", "ControlName", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo1.Relationship.Add(New RelationshipPair("ControlIndex", "ControlIndex", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo1.Relationship.Add(New RelationshipPair("ParentForm", "ParentForm", True, ValuePropogationFlags.ToChild Or ValuePropogationFlags.NewChild))
        listPropertyInfo1.Relationship.RelationshipType = RelationshipTypeEnum.Inherited
        colPropInfo.Add(listPropertyInfo1)


        ' Registers the finished schema. If any earlier step throws, nothing is added to Schemas.
        Schemas.Add(colPropInfo)
    End Sub

    ''' <summary>
    ''' Shared and Shadows, so it hides any base member of the same name and is called on the class
    ''' itself. It looks up the item type and searches for a public static PropertyDescriptors
    ''' method, including inherited ones through FlattenHierarchy. If found, that method is invoked
    ''' with no target and no arguments; otherwise the method falls back to
    ''' TypeDescriptor.GetProperties. Either way the result describes item properties, not
    ''' collection properties.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim it As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataFormControl))
        ' GetMethod by name alone throws AmbiguousMatchException if more than one matching
        ' overload exists.
        Dim meth As System.Reflection.MethodInfo = it.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
        If meth Is Nothing Then
            Return TypeDescriptor.GetProperties(it)
        Else
            ' DirectCast needs the invoked method to return a PropertyDescriptorCollection, or an
            ' InvalidCastException is raised.
            Return DirectCast(meth.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region
End Class
End Namespace
