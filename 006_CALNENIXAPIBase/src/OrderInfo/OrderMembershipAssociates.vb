' Validates a collection of associate members that belongs to an order detail. When the order has
' pending changes and a linked associate product, it either raises a confirmation issue or asks
' the detail to recalculate its associate order lines. Validate sets the shared oDetail field from
' the parent before it calls IsOrderUpdateRequired, which reads that field, so this order of calls
' must hold. A confirmation issue that has a response is consumed and removed, and an Ignore
' response skips the recalculation.
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace OrderInfo
    ''' <summary>
    ''' Class that represents the business information and collection of associate members.
    ''' </summary>
    <Serializable()> _
    Public Class OrderMembershipAssociates
        Inherits Generated.OrderInfo.OrderMembershipAssociates
        ''' <summary>
        ''' Parent order detail, assigned in Validate and read by IsOrderUpdateRequired; it stays
        ''' Nothing until Validate finds an IOrderDetail parent.
        ''' </summary>
        Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail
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
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region 'Constructors

        Protected Overrides Function Validate() As Boolean
            Dim bValid As Boolean = MyBase.Validate
            Dim bRecalculateIssueResponesdo As Boolean
            Dim bRespondedToIgnore As Boolean
            If bValid Then
                If TypeOf (Me.ParentObject) Is CALNENIX.API.OrderInfo.IOrderDetail Then
                    oDetail = CType(Me.ParentObject, CALNENIX.API.OrderInfo.IOrderDetail)
                    'Skip recalculate named associates validation if member(s) are added or deleted
                    If Not oDetail.IsAssociateMembersEdited Then
                        If IsOrderUpdateRequired() Then
                            'if recalculate issue exists then check if customer confirmed the order otherwise add a new issue.
                            Dim sKey As String = RecalculateAssociateProductConfirmationIssue.GetKey(oDetail)
                            ' Removing the answered issue lets a later validation pass raise it
                            ' again if the conditions still hold.
                            If Me.ValidationIssues.Contains(sKey) AndAlso Me.ValidationIssues(sKey).Responded Then
                                bRecalculateIssueResponesdo = True
                                If (Me.ValidationIssues(sKey).Response.StandardResponseValue = Global.CALNENIX.API.Core.Validation.StandardResponseEnum.Ignore) Then
                                    bRespondedToIgnore = True
                                End If
                                Me.ValidationIssues.Remove(sKey)
                            End If
                            ' With no prior response, a newly asserted issue makes validation
                            ' succeed, so the caller sees the pending issue rather than a failure,
                            ' and recalculation waits for the answer.
                            If Not bRecalculateIssueResponesdo AndAlso IsRecalculateIssueAdded(oDetail) Then
                                Return True
                            End If
                            ' Recalculation runs when the issue was answered with anything but
                            ' Ignore, or when no issue was called for; a False result from the
                            ' detail fails validation.
                            If Not bRespondedToIgnore AndAlso Not oDetail.RecalculateAssociateOrderLines Then
                                bValid = False
                            End If
                        End If
                    End If
                End If
            End If
            Return bValid
        End Function
        Private Function IsRecalculateIssueAdded(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
            Dim pass As Boolean = False
            ' The issue is raised only when the line status is "A" and
            ' RecalculateNamedAssociateDues is "N"; otherwise False sends Validate straight to
            ' recalculation.
            If Utilities.StringsEqual(oDetail.LineStatusCodeString, "A") AndAlso App.ApplicationRuntimeParameters.RecalculateNamedAssociateDues = "N" Then
                RecalculateAssociateProductConfirmationIssue.Assert(True, oDetail)
                pass = True
            End If
            Return pass
        End Function

        Private Function IsOrderUpdateRequired() As Boolean
            ' All three are required: unsaved dataset changes, a parent detail already captured by
            ' Validate, and a linked associate product.
            If Me.Dataset.HasChanges AndAlso oDetail IsNot Nothing AndAlso oDetail.HasLinkedAssociateProduct Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' returns count of active members os specified associate class
        ''' </summary>
        ''' <returns>integer value</returns>
        Private Function AssociateMemberCount(Optional ByVal AssociateClass As String = "") As Integer
            Dim Total As Integer

            For Each oMember As CALNENIX.API.OrderInfo.IOrderMembershipAssociate In Me
                If Utilities.StringsEqual(oMember.AssociateStatusCodeString, "ACTIVE") Then
                    ' An empty class counts every active member; for example, members ACTIVE/X,
                    ' ACTIVE/Y and an inactive X give 1 for "X" and 2 with no argument.
                    If AssociateClass.Length > 0 Then
                        If Utilities.StringsEqual(oMember.AssociateClassCodeString, AssociateClass) Then
                            Total = Total + 1
                        End If
                    Else
                        Total = Total + 1
                    End If
                End If
            Next
            Return Total
        End Function

    End Class
End Namespace
