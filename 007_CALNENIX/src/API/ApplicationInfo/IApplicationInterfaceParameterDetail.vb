' One interface parameter detail row. It holds a display sequence, a name, a value, a record type
' and a decrypted view of the value.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterDetail classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ParameterValueDecrypted is read-only. It is obtained from the stored ParameterValue rather
    ''' than set directly.
    ''' </summary>
    ReadOnly Property ParameterValueDecrypted() As String
    Property DisplaySequence() As System.String
    Property ParameterName() As System.String
    Property ParameterValue() As System.String
    Property RecordType() As System.String
  End Interface
End Namespace
