' Declares one required-field rule for a control in an application section. It holds an associated
' label name and four independent Boolean flags.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetaDataRequiredField classes implement.
  ''' </summary>
  Public Interface IMetaDataRequiredField
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property SectionName() As String
    Property ControlName() As String
    Property AssocLabelName() As String
    ''' <summary>
    ''' Required and locked are each set separately for add and for edit, so a field can be required
    ''' on add but locked on edit.
    ''' </summary>
    Property RequiredForAddFlag() As Boolean
    Property RequiredForEditFlag() As Boolean
    Property LockedForAddFlag() As Boolean
    Property LockedForEditFlag() As Boolean
  End Interface
End Namespace
