' Adds to the inherited firm, address and setup fields the customer's two identifiers, email, job
' title, personal line, mail stop, the name in five parts, a record type and five Option fields.
Namespace Server.CDQP.Messages.DuplicateMatching
  ''' <summary>
  ''' Asks the duplicate matching service for customers like the one described.
  ''' </summary>
  <Serializable()>
  Public Class DuplicateMatchingRequest
    Inherits CDQPAddressRequest

    ''' <summary>
    ''' The answer's DuplicateRecord entries carry the same master and sub customer identifier pair.
    ''' </summary>
    Public Property MasterCustomerId As String
    Public Property SubCustomerId As String
    Public Property EmailAddress As String
    Public Property JobTitle As String
    Public Property PersonalLine As String
    Public Property MailStop As String
    Public Property NamePrefix As String
    Public Property FirstName As String
    Public Property MiddleName As String
    Public Property LastName As String
    Public Property NameSuffix As String
    Public Property RecordType As String
    Public Property Option1 As String
    Public Property Option2 As String
    Public Property Option3 As String
    Public Property Option4 As String
    Public Property Option5 As String
  End Class
End Namespace
