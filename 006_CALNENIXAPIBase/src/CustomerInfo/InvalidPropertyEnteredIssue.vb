Namespace CustomerInfo
''' <summary>
''' Error when the value entered for a property (e.g. Event, Job) names nothing that exists.
''' </summary>
<Serializable()>
Public Class InvalidPropertyEnteredIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        MyBase.New(BusinessObject, PropertyName, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, $"The {PropertyName} entered is not valid.")
    End Sub

    ''' <summary>
    ''' Keyed per property name.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidPropertyEnteredIssue).FullName}:{PropertyName}"
    End Function

    ''' <summary>
    ''' True adds the issue for PropertyName, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidPropertyEnteredIssue(BusinessObject, PropertyName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
        End If
    End Sub
End Class
End Namespace
