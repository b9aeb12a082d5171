' Validates a collection of order detail badges by checking each badge's order detail against its
' free and paid badge limits. Validate runs the base validation and then the badge count check. It
' returns IsValid, so issues raised by either step affect the result.
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common

Namespace OrderInfo
<Serializable()>
Public Class OrderDetailBadges
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetailBadges

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Returns IsValid instead of the base result, so issues raised by ValidateBadgeCounts affect
    ''' the answer.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        MyBase.Validate()

        ValidateBadgeCounts()

        Return Me.IsValid
    End Function

    Private Sub ValidateBadgeCounts()
        For Each oOrderDetailBadge As IOrderDetailBadge In Me
            Dim oOrderDetail As IOrderDetail

            ' Uses the parent object when it is an order detail, and otherwise falls back to the
            ' badge's OrderDetail property. A badge with neither keeps whatever issue it already
            ' had.
            If oOrderDetailBadge.ParentObject IsNot Nothing AndAlso TypeOf oOrderDetailBadge.ParentObject Is IOrderDetail Then
                oOrderDetail = DirectCast(oOrderDetailBadge.ParentObject, IOrderDetail)
            Else
                oOrderDetail = oOrderDetailBadge.OrderDetail
            End If

            If oOrderDetail IsNot Nothing Then
                'Get max limits of free and paid badges
                With oOrderDetail
                    ' Free overuse is checked first and takes priority; paid limits are checked
                    ' only when free ones hold. Using exactly the limit passes: 3 used of 3 clears
                    ' the issue, while 4 of 3 raises it.
                    If .TotalFreeBadgeUsed > .TotalFreeBadge Then
                        NoBadgesRemainingIssue.Assert(True, oOrderDetailBadge, False)
                    ElseIf .TotalPaidBadgeUsed > .TotalPaidBadge Then
                        NoBadgesRemainingIssue.Assert(True, oOrderDetailBadge, True)
                    Else
                        NoBadgesRemainingIssue.Assert(False, oOrderDetailBadge, False)
                    End If
                End With

            End If
        Next
    End Sub

#End Region

End Class

End Namespace
