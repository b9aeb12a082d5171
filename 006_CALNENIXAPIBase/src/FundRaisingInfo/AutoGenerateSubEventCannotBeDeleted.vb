Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable lets instances pass through .NET runtime serialization, so any field added here
''' must be serializable as well.
''' </summary>
<Serializable()>
Public Class AutoGenerateSubEventCannotBeDeleted
    Inherits IssueBase

    ''' <summary>
    '''  New Error issue
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)

        ' Error severity with a fixed text that names no particular sub-event.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Auto Generated Sub Events Cannot be deleted.")

    End Sub

    ''' <summary>
    ''' Get Key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key joins the object's Guid and this type's full name with colons, ending in a
        ' colon. Remove in Assert relies on this exact string.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AutoGenerateSubEventCannotBeDeleted).FullName)

    End Function

    ''' <summary>
    ''' Logs or clears the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

        ' BusinessObject must not be Nothing. Reading Guid or ValidationIssues on Nothing throws
        ' in either branch.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New AutoGenerateSubEventCannotBeDeleted(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub

End Class
End Namespace
