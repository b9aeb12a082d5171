Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization, so any field added to this class must also be
''' serializable.
''' </summary>
<Serializable()>
Public Class PrizeOptionValidToDateCannotBeGreaterthenValidFromDate
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)
        ' The text says an option's valid-from date must not be later than its valid-to date. It
        ' is separate from the prize-level date issue.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Prize Option valid from date cannot be greater then the Prize Option valid to date.")

    End Sub

    ''' <summary>
    ''' Returns a key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key uses this type's own full name, so on the same object it is a different key from
        ' the prize-level date issue.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrizeOptionValidToDateCannotBeGreaterthenValidFromDate).FullName)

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
            BusinessObject.ValidationIssues.Add(New PrizeOptionValidToDateCannotBeGreaterthenValidFromDate(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub
End Class
End Namespace
