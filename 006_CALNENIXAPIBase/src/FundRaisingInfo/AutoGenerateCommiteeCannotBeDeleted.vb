Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable lets instances pass through .NET runtime serialization, so any field added to this
''' class must be serializable too.
''' </summary>
<Serializable()>
Public Class AutoGenerateCommiteeCannotBeDeleted
    Inherits IssueBase

    ''' <summary>
    '''  New Error issue
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        ' The message text is fixed, so every instance on every object reads the same.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Auto Generated Committee Cannot be deleted.")

    End Sub

    ''' <summary>
    ''' Get Key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key is the object's Guid, a colon, this type's full name and a trailing colon.
        ' Assert clears the issue by this exact string, so changing the format changes which entry
        ' Remove targets.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AutoGenerateCommiteeCannotBeDeleted).FullName)

    End Function

    ''' <summary>
    ''' Logs or clears the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

        ' BusinessObject must not be Nothing, since both branches read its ValidationIssues.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New AutoGenerateCommiteeCannotBeDeleted(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub

End Class
End Namespace
