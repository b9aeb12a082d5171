' Wraps a stored-procedure failure as an error issue whose key the caller chooses. One constructor
' takes a ready message; the other takes a format string, its parameters, a reference and a
' caption.
Namespace CustomerInfo
<Serializable()>
Public Class StoredProcedureExecutionError

    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, Key As String, ErrorMessage As String)
        MyBase.New(BusinessObject, Key, Core.Validation.IssueSeverityEnum.Error, , False, ErrorMessage)
    End Sub

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, Key As String, Reference As Object, MessageFormat As String, Caption As String, ParamArray Parameters() As Object)
        MyBase.New(BusinessObject, Key, Core.Validation.IssueSeverityEnum.Error, Reference, False, MessageFormat, Parameters)
        ' The caption can only be set after the base constructor runs, because it is not among
        ' that constructor's arguments.
        MyBase.Caption = Caption
    End Sub

End Class
End Namespace
