' Defines an alert that blocks cancelling a standing order whose component lines have shipped but
' are not recorded as returned. It tells the user to process returns or use the terminate task.
' The shared Assert chooses singular or plural wording, then adds the issue or removes it by key.
' GetKey accepts Nothing because Assert computes the key before it checks the object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    ''' <summary>
    ''' Issue thrown when component order lines of a Standing Order have already shipped and were not returned.
    ''' </summary>
    <Serializable()> _
    Public Class ShippedComponentsExistForStandingOrder
        Inherits IssueBase

        ''' <summary>
        ''' Constructor parameters
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Header As String)

            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.InformationalAlert
            ResponseRequired = False
            Caption = "Shipped Components Cancellation Issue"
            ' Header supplies the subject and verb. "Product has" gives "Product has been shipped
            ' and not recorded as returned; …", and "Products have" gives the plural form.
            Message = Header + " been shipped and not recorded as returned; therefore, product cannot be cancelled. " & _
                            " Please process returns for all shipped order lines.  Alternatively, if shipped products " & _
                            "are not being returned, select the ""Terminate Standing Order"" task to end future standing-order products from being sent to the customer."
        End Sub


        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' A Nothing object gives a key with an empty first segment, ":<type name>:", instead
            ' of raising an error.
            If (BusinessObject Is Nothing) Then
                Return String.Format("{0}:{1}:", String.Empty, GetType(ShippedComponentsExistForStandingOrder).FullName)
            End If
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ShippedComponentsExistForStandingOrder).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal SingleShippedProduct As Boolean)
            ' The key is computed before the Nothing check below, which is why GetKey must handle
            ' a Nothing object.
            Dim Key As String = GetKey(BusinessObject)

            Dim Header As String = ""
            ' With no object there is nowhere to store or clear an issue, so the method returns
            ' without doing anything.
            If (BusinessObject Is Nothing) Then
                Return
            End If

            If Expression Then
                If (SingleShippedProduct) Then
                    Header = "Product has"

                Else
                    Header = "Products have"

                End If
                ' This branch does not check Contains before adding, unlike the removal branch
                ' below.
                BusinessObject.ValidationIssues.Add(New ShippedComponentsExistForStandingOrder(BusinessObject, Header))

            Else
                ' Removal is guarded by Contains, so a False condition on an object without this
                ' issue does nothing.
                If (BusinessObject.ValidationIssues.Contains(Key)) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If

        End Sub

    End Class
End Namespace
