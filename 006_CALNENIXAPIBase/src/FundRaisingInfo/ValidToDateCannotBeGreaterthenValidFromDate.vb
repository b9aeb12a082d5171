Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization, so any field added to this class must be serializable
''' too.
''' </summary>
<Serializable()>
Public Class ValidToDateCannotBeGreaterthenValidFromDate
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)
        ' The text says the valid-from date must not be later than the valid-to date. Callers
        ' should raise this issue on that condition.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Prize valid from date cannot be greater then the Prize valid to date.")

    End Sub

    ''' <summary>
    ''' Returns a key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key is the Guid, a colon, this type's full name and a colon. Assert removes by this
        ' exact string.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ValidToDateCannotBeGreaterthenValidFromDate).FullName)

    End Function

    ''' <summary>
    ''' Logs the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

        ' BusinessObject must not be Nothing, because either branch reads its ValidationIssues.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New ValidToDateCannotBeGreaterthenValidFromDate(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub


End Class
End Namespace
