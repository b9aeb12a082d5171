Imports CALNENIX.API.Core
Imports System
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
''' <summary>
'''  A Base Accounting-Specific Issue
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class AccountingYesNoIssueBase : Inherits YesNoIssue

    ''' <summary>
    ''' Yes/No issue identified by subsystem and message id. Parameters are passed through
    ''' unchanged, and the second base argument is always empty.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As BusinessObject, ByVal Reference As Object, ByVal Subsystem As String, ByVal MessageId As Integer, ByVal ParamArray Parameters() As String)
        MyBase.New(BusinessObject, String.Empty, Reference, Subsystem, MessageId, Parameters)
    End Sub

    ''' <summary>
    ''' Yes/No issue whose message the derived class sets.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Reference As Object)
        MyBase.New(BusinessObject, String.Empty, Reference)
    End Sub

End Class
End Namespace
