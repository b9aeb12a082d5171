Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization of instances, so any field added here must be
''' serializable.
''' </summary>
<Serializable()>
Public Class DateCannotbeGreaterthenthePrizeDate
    Inherits IssueBase


    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef BusinessObject As IBusinessObject)
        ' The fixed text does not say which option is at fault. The key is per object, so a single
        ' entry stands for any number of bad options.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "One of the option have invalid dates.")

    End Sub

    ''' <summary>
    ''' Returns a key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        ' The key is the object's Guid and this type's full name, joined and ended by colons.
        ' Assert clears by this string.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DateCannotbeGreaterthenthePrizeDate).FullName)

    End Function

    ''' <summary>
    ''' Logs the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)

        ' BusinessObject must not be Nothing, since either branch reads its ValidationIssues.
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New DateCannotbeGreaterthenthePrizeDate(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub

End Class
End Namespace
