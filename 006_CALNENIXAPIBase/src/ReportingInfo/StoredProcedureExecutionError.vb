Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace ReportingInfo

#Region " Imports and class definition"


#End Region

    ''' <summary>
    ''' Used to display Stored Procedure Request Table Error to the user. 
    ''' </summary>
    <Serializable()> _
    Public Class StoredProcedureExecutionError
        Inherits IssueBase

        ''' <summary>
        ''' Constructor to return the instance of class 'StoredProcedureExecutionError'. 
        ''' </summary>
        ''' <param name="Key">Unique key to get the instance(s)</param>
        ''' <param name="ErrorMessage">To pick the error message to display in front of user.</param>
        Public Sub New(ByVal Key As String, ByVal ErrorMessage As String)
            ' No business object is passed, so the issue is identified only by the caller's Key.
            ' There is no GetKey or Assert here, so the caller must reuse that Key to find or
            ' remove it.
            MyBase.New( _
                        Nothing, _
                        Key, _
                        IssueSeverityEnum.Error, _
                        Nothing, _
                        False, _
                        ErrorMessage)
        End Sub

    End Class

End Namespace
