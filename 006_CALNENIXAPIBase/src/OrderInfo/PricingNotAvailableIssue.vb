' Warns that no pricing exists for a product as of a cycle end date, choosing the wording from the
' object's subsystem.
Namespace OrderInfo
<Serializable()> Public Class PricingNotAvailableIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductName As String, ByVal CycleEndDate As Date)
        MyBase.New(BusinessObject)
        Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Pricing Not Available Issue"

        Dim orderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        If TypeOf BusinessObject Is CALNENIX.API.OrderInfo.IOrderDetail Then
            orderDetail = BusinessObject
        End If
        ' Short text only when the object is an order detail whose subsystem StringInArr does not
        ' find in {"SUB"}. Any other object, or a SUB line, gets the longer text saying
        ' subscriptions need pricing at the issue or cycle end date.
        If orderDetail IsNot Nothing AndAlso Not CALNENIX.Common.Utilities.StringInArr(orderDetail.Subsystem, New String() {"SUB"}) Then
            ' The date uses the current culture's short date format.
            Message = "Pricing not  available for " & ProductName & " as of " & CycleEndDate.ToShortDateString
        Else
            Message = "Pricing not  available for " & ProductName & " as of " & CycleEndDate.ToShortDateString & " Subscription products expects product pricing to be available as of Subscription Issue/cycle end date."
        End If
    End Sub

    Private _ProductName As String
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(value As String)
            _ProductName = value
            ' Assigning replaces the message with a shorter one that has no date.
            Message = "Pricing not  available for " & ProductName
        End Set
    End Property

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PricingNotAvailableIssue).FullName)
    End Function

End Class
End Namespace
