Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
''' <summary>
''' Serializable allows runtime serialization, so any field added to this class must be serializable
''' too.
''' </summary>
<Serializable()>
Public Class OptionCodeAlreadyExixtsForthisPrize
    Inherits IssueBase

    ''' <summary>
    '''  New Warning issue
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)

        ' Warning severity, unlike most issues here, with the text supplied by the caller.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, Message)

    End Sub

    ''' <summary>
    ''' Get Key
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' With no object the key is a colon, the type's full name and a colon. Otherwise the Guid
        ' comes first. The message is not part of the key.
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(OptionCodeAlreadyExixtsForthisPrize).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OptionCodeAlreadyExixtsForthisPrize).FullName)
        End If
    End Function

    ''' <summary>
    ''' Logs or clears the issue
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="BusinessObject"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        ' Nothing is ignored: no issue is added or removed. False clears the entry whatever
        ' message it was raised with.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New OptionCodeAlreadyExixtsForthisPrize(BusinessObject, Message))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub
End Class
End Namespace
