Namespace CustomerInfo
''' <summary>
''' Error when the opt-in's option is not one the customer has unsubscribed from.
''' </summary>
<Serializable()>
Public Class InValidUnSubscribedOptionIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        MyBase.New(BusinessObject, PropertyName, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, $"The {PropertyName} is not a valid unsubscribed option for the customer.")
    End Sub

    ''' <summary>
    ''' Keyed per property name.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
        Return $"{BusinessObject.Guid}:{GetType(InValidUnSubscribedOptionIssue).FullName}:{PropertyName}"
    End Function

    ''' <summary>
    ''' True adds the issue for PropertyName, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InValidUnSubscribedOptionIssue(BusinessObject, PropertyName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
        End If
    End Sub
End Class
End Namespace
