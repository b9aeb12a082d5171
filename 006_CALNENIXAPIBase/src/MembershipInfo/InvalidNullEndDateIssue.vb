' Raises or clears an Error-level validation issue when more than one subscription benefit for the
' same subscription product has no Effective End Date.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidNullEndDateIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Only one subscription benefit can have Effective End Date not defined for the same subscription product.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidNullEndDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Whether more than one open-ended benefit exists is decided before this call. True adds a
        ''' fresh issue, and false removes the one stored under GetKey's key for this object.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidNullEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
