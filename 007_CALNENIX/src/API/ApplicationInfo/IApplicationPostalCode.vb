' Defines a postal-code record with settable code, city, state and main-city strings. Its audit
' fields and a Long ConcurrencyId are read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationPostalCode classes implement.
  ''' </summary>
  Public Interface IApplicationPostalCode
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PostalCode() As String
    Property City() As String
    Property StateCode() As String
    Property MainCity() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property CountryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The country appears twice, as ICode in CountryCode and as a String here. Nothing in this
    ''' interface ties the two together.
    ''' </summary>
    Property CountryCodeString() As String
  End Interface
End Namespace
