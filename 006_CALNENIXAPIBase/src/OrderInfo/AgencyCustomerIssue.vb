' Raises and clears a yes/no question about making an order's agency an advertising agency
' customer. Assert adds a new issue to the issues collection it is given when Expression is true.
' Otherwise it removes the entry under the key GetKey builds, and a Nothing order makes it do
' nothing.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

    <Serializable()> _
    Partial Public Class AgencyCustomerIssue : Inherits YesNoIssue

        ''' <summary>
        ''' Asks whether the order's agency, not yet an advertising agency customer, is to be made one.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' The object's UniqueKey is passed to the base here and is also the last part of the
            ' key GetKey returns.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Caption = "Advertising Agency Customer"
            Message = "The agency is not set up as an advertising agency customer. Do you want to set it up as one?"
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' Guid g and UniqueKey k give "g:<full type name>:k", so each object and key pair
                ' has its own entry; Nothing gives an empty string.
                Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(AgencyCustomerIssue).FullName, BusinessObject.UniqueKey)
            Else
                Return String.Empty
            End If
        End Function

        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IOrderMaster)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    ' The issue goes into the collection passed in, not into the object's own
                    ' ValidationIssues.
                    IssuesCollection.Add(New AgencyCustomerIssue(BusinessObject))
                Else
                    IssuesCollection.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub


    End Class

End Namespace
