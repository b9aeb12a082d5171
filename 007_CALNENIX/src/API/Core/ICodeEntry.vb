' One code and description pair that ToCodeObject turns into an ICode.
Imports System.ComponentModel
Imports CALNENIX.Utility.Extension.String

Namespace API.Core

    Public Interface ICodeEntry
        Property Code() As String
        Property Description() As String
        Function ToCodeObject() As ICode
    End Interface

End Namespace
