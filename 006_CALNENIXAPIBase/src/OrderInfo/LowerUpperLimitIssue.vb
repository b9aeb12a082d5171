' Defines a warning that an upper limit must exceed a lower limit. The ScheduleByWeight flag
' chooses whether the check is about weight or price, and the flag is also part of the key. Assert
' adds or removes the issue for each mode separately.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
    Public Class LowerUpperLimitIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ScheduleByWeight As Boolean)
            ' The flag is also passed to the base constructor, along with the object.
            MyBase.New(BusinessObject, ScheduleByWeight)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            If (ScheduleByWeight) Then
                Caption = "Lower Upper Weight Issue"
                Message = "Upper weight limit must be greater than the lower weight limit."
            Else
                Caption = "Lower Upper Price Issue"
                Message = "Upper price limit must be greater than the lower price limit."
            End If

        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal ScheduleByWeight As Boolean) As String
            ' The Boolean is formatted as the third segment, for example "<guid>:<type name>:True"
            ' for weight and "<guid>:<type name>:False" for price. This lets a weight issue and a
            ' price issue exist side by side on one object.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(LowerUpperLimitIssue).FullName, ScheduleByWeight)
        End Function

        ''' <summary>
        ''' This method checks Contains before both adding and removing, so repeated calls with the
        ''' same result neither add a second issue nor try to remove a missing one. Its parameter is
        ''' the concrete BusinessObject type rather than IBusinessObject.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal ScheduleByWeight As Boolean)
            Dim strKey As String = GetKey(BusinessObject, ScheduleByWeight)

            If Expression Then
                If Not BusinessObject.ValidationIssues.Contains(strKey) Then
                    BusinessObject.ValidationIssues.Add(New LowerUpperLimitIssue(BusinessObject, ScheduleByWeight))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(strKey) Then
                    BusinessObject.ValidationIssues.Remove(strKey)
                End If
            End If
        End Sub

    End Class
End Namespace
