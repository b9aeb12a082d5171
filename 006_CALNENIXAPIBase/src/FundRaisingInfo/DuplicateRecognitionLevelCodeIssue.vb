' Puts an error on a business object when a recognition level code is a duplicate, quoting the
' code in the message. Assert adds the issue on a true condition and removes it by key on a false
' one.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace FundRaisingInfo

''' <summary>
''' Duplicate Recognition Level: "@Value".
''' </summary> 
<Serializable()> _
Public Class DuplicateRecognitionLevelCodeIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Value As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, String.Format("Duplicate Recognition Level: {0}", Value))
    End Sub

    ''' <summary>
    ''' The key carries no code value, so the codes "GOLD" and "SILVER" reported on the same object
    ''' share one key, and removal clears the issue whichever code it named.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(DuplicateRecognitionLevelCodeIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateRecognitionLevelCodeIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Value As String)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateRecognitionLevelCodeIssue(BusinessObject, Value))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
