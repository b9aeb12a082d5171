' Raises an optional yes-or-no question asking whether the order's shipping fee should be
' recalculated. Assert keeps the question in step with a condition: it attaches a new issue only
' for a true expression on an order master, and in every other case removes whatever sits under
' the key GetKey builds.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> Public Class AllowShippingRecalulationIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Private oResponse As CALNENIX.API.Core.Validation.IssueResponse

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.OptionalInfo
            ResponseRequired = True
            Caption = "Shipping recalculation Issue"
            Message = "Do you want the shipping fee to be recalculated?"

            ' Yes is added first and made the default, so a caller that takes the default response
            ' gets Yes.
            oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.YesButton, Me, "Yes")
            Responses.Add(oResponse)
            Responses.DefaultResponse = oResponse

            ' The oResponse field is reused, so after construction it refers to the No response,
            ' not to the default.
            oResponse = New Validation.IssueResponse(Validation.StandardResponseEnum.NoButton, Me, "No")
            Responses.Add(oResponse)

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' For Guid g the key is "g:" plus the full type name plus a trailing colon, giving one
            ' key of this type per object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AllowShippingRecalulationIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            Dim oIss As AllowShippingRecalulationIssue = Nothing
            If BusinessObject IsNot Nothing Then
                Dim key As String = AllowShippingRecalulationIssue.GetKey(BusinessObject)

                ' A true expression on an object that is not an IOrderMaster falls to the Else
                ' branch and removes the issue instead of adding it.
                If Expression AndAlso TypeOf BusinessObject Is CALNENIX.API.OrderInfo.IOrderMaster Then
                    oIss = New AllowShippingRecalulationIssue(BusinessObject)
                    BusinessObject.ValidationIssues.Add(oIss)

                Else
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub

    End Class

End Namespace
