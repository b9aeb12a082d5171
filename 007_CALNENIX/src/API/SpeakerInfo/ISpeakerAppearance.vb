' Describes one speaker appearance: who spoke (master and sub customer ids), when, at which event
' and place, and under what title, plus audit stamps that callers can only read.
Namespace API.SpeakerInfo
  ''' <summary>
  ''' The members that the SpeakerAppearance classes implement.
  ''' </summary>
  Public Interface ISpeakerAppearance
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerSpeakerEngagementId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AppearanceDate() As Date
    Property GroupEvent() As String
    Property Location() As String
    Property Title() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Get-only, so the linked customer cannot be assigned through this interface.
    ''' </summary>
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
