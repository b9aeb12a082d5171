' Warns with a moderate issue on a business object that an adjustment amount is above the allowed
' maximum. When true, Assert adds the issue and then drops it at once if the entry found under its
' key is marked Responded. When false, Assert removes the issue by key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
    <Serializable()> _
    Public Class MaximumPermissibleAdjustmentAmount
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject,
                       String.Empty,
                       IssueSeverityEnum.Moderate,
                       Nothing,
                       False, "Adjustment amount exceeds maximum adjustment amount allowed.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MaximumPermissibleAdjustmentAmount).FullName)
            End If
            Return String.Empty
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean,
                                  ByVal BusinessObject As IBusinessObject)
            ' A Nothing object is ignored entirely, so no issue is raised or cleared for it.
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New MaximumPermissibleAdjustmentAmount(BusinessObject))
                    If BusinessObject.ValidationIssues.Item(MaximumPermissibleAdjustmentAmount.GetKey(BusinessObject)).Responded Then

                        BusinessObject.ValidationIssues.Remove(MaximumPermissibleAdjustmentAmount.GetKey(BusinessObject))

                    End If
                Else
                    ' Removal uses the same GetKey string as the lookup above, so both branches
                    ' address the one entry kept for this object.
                    BusinessObject.ValidationIssues.Remove(MaximumPermissibleAdjustmentAmount.GetKey(BusinessObject))
                End If
            End If

        End Sub
    End Class
End Namespace
