Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization, so any field added to this class must be serializable
''' too.
''' </summary>
<Serializable()>
Public Class WalkerRegisteredAsTeam
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)

        ' The caller supplies the message text.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, strMessage)

    End Sub

    ''' <summary>
    ''' Returns a key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String

        ' There is no Nothing check here: reading Guid on Nothing throws. The key leaves out the
        ' message, so one key per object covers every message.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WalkerRegisteredAsTeam).FullName)

    End Function

    ''' <summary>
    ''' Logs the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)

        ' BusinessObject must not be Nothing in either branch. False clears the entry whatever
        ' message it carried.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New WalkerRegisteredAsTeam(BusinessObject, strMessage))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub
End Class
End Namespace
