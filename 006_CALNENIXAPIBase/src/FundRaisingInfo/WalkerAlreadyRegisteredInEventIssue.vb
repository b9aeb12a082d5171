' Adds or removes an error-severity validation issue with a caller-supplied message on a business
' object. Assert acts on a condition the caller computed, adding a new instance to
' ValidationIssues when true and removing the entry under GetKey's key when false. A Nothing
' object is skipped.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class WalkerAlreadyRegisteredInEventIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)

        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, strMessage)

    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(WalkerAlreadyRegisteredInEventIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WalkerAlreadyRegisteredInEventIssue).FullName)
        End If
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
        ' Guards the Nothing case, which GetKey would otherwise map to a key with an empty Guid
        ' part.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New WalkerAlreadyRegisteredInEventIssue(BusinessObject, strMessage))
        Else
            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
