' Raises an error on a business object whose selected call code is not a valid abstract call code.
' Assert adds the issue or clears it.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    ''' <summary>
    ''' Selected Call Code is not a valid Abstract Call Code.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidAbstractCallIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Every setting goes through the base constructor, including Error severity and the
            ' fixed message.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, "Selected Call Code is not a valid Abstract Call Code.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAbstractCallIssue).FullName)
        End Function
        ''' <summary>
        ''' True adds a new issue. False removes the one stored under the Guid-based key from
        ''' GetKey.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New InvalidAbstractCallIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
