Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization of instances, so any field added here must also be
''' serializable.
''' </summary>
<Serializable()>
Public Class StartTimeCannotbeLessThenCheckInTime
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)
        ' Error severity with fixed text that carries no times, so the same message appears for
        ' every object.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Start Time Cannot be less then the check in time.")

    End Sub

    ''' <summary>
    ''' Returns a key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key is the Guid, a colon, this type's full name and a colon. It is one string per
        ' object, used by Assert to clear the issue.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(StartTimeCannotbeLessThenCheckInTime).FullName)

    End Function

    ''' <summary>
    ''' Logs the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

        ' Pass True when the check has failed. False removes the issue by key, so an inverted
        ' condition clears it exactly when it should show.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New StartTimeCannotbeLessThenCheckInTime(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub
End Class
End Namespace
