' Contract for a type record on an IBusinessObject base, with system and fixed-codes flags, an
' integer code length, a screen restriction and an active flag with its status change date. It has
' six option strings, each paired with a code-option required flag and a caption. Read-only audit
' stamps and the Codes collection sit beside a primary code string. The subsystem and the image
' resize setting each appear twice, once as an ICode and once as a String, and both forms are
' settable.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationType classes implement.
  ''' </summary>
  Public Interface IApplicationType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Type() As String
    Property Description() As String
    Property SystemFlag() As Boolean
    Property FixedCodesFlag() As Boolean
    Property CodeLength() As Integer
    Property ScreenRestriction() As String
    Property ActiveFlag() As Boolean
    Property StatusChangeDate() As Date
    Property Option1() As String
    Property Option2() As String
    Property Option3() As String
    Property CodeOption1RequiredFlag() As Boolean
    Property CodeOption2RequiredFlag() As Boolean
    Property CodeOption3RequiredFlag() As Boolean
    Property CodeOption1Caption() As String
    Property CodeOption2Caption() As String
    Property CodeOption3Caption() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Codes() As CALNENIX.API.ApplicationInfo.IApplicationCodes
    ''' <summary>
    ''' Options 4 to 6 are declared after the audit members and Codes, but they follow the same
    ''' option, required-flag and caption pattern as options 1 to 3.
    ''' </summary>
    Property Option4() As String
    Property CodeOption4RequiredFlag() As Boolean
    Property CodeOption4Caption() As String
    Property Option5() As String
    Property CodeOption5RequiredFlag() As Boolean
    Property CodeOption5Caption() As String
    Property Option6() As String
    Property CodeOption6RequiredFlag() As Boolean
    Property CodeOption6Caption() As String
    Property PrimaryCode() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    Property AllowImageFlag() As Boolean
    Property ImageResizeCode() As CALNENIX.API.Core.ICode
    Property ImageResizeCodeString() As String
  End Interface
End Namespace
