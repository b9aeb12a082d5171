' Contract for one broadcast configuration keyed by organization, unit and key code. It holds fax
' cover sheet and header text, five from and five to fax fields, an API property-name code pair
' for each of those fields, voice and wave file names, start dates, and read-only audit and
' concurrency values. DefaultFaxCoverSheetGlobalHeader is its only method.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailBroadcast classes implement.
  ''' </summary>
  Public Interface IMarketingMailBroadcast
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property KeyCode() As String
    Property BroadcastBillingCode() As String
    Property BroadcastStartdate() As DateTime
    Property AltFaxFile() As String
    Property FaxCoverSheet() As String
    ''' <summary>
    ''' Declared both as an ICode and as a String property, and both are settable, so a caller can
    ''' assign either form.
    ''' </summary>
    Property FaxCoverSheetCode() As CALNENIX.API.Core.ICode
    Property FaxCoverSheetCodeString() As String
    Property FaxGlobalHeader() As String
    Property FaxFromField1() As String
    Property FaxFromField2() As String
    Property FaxFromField3() As String
    Property FaxFromField4() As String
    Property FaxFromField5() As String
    Property FaxToField1() As String
    Property FaxToField2() As String
    Property FaxToField3() As String
    Property FaxToField4() As String
    Property FaxToField5() As String
    Property VoicemailStartdate() As DateTime
    Property RecipientstimezoneFlag() As Boolean
    Property WaveLiveFile() As String
    Property TtstLiveFile() As String
    Property TtstVoicemailFile() As String
    Property AttachWaveFile() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' Read-only like the audit fields above it, so this interface exposes no setter for it.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Long
    Property WaveVoicemailFile() As String
    Property ApplicationBroadcastCommunicationId() As Long
    ''' <summary>
    ''' Each numbered fax field has a matching ICode and String pair. The To pairs further down are
    ''' declared from 5 down to 1, so their order in the file is not their numbering.
    ''' </summary>
    Property FaxFromAPIPropertyName1() As CALNENIX.API.Core.ICode
    Property FaxFromAPIPropertyName1String() As String
    Property FaxFromAPIPropertyName2() As CALNENIX.API.Core.ICode
    Property FaxFromAPIPropertyName2String() As String
    Property FaxFromAPIPropertyName3() As CALNENIX.API.Core.ICode
    Property FaxFromAPIPropertyName3String() As String
    Property FaxFromAPIPropertyName4() As CALNENIX.API.Core.ICode
    Property FaxFromAPIPropertyName4String() As String
    Property FaxFromAPIPropertyName5() As CALNENIX.API.Core.ICode
    Property FaxFromAPIPropertyName5String() As String
    Property FaxToAPIPropertyName5() As CALNENIX.API.Core.ICode
    Property FaxToAPIPropertyName5String() As String
    Property FaxToAPIPropertyName4() As CALNENIX.API.Core.ICode
    Property FaxToAPIPropertyName4String() As String
    Property FaxToAPIPropertyName3() As CALNENIX.API.Core.ICode
    Property FaxToAPIPropertyName3String() As String
    Property FaxToAPIPropertyName2() As CALNENIX.API.Core.ICode
    Property FaxToAPIPropertyName2String() As String
    Property FaxToAPIPropertyName1() As CALNENIX.API.Core.ICode
    Property FaxToAPIPropertyName1String() As String
    ''' <summary>
    ''' Takes no arguments and returns nothing, so any result is visible only through the instance's
    ''' properties.
    ''' </summary>
    Sub DefaultFaxCoverSheetGlobalHeader()
  End Interface
End Namespace
