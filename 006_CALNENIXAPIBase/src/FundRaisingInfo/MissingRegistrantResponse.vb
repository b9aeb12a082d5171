Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization, so any field added to this class must be serializable
''' too.
''' </summary>
<Serializable()>
Public Class MissingRegistrantResponse
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)
        ' Error severity with fixed text that does not name the unanswered question.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Required question should be responded.")

    End Sub

    ''' <summary>
    ''' Returns a key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key is the Guid, a colon, this type's full name and a colon. It gives one key per
        ' object however many questions are unanswered.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MissingRegistrantResponse).FullName)

    End Function

    ''' <summary>
    ''' Logs the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

        ' BusinessObject must not be Nothing, because both branches dereference it.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New MissingRegistrantResponse(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub
End Class
End Namespace
