' Declares metadata for one control on a form. It covers identity, the bound table and column,
' type, caption, parent, position and size, font and colour, tab order, the form to launch,
' validation, six spare string properties, read-only audit fields, and the control's event and
' grid-column collections.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataFormControl classes implement.
  ''' </summary>
  Public Interface IMetadataFormControl
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' A control is placed by FormName, ControlName and ControlIndex. ParentForm and ControlParent
    ''' are separate String references.
    ''' </summary>
    Property FormName() As String
    Property ControlName() As String
    Property ControlIndex() As Int32
    Property ParentForm() As String
    Property TableName() As String
    Property ColumnName() As String
    ''' <summary>
    ''' ControltypeCode, AlignmentCode and ValidationCode have no String twins here, unlike
    ''' ControltypeCodeString on IMetadataColumn.
    ''' </summary>
    Property ControltypeCode() As CALNENIX.API.Core.ICode
    Property ControlCaption() As String
    Property ControlParent() As String
    ''' <summary>
    ''' Position and size are Int32 values.
    ''' </summary>
    Property ControlLeft() As Int32
    Property ControlTop() As Int32
    Property ControlHeight() As Int32
    Property ControlWidth() As Int32
    Property SystemFlag() As Boolean
    Property ScriptAllowedFlag() As Boolean
    Property VisibleFlag() As Boolean
    Property AlignmentCode() As CALNENIX.API.Core.ICode
    Property FontName() As String
    Property FontSize() As Int32
    ''' <summary>
    ''' Color is an Int64, not a Color structure.
    ''' </summary>
    Property Color() As Int64
    Property FontItalicFlag() As Boolean
    Property FontBoldFlag() As Boolean
    Property TabIndex() As Int32
    Property FormToLaunch() As String
    Property ValidationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' ExtdCtrlProperty1 to ExtdCtrlProperty6 are free-form String slots.
    ''' </summary>
    Property ExtdCtrlProperty1() As String
    Property ExtdCtrlProperty2() As String
    Property ExtdCtrlProperty3() As String
    Property ExtdCtrlProperty4() As String
    Property ExtdCtrlProperty5() As String
    Property ExtdCtrlProperty6() As String
    ''' <summary>
    ''' The control's events and grid columns are read-only collections on the control.
    ''' </summary>
    ReadOnly Property ControlEvents() As CALNENIX.API.MetaDataInfo.IMetadataControlEvents
    ReadOnly Property GridColumns() As CALNENIX.API.MetaDataInfo.IMetadataGridColumns
    Property SubmittedFlag() As Boolean
  End Interface
End Namespace
