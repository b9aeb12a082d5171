' Records, on a business object's ValidationIssues, an Error issue saying the object is not
' configured in client server mode, keyed by the object's Guid and this type's full name. Assert
' toggles it: a True expression adds the issue and a False one removes it by that same key.
Namespace MarketingInfo
    <Serializable()>
    Public Class BOIsNotConfiguredIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "BusinessObject is not configured in client server mode.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BOIsNotConfiguredIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                ' Looking the key up first means repeated True asserts add one issue, not several.
                If BusinessObject.ValidationIssues(BOIsNotConfiguredIssue.GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New BOIsNotConfiguredIssue(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(BOIsNotConfiguredIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
