' Defines the contract for one application code entry. It covers the code's type, subsystem and
' code, display and status settings, option values with captions, and help and resource data. It
' also has read-only child collections for subcodes and security rows and a read-only link to its
' application type. Resource data changes through AddResource and DeleteResource, since
' ResourceInfo has no setter.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCode classes implement.
  ''' </summary>
  Public Interface IApplicationCode
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Type() As String
    Property Description() As String
    Property SystemFlag() As Boolean
    Property DisplayOrder() As Integer
    Property ScreenRestriction() As String
    Property ActiveFlag() As Boolean
    Property StatusChangeDate() As Date
    Property AutoPopulateFlag() As Boolean
    Property AvailableToWebFlag() As Boolean
    Property Option1() As String
    Property Option2() As String
    Property Option3() As String
    ''' <summary>
    ''' Each of the three subcode option slots has its own required flag and caption, while the code
    ''' itself has option values up to Option6.
    ''' </summary>
    Property SubcodeOption1RequiredFlag() As Boolean
    Property SubcodeOption2RequiredFlag() As Boolean
    Property SubcodeOption3RequiredFlag() As Boolean
    Property SubcodeOption1Caption() As String
    Property SubcodeOption2Caption() As String
    Property SubcodeOption3Caption() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Subcodes() As CALNENIX.API.ApplicationInfo.IApplicationSubcodes
    Property Option4() As String
    ReadOnly Property Securities() As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurities
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property Code() As String
    Property PrimarySubcode() As String
    ReadOnly Property ApplicationType() As CALNENIX.API.ApplicationInfo.IApplicationType
    ''' <summary>
    ''' Option captions are read-only, while the option values they label are writable.
    ''' </summary>
    ReadOnly Property Option1Caption() As String
    ReadOnly Property Option2Caption() As String
    ReadOnly Property Option3Caption() As String
    ReadOnly Property Option4Caption() As String
    ReadOnly Property CanHaveSpecialSecurity() As Boolean
    ReadOnly Property Option5Caption() As String
    ReadOnly Property Option6Caption() As String
    Property CustomerAddressDetailStructures() As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures
    Property Option5() As String
    Property Option6() As String
    Property AccessPointCode() As String
    Property UserInstruction() As String
    Property HelpText() As String
    ''' <summary>
    ''' ResourceId is a writable Long that sits beside the read-only ResourceInfo object.
    ''' </summary>
    Property ResourceId() As Long
    ReadOnly Property ResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource
    Sub AddResource(FilePath As String)
    Sub DeleteResource()
    Property SubsystemString() As string
  End Interface
End Namespace
