' Contract for a subcode record on an IBusinessObject base, identified by subsystem, type, code
' and subcode strings. It carries three option strings, web availability, display order,
' auto-populate and user-instruction settings, plus read-only audit stamps. Read-only members
' return the parent type and code objects and a caption for each of the three options. A product
' option image is held as a byte array with a changed flag. The image is set from a path or
' cleared through two Boolean-returning functions, and LoadProductOptionImageBytes loads the
' bytes.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSubcode classes implement.
  ''' </summary>
  Public Interface IApplicationSubcode
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property Type() As String
    Property ScreenRestriction() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property StatusChangeDate() As DateTime
    Property Option1() As String
    Property Option2() As String
    Property Option3() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property Code() As String
    Property Subcode() As String
    ReadOnly Property ApplicationType() As CALNENIX.API.ApplicationInfo.IApplicationType
    ReadOnly Property ApplicationCode() As CALNENIX.API.ApplicationInfo.IApplicationCode
    Property AccessPointCode() As String
    Property AvailableToWebFlag() As Boolean
    Property UserInstruction() As String
    Property DisplayOrder() As Integer
    Property ProductOptionImageBytes() As Byte()
    Property IsProductOptionImageChanged() As Boolean
    ReadOnly Property SubCodeOption1Caption() As String
    ReadOnly Property SubCodeOption2Caption() As String
    ReadOnly Property SubCodeOption3Caption() As String
    Property AutoPopulateFlag() As Boolean
    Function SetProductOptionImage(ImagePath As String) As Boolean
    Function ClearProductOptionImage() As Boolean
    Sub LoadProductOptionImageBytes()
  End Interface
End Namespace
