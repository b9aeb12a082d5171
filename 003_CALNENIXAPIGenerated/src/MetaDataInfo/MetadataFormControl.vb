Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo
  ''' <summary>
  ''' All state lives in the base BusinessObject and is reached by field name through Getter and
  ''' Setter. Each property here is a typed view of one named field. Field names must stay identical
  ''' across the getter, the setter and PropertyDescriptors.
  ''' </summary>
  <Serializable>
  <Description("Metadata Form Control")>
  Public Class MetadataFormControl
    Inherits BusinessObject
    Implements IMetadataFormControl

#Region "Constructors"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="MetadataFormControl" /> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MetadataFormControl" /> class.
    ''' </summary>
    ''' <param name="Container">The container.</param>
    Public Sub New(Container As IBusinessObjectCollection)
      ' No DataRow is passed, so this record starts without a backing row.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MetadataFormControl" /> class.
    ''' </summary>
    ''' <param name="Container">The container.</param>
    ''' <param name="Row">The row.</param>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      ' The record is built over an existing DataRow, and its fields are read from that row
      ' through Getter.
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MetadataFormControl" /> class.
    ''' </summary>
    ''' <param name="Schema">The schema.</param>
    Public Sub New(Schema As ISchema)
      MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="MetadataFormControl" /> class.
    ''' </summary>
    ''' <param name="info">The info.</param>
    ''' <param name="context">The context.</param>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' This is the constructor signature the runtime serializer calls for ISerializable types,
      ' and restoring is left to the base class. Removing it stops a serialized
      ' MetadataFormControl from being rebuilt through that path.
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Gets the type of the container.
    ''' </summary>
    ''' <value>The type of the container.</value>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This names MetadataFormControls as the collection type that holds records of this class.
        Return GetType(MetadataFormControls)
      End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' The Form Name
    ''' </summary>
    ''' <value>The form name.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property FormName() As String Implements IMetadataFormControl.FormName
      Get
        Return CStr(Getter("FormName"))
      End Get
      Set(value As String)
        ' The key must match the string used in the getter, or a value written here will not be
        ' read back.
        Setter("FormName", value)
      End Set
    End Property

    ''' <summary>
    ''' The Control Name
    ''' </summary>
    ''' <value>The name of the control.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlName() As String Implements IMetadataFormControl.ControlName
      Get
        Return CStr(Getter("ControlName"))
      End Get
      Set(value As String)
        Setter("ControlName", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Index
    ''' </summary>
    ''' <value>The index of the control.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlIndex() As Int32 Implements IMetadataFormControl.ControlIndex
      Get
        ' If Getter yields Nothing, CInt returns 0, so an unset index reads as 0 rather than
        ' failing.
        Return CInt(Getter("ControlIndex"))
      End Get
      Set(value As Int32)
        Setter("ControlIndex", value)
      End Set
    End Property


    '''<summary>
    ''' The Parent Form 
    ''' </summary>
    ''' <value>The parent form.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ParentForm() As String Implements IMetadataFormControl.ParentForm
      Get
        Return CStr(Getter("ParentForm"))
      End Get
      Set(value As String)
        Setter("ParentForm", value)
      End Set
    End Property


    '''<summary>
    ''' The Associated Table 
    ''' </summary>
    ''' <value>The name of the table.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property TableName() As String Implements IMetadataFormControl.TableName
      Get
        Return CStr(Getter("TableName"))
      End Get
      Set(value As String)
        Setter("TableName", value)
      End Set
    End Property


    '''<summary>
    ''' The Associated Column 
    ''' </summary>
    ''' <value>The name of the column.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ColumnName() As String Implements IMetadataFormControl.ColumnName
      Get
        Return CStr(Getter("ColumnName"))
      End Get
      Set(value As String)
        Setter("ColumnName", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Type Code 
    ''' </summary>
    ''' <value>The control type code.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControltypeCode() As ICode Implements IMetadataFormControl.ControltypeCode
      Get
        ' This is a cast, not a conversion. A stored value that is not an ICode raises
        ' InvalidCastException, while Nothing passes through as Nothing.
        Return CType(Getter("ControltypeCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("ControltypeCode", value)
      End Set
    End Property
    '''<summary>
    ''' The Control Type Code 
    ''' </summary>
    ''' <value>The control type code string.</value>
    <Browsable(False)>
    Public Property ControltypeCodeString() As String
      Get
        ' This reads the same "ControltypeCode" field as ControltypeCode, through the Getter
        ' overload that takes True. The string and ICode views therefore always describe one
        ' stored value.
        Return CStr(Getter("ControltypeCode", True))
      End Get
      Set(value As String)
        ' The lookup goes through the current ControltypeCode object's List. That code object must
        ' therefore exist before this setter is used. The entry found for value is turned into a
        ' new code object and stored through ControltypeCode, not through Setter directly.
        ControltypeCode = ControltypeCode.List(value).ToCodeObject()
      End Set
    End Property


    '''<summary>
    ''' The Control Caption 
    ''' </summary>
    ''' <value>The control caption.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlCaption() As String Implements IMetadataFormControl.ControlCaption
      Get
        Return CStr(Getter("ControlCaption"))
      End Get
      Set(value As String)
        Setter("ControlCaption", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Parent [applicable only to Grids for identifying the Grid Column] 
    ''' </summary>
    ''' <value>The control parent.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlParent() As String Implements IMetadataFormControl.ControlParent
      Get
        Return CStr(Getter("ControlParent"))
      End Get
      Set(value As String)
        Setter("ControlParent", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Left 
    ''' </summary>
    ''' <value>The left position of the control on the parent.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlLeft() As Int32 Implements IMetadataFormControl.ControlLeft
      Get
        ' If Getter yields Nothing, CInt returns 0. An unset position is then indistinguishable
        ' from a control placed at 0.
        Return CInt(Getter("ControlLeft"))
      End Get
      Set(value As Int32)
        Setter("ControlLeft", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Top 
    ''' </summary>
    ''' <value>The top position of the control on the parent.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlTop() As Int32 Implements IMetadataFormControl.ControlTop
      Get
        Return CInt(Getter("ControlTop"))
      End Get
      Set(value As Int32)
        Setter("ControlTop", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Height 
    ''' </summary>
    ''' <value>The height of the control.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlHeight() As Int32 Implements IMetadataFormControl.ControlHeight
      Get
        ' If Getter yields Nothing, CInt returns 0, so an unset height reads as a zero-height
        ' control.
        Return CInt(Getter("ControlHeight"))
      End Get
      Set(value As Int32)
        Setter("ControlHeight", value)
      End Set
    End Property


    '''<summary>
    ''' The Control Width 
    ''' </summary>
    ''' <value>The width of the control.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ControlWidth() As Int32 Implements IMetadataFormControl.ControlWidth
      Get
        Return CInt(Getter("ControlWidth"))
      End Get
      Set(value As Int32)
        Setter("ControlWidth", value)
      End Set
    End Property


    '''<summary>
    ''' The System Flag - toggles whether the control is presenting system data 
    ''' </summary>
    ''' <value><c>true</c> if [system flag]; otherwise, <c>false</c>.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property SystemFlag() As Boolean Implements IMetadataFormControl.SystemFlag
      Get
        ' If Getter yields Nothing, CBool returns False.
        Return CBool(Getter("SystemFlag"))
      End Get
      Set(value As Boolean)
        Setter("SystemFlag", value)
      End Set
    End Property


    '''<summary>
    ''' The Script Allowed Flag - toggles whether the user is allowed to run scripts in the control 
    ''' </summary>
    ''' <value><c>true</c> if [script allowed flag]; otherwise, <c>false</c>.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ScriptAllowedFlag() As Boolean Implements IMetadataFormControl.ScriptAllowedFlag
      Get
        Return CBool(Getter("ScriptAllowedFlag"))
      End Get
      Set(value As Boolean)
        Setter("ScriptAllowedFlag", value)
      End Set
    End Property


    '''<summary>
    ''' The Visible Flag - toggles whether the control is visible 
    ''' </summary>
    ''' <value><c>true</c> if [visible flag]; otherwise, <c>false</c>.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property VisibleFlag() As Boolean Implements IMetadataFormControl.VisibleFlag
      Get
        ' If Getter yields Nothing, CBool returns False, so an unset flag reads as hidden.
        Return CBool(Getter("VisibleFlag"))
      End Get
      Set(value As Boolean)
        Setter("VisibleFlag", value)
      End Set
    End Property


    '''<summary>
    ''' The Text Data Alignment Code - only applicable to Text and Memo [BaseControlTypeCode = "TEXTBOX" OR "MEMO"] controls 
    ''' </summary>
    ''' <value>The alignment code.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property AlignmentCode() As ICode Implements IMetadataFormControl.AlignmentCode
      Get
        ' This is a cast, not a conversion. A stored value that is not an ICode raises
        ' InvalidCastException, while Nothing passes through as Nothing.
        Return CType(Getter("AlignmentCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("AlignmentCode", value)
      End Set
    End Property
    '''<summary>
    ''' The Text Data Alignment Code - only applicable to Text and Memo [BaseControlTypeCode = "TEXTBOX" OR "MEMO"] controls 
    ''' </summary>
    ''' <value>The alignment code string.</value>
    <Browsable(False)>
    Public Property AlignmentCodeString() As String
      Get
        ' This reads the same "AlignmentCode" field as AlignmentCode, through the Getter overload
        ' that takes True.
        Return CStr(Getter("AlignmentCode", True))
      End Get
      Set(value As String)
        ' The lookup goes through the current AlignmentCode object's List, so AlignmentCode must
        ' already hold a code object. The result is stored through AlignmentCode.
        AlignmentCode = AlignmentCode.List(value).ToCodeObject()
      End Set
    End Property


    '''<summary>
    ''' The Font Name 
    ''' </summary>
    ''' <value>The name of the font.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property FontName() As String Implements IMetadataFormControl.FontName
      Get
        Return CStr(Getter("FontName"))
      End Get
      Set(value As String)
        Setter("FontName", value)
      End Set
    End Property


    '''<summary>
    ''' The Font Size 
    ''' </summary>
    ''' <value>The size of the font.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property FontSize() As Int32 Implements IMetadataFormControl.FontSize
      Get
        ' If Getter yields Nothing, CInt returns 0.
        Return CInt(Getter("FontSize"))
      End Get
      Set(value As Int32)
        Setter("FontSize", value)
      End Set
    End Property


    '''<summary>
    ''' The Font Color 
    ''' </summary>
    ''' <value>The color.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property Color() As Int64 Implements IMetadataFormControl.Color
      Get
        ' The value is held as Int64 and read with CLng. If Getter yields Nothing, the result is
        ' 0.
        Return CLng(Getter("Color"))
      End Get
      Set(value As Int64)
        Setter("Color", value)
      End Set
    End Property


    '''<summary>
    ''' The Italic Flag - toggle italic font mode 
    ''' </summary>
    ''' <value><c>true</c> if [font italic flag]; otherwise, <c>false</c>.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property FontItalicFlag() As Boolean Implements IMetadataFormControl.FontItalicFlag
      Get
        Return CBool(Getter("FontItalicFlag"))
      End Get
      Set(value As Boolean)
        Setter("FontItalicFlag", value)
      End Set
    End Property


    '''<summary>
    ''' The Bold Flag - toggle bold font mode 
    ''' </summary>
    ''' <value><c>true</c> if [font bold flag]; otherwise, <c>false</c>.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property FontBoldFlag() As Boolean Implements IMetadataFormControl.FontBoldFlag
      Get
        Return CBool(Getter("FontBoldFlag"))
      End Get
      Set(value As Boolean)
        Setter("FontBoldFlag", value)
      End Set
    End Property


    '''<summary>
    ''' The Tab Index 
    ''' </summary>
    ''' <value>The index of the tab.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property TabIndex() As Int32 Implements IMetadataFormControl.TabIndex
      Get
        ' If Getter yields Nothing, CInt returns 0. Several controls left unset then share tab
        ' index 0.
        Return CInt(Getter("TabIndex"))
      End Get
      Set(value As Int32)
        Setter("TabIndex", value)
      End Set
    End Property


    '''<summary>
    ''' The Formname to Launch - the Target Form to launch in Commandbutton controls 
    ''' </summary>
    ''' <value>The form to launch.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property FormToLaunch() As String Implements IMetadataFormControl.FormToLaunch
      Get
        Return CStr(Getter("FormToLaunch"))
      End Get
      Set(value As String)
        Setter("FormToLaunch", value)
      End Set
    End Property


    '''<summary>
    ''' The Validation Code - used only to control enabling and disabling the control 
    ''' </summary>
    ''' <value>The validation code.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ValidationCode() As ICode Implements IMetadataFormControl.ValidationCode
      Get
        ' This is a cast, not a conversion. A stored value that is not an ICode raises
        ' InvalidCastException, while Nothing passes through as Nothing.
        Return CType(Getter("ValidationCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("ValidationCode", value)
      End Set
    End Property
    '''<summary>
    ''' The Validation Code - used only to control enabling and disabling the control 
    ''' </summary>
    ''' <value>The validation code string.</value>
    <Browsable(False)>
    Public Property ValidationCodeString() As String
      Get
        ' This reads the same "ValidationCode" field as ValidationCode, through the Getter
        ' overload that takes True.
        Return CStr(Getter("ValidationCode", True))
      End Get
      Set(value As String)
        ' The lookup goes through the current ValidationCode object's List, so ValidationCode must
        ' already hold a code object. The result is stored through ValidationCode.
        ValidationCode = ValidationCode.List(value).ToCodeObject()
      End Set
    End Property


    '''<summary>
    ''' Used to identify User who added record to table 
    ''' </summary>
    ''' <value>The added by.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property AddedBy() As String Implements IMetadataFormControl.AddedBy
      Get
        ' The audit fields have no setter on this class, so their values come only from whatever
        ' fills the underlying record.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property


    '''<summary>
    ''' Used to identify Date record was added to table 
    ''' </summary>
    ''' <value>The added on.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IMetadataFormControl.AddedOn
      Get
        ' If Getter yields Nothing, CDate returns the default Date (midnight, 1 January 0001), not
        ' an error.
        Return CDate(Getter("AddedOn"))
      End Get
    End Property


    '''<summary>
    ''' Used to identify User who last Changed record 
    ''' </summary>
    ''' <value>The changed by.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IMetadataFormControl.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property


    '''<summary>
    ''' Used to identify the Date of the last record change 
    ''' </summary>
    ''' <value>The changed on.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IMetadataFormControl.ChangedOn
      Get
        ' If Getter yields Nothing, CDate returns the default Date.
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property


    '''<summary>
    ''' Internal ID for SQL Concurrency 
    ''' </summary>
    ''' <value>The concurrency identifier.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IMetadataFormControl.ConcurrencyId
      Get
        ' This is read-only here. If Getter yields Nothing, CLng returns 0.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property


    '''<summary>
    ''' Extended Control Property 1 - which may have specific use on certain controls 
    ''' </summary>
    ''' <value>The extended control property1.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ExtdCtrlProperty1() As String Implements IMetadataFormControl.ExtdCtrlProperty1
      Get
        Return CStr(Getter("ExtdCtrlProperty1"))
      End Get
      Set(value As String)
        Setter("ExtdCtrlProperty1", value)
      End Set
    End Property


    '''<summary>
    ''' Extended Control Property 2 - which may have specific use on certain controls 
    ''' </summary>
    ''' <value>The extended control property2.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ExtdCtrlProperty2() As String Implements IMetadataFormControl.ExtdCtrlProperty2
      Get
        Return CStr(Getter("ExtdCtrlProperty2"))
      End Get
      Set(value As String)
        Setter("ExtdCtrlProperty2", value)
      End Set
    End Property


    '''<summary>
    ''' Extended Control Property 3 - which may have specific use on certain controls 
    ''' </summary>
    ''' <value>The extended control property3.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ExtdCtrlProperty3() As String Implements IMetadataFormControl.ExtdCtrlProperty3
      Get
        Return CStr(Getter("ExtdCtrlProperty3"))
      End Get
      Set(value As String)
        Setter("ExtdCtrlProperty3", value)
      End Set
    End Property


    '''<summary>
    ''' Extended Control Property 4 - which may have specific use on certain controls 
    ''' </summary>
    ''' <value>The extended control property4.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ExtdCtrlProperty4() As String Implements IMetadataFormControl.ExtdCtrlProperty4
      Get
        Return CStr(Getter("ExtdCtrlProperty4"))
      End Get
      Set(value As String)
        Setter("ExtdCtrlProperty4", value)
      End Set
    End Property


    '''<summary>
    ''' Extended Control Property 5 - which may have specific use on certain controls 
    ''' </summary>
    ''' <value>The extended control property5.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ExtdCtrlProperty5() As String Implements IMetadataFormControl.ExtdCtrlProperty5
      Get
        Return CStr(Getter("ExtdCtrlProperty5"))
      End Get
      Set(value As String)
        Setter("ExtdCtrlProperty5", value)
      End Set
    End Property


    '''<summary>
    ''' Extended Control Property 6 - which may have specific use on certain controls 
    ''' </summary>
    ''' <value>The extended control property6.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property ExtdCtrlProperty6() As String Implements IMetadataFormControl.ExtdCtrlProperty6
      Get
        Return CStr(Getter("ExtdCtrlProperty6"))
      End Get
      Set(value As String)
        Setter("ExtdCtrlProperty6", value)
      End Set
    End Property


    ''' <summary>
    ''' The Control Events
    ''' </summary>
    ''' <value>The control events.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property ControlEvents() As IMetadataControlEvents Implements IMetadataFormControl.ControlEvents
      Get
        ' This is read-only. Callers change the events through the returned collection, not by
        ' replacing it. ControlEvents is not named in PropertyDescriptors, so it sorts after the
        ' listed fields.
        Return CType(Getter("ControlEvents"), IMetadataControlEvents)
      End Get
    End Property

    ''' <summary>
    ''' The Grid Columns
    ''' </summary>
    ''' <value>The grid columns.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable ReadOnly Property GridColumns() As IMetadataGridColumns Implements IMetadataFormControl.GridColumns
      Get
        ' This is read-only, like ControlEvents. GridColumns is also not named in
        ' PropertyDescriptors, so it sorts after the listed fields.
        Return CType(Getter("GridColumns"), IMetadataGridColumns)
      End Get

    End Property

    ''' <summary>
    ''' The Submitted Flag
    ''' </summary>
    ''' <value><c>true</c> if [submitted flag]; otherwise, <c>false</c>.</value>
    <Browsable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Overridable Property SubmittedFlag() As Boolean Implements IMetadataFormControl.SubmittedFlag
      Get
        ' If Getter yields Nothing, CBool returns False.
        Return CBool(Getter("SubmittedFlag"))
      End Get
      Set(value As Boolean)
        Setter("SubmittedFlag", value)
      End Set
    End Property

#End Region

#Region "Display Field Name and Descriptors"

    ''' <summary>
    ''' Properties the descriptors.
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection.</returns>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' This is the display order. Each string must match a property name exactly, because Sort
      ' matches descriptors by name. The same strings are also the field keys passed to Getter and
      ' Setter.
      Dim FieldNamesArray() As String = New String() {"FormName", "ControlName", "ControlIndex", "ParentForm", "TableName", "ColumnName",
                                                      "ControltypeCode", "ControlCaption", "ControlParent", "ControlLeft", "ControlTop",
                                                      "ControlHeight", "ControlWidth", "SystemFlag", "ScriptAllowedFlag", "VisibleFlag",
                                                      "AlignmentCode", "FontName", "FontSize", "Color", "FontItalicFlag",
                                                      "FontBoldFlag", "TabIndex", "FormToLaunch", "ValidationCode", "AddedBy", "AddedOn",
                                                      "ChangedBy", "ChangedOn", "ConcurrencyId", "ExtdCtrlProperty1", "ExtdCtrlProperty2", "ExtdCtrlProperty3",
                                                      "ExtdCtrlProperty4", "ExtdCtrlProperty5", "ExtdCtrlProperty6", "SubmittedFlag"}

      ' The descriptors come from the type that App maps to IMetadataFormControl, not from
      ' GetType(MetadataFormControl). The filter asks only for properties marked Bindable(True).
      ' The *CodeString properties carry no Bindable attribute and are Browsable(False).
      Dim Descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMetadataFormControl)), New Attribute() {New BindableAttribute(True)})
      ' Sort puts the descriptors named in FieldNamesArray first, in array order. Any bindable
      ' descriptor left unnamed, such as ControlEvents and GridColumns, follows after them. If a
      ' property is renamed without changing its string here, it falls out of the fixed order.
      Return Descriptors.Sort(FieldNamesArray)
    End Function

#End Region

  End Class
End Namespace
