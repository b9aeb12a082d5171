' Adds or clears an error-severity issue with a caller-supplied message on a business object.
' Assert acts on the caller's evaluated condition: true adds a new instance to ValidationIssues,
' and false removes the entry under GetKey's string.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class ProductSetupDoesNotExistIssue
    Inherits IssueBase

    Public Sub New(ByRef BusinessObject As IBusinessObject, ByVal strMessge As String)

        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, strMessge)

    End Sub
    Public Overloads Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String

        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductSetupDoesNotExistIssue).FullName)

    End Function
    ''' <summary>
    ''' Both branches reach BusinessObject.ValidationIssues directly, so callers must pass an object
    ''' that is not Nothing.
    ''' </summary>
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strMessge As String)

        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New ProductSetupDoesNotExistIssue(BusinessObject, strMessge))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If

    End Sub
End Class
End Namespace
