Imports CALNENIX.API.Core

Namespace CallCenterInfo
''' <summary>
''' Validation issue that flags a missing option URL; the field name passed in becomes the start of
''' the error message.
''' </summary>
<Serializable()>
Public Class OptionURLIsRequired
    Inherits Validation.IssueBase

    Public Sub New(OptionURLFieldName As String, ByRef BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, OptionURLFieldName, Validation.IssueSeverityEnum.Error, Nothing, False,
                   OptionURLFieldName & " is required")
    End Sub

    ''' <summary>
    ''' The key is the object's Guid, this type's full name and the field name, so each business
    ''' object holds at most one of these issues per option field.
    ''' </summary>
    Public Shared Function GetKey(OptionURLFieldName As String, ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(OptionURLIsRequired).FullName(), OptionURLFieldName)
    End Function

    ''' <summary>
    ''' Expression True means the URL is missing, which adds the issue; False removes any existing
    ''' one for the same field.
    ''' </summary>
    Public Shared Sub Assert(OptionURLFieldName As String, Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New OptionURLIsRequired(OptionURLFieldName, BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(OptionURLFieldName, BusinessObject))
        End If
    End Sub

End Class
End Namespace
