' Defines an alert, raised when a standing order is terminated, that asks whether its unshipped
' component order lines should be cancelled too. It offers Yes, the default, and No. The shared
' Assert adds the issue to a business object or removes it by key, and GetKey accepts Nothing.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    ''' <summary>
    ''' Issue thrown when component order lines of a Standing Order has not yet shipped.
    ''' </summary>
    <Serializable()> _
  Public Class UnshippedComponentsExistForStandingOrder
        Inherits IssueBase

        ''' <summary>
        ''' This field holds the Yes response and then the No response while the constructor builds
        ''' the response list.
        ''' </summary>
        Private _oResponse As IssueResponse
        ''' <summary>
        ''' Constructor parameters
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.InformationalAlert
            ResponseRequired = True
            Caption = "Cancel Non - Shipped Components"
            Message = "By terminating the standing order, no new orders for component products will be created.  " & _
                            "The standing order being terminated has component product order line(s) that have not yet shipped." & _
                            "  Do you want to cancel those order line(s)?"
            ' Both responses pass the issue itself as their second argument, unlike siblings that
            ' pass Nothing or a line number.
            _oResponse = New IssueResponse(StandardResponseEnum.Yes, Me, "Yes")
            Responses.Add(_oResponse)
            ' Yes is registered as the default before the field is reassigned to the No response.
            Responses.DefaultResponse = _oResponse
            _oResponse = New IssueResponse(StandardResponseEnum.No, Me, "No")
            Responses.Add(_oResponse)
        End Sub


        ''' <summary>
        ''' A Nothing object gives ":&lt;type name&gt;:", so Assert can compute the key before it
        ''' checks the object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If (BusinessObject Is Nothing) Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(UnshippedComponentsExistForStandingOrder).FullName)
            End If

            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UnshippedComponentsExistForStandingOrder).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' The key is taken before the Nothing check. With a Nothing object the method returns,
            ' and that key is never used.
            Dim Key As String = GetKey(BusinessObject)

            If (BusinessObject Is Nothing) Then
                Return
            End If


            If Expression Then
                ' A new issue is added each time the condition is True, with no Contains check
                ' first.
                BusinessObject.ValidationIssues.Add(New UnshippedComponentsExistForStandingOrder(BusinessObject))
            Else
                ' Removal happens only when the key is present, so clearing an issue that was
                ' never raised does nothing.
                If (BusinessObject.ValidationIssues.Contains(Key)) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If

        End Sub

    End Class
End Namespace
