Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace FundRaisingInfo
<Serializable()>
Partial Public Class InvalidRegstirantConstituentIssue
    Inherits IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal RegistrantName As String, ByVal RecordType As String)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Registrant {0} is not a valid constituent of record type {1}.", RegistrantName, RecordType))
    End Sub

    ''' <summary>
    ''' Returns a key for this issue type
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key is the Guid, a colon, this type's full name and a colon. RegistrantName and
        ' RecordType are not part of it, so the object holds one key for this issue whichever
        ' registrant failed.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRegstirantConstituentIssue).FullName)

    End Function

    ''' <summary>
    ''' Checks to see if this issue is present and logs/unlogs it
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject, ByVal RegistrantName As String, ByVal RecordType As String)

        ' BusinessObject must not be Nothing. False clears the entry without regard to the
        ' registrant named when it was raised.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New InvalidRegstirantConstituentIssue(BusinessObject, RegistrantName, RecordType))
        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub

End Class
End Namespace
