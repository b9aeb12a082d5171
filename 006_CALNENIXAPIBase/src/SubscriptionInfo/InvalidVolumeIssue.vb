' Wraps a message supplied by the caller in an error-severity issue about an invalid volume. Its
' Assert adds the issue to a business object or removes it using the object's Guid-based key.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class InvalidVolumeIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Volume"
            Message = strMessage
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidVolumeIssue).FullName)
        End Function

        ''' <summary>
        ''' When Expression is True, a new issue is added with strMessage. When it is False, any
        ''' recorded invalid-volume issue for the object is cleared and strMessage is ignored;
        ''' Remove is skipped when Contains finds no key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, _
                ByVal BusinessObject As Core.BusinessObject, ByVal strMessage As String)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New InvalidVolumeIssue(BusinessObject, strMessage))
            Else
                Dim strIssueKey As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(strIssueKey) Then
                    BusinessObject.ValidationIssues.Remove(strIssueKey)
                End If
            End If
        End Sub
    End Class
End Namespace
