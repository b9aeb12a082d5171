' Defines an error-severity validation issue whose message text comes from the caller, for lockbox
' setup checks. It has no Assert; LockBoxMapMaster removes it by GetKey before each check and adds
' one issue that carries all the messages it collected.
Imports CALNENIX.API.Core.Validation

Namespace LockBoxInfo

<Serializable()>
Public Class ValidateLckSetupIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    ''' <summary>
    ''' The Guid-and-type key lets each setup check clear the previous issue before adding a new
    ''' one.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ValidateLckSetupIssue).FullName)
    End Function
End Class
End Namespace
