Namespace CustomerInfo
''' <summary>
''' Error when an activity without a staff user is marked private.
''' </summary>
<Serializable()>
Public Class CannotMarkPrivate
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        MyBase.New(BusinessObject, PropertyName, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "An activity without a staff user cannot be marked private.")
    End Sub

    ''' <summary>
    ''' Keyed per property name.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
        Return $"{BusinessObject.Guid}:{GetType(CannotMarkPrivate).FullName}:{PropertyName}"
    End Function

    ''' <summary>
    ''' True adds the issue for PropertyName, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotMarkPrivate(BusinessObject, PropertyName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
        End If
    End Sub
End Class
End Namespace
