' Stand-in for the Salesforce connector library's field types (SFBulkAPIConnector); see
' Connection.BulkApiClient.
Namespace SFBulkAPIConnector.BulkAPIConnector
  ''' <summary>Salesforce's field types, named as the describe call names them.</summary>
  Public Enum fieldType
    [string]
    picklist
    multipicklist
    combobox
    reference
    base64
    [boolean]
    currency
    textarea
    int
    [double]
    percent
    phone
    id
    [date]
    datetime
    time
    url
    email
    encryptedstring
    address
    location
    anyType
  End Enum
End Namespace
