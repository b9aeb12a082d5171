' Contract for a disposable account number made of class code, function code, account and
' organization parts, with type conversion handled by CodeConverter.
Namespace API.Core
    <System.ComponentModel.TypeConverter(GetType(CodeConverter))>
    Public Interface IAccountNumber
        Inherits IDisposable

        Property AccountClassCode() As String
        Property AccountFunctionCode() As String

        Property Account() As String
        Property OrganizationID() As String

        ' Data on demand functionality
        Property FetchData() As Boolean

    End Interface

End Namespace
