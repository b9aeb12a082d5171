' Declares a business object with read-only audit fields and three code-valued settings, each
' paired with a String property of the same base name. It also holds a report definition file name
' and a subsystem with its code list.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the ORD660FormatMap classes implement.
  ''' </summary>
  Public Interface IORD660FormatMap
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' Read-only here, so callers cannot change the concurrency value, or any of the audit fields
    ''' above it, through this interface.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Long
    Property OrganizationID() As CALNENIX.API.Core.ICode
    Property OrganizationIDString() As String
    Property OrganizationUnitID() As CALNENIX.API.Core.ICode
    Property OrganizationUnitIDString() As String
    Property OutputType() As CALNENIX.API.Core.ICode
    Property OutputTypeString() As String
    Property ReportDefinitionFile() As String
    Property Subsystem() As String
    ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList
  End Interface
End Namespace
