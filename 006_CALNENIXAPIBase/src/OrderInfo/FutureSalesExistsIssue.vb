' Asks the user, as a yes/no question on a business object, whether the date of existing future
' sales should serve as the cancellation or transfer date. The constructor picks a generic or
' dated message and adds a Transfer response in transfer mode. Both Assert overloads add the
' question when true and remove it otherwise by the same key, so they address one shared entry
' whatever mode raised it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <System.Serializable()> _
    Partial Public Class FutureSalesExistsIssue
        Inherits YesNoIssue

        ''' <summary>
        ''' Asks whether the sale date is to be the date of the cancellation or transfer (Mode). A
        ''' transfer is answered with Transfer, a cancellation with Yes.
        ''' </summary>
        Public Sub New(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Mode As String, ByVal SaleDate As DateTime)
            MyBase.New(oBusinessObject, String.Empty)
            Caption = "Future Sales Exist"
            ' DateTime.MinValue selects the undated text; the short Assert passes it with
            ' "Cancellation", which gives "Sales dated after today exist. Do you want to use the
            ' sale date as the cancellation date?"
            If SaleDate = DateTime.MinValue Then
                Message = String.Format("Sales dated after today exist. Do you want to use the sale date as the {0} date?", Mode.ToLower)
            Else
                Message = String.Format("Sales dated {0:d} exist. Do you want to use the sale date as the {1} date?", SaleDate, Mode.ToLower)
            End If
            ' The comparison is case sensitive, so only exactly "Transfer" adds the extra
            ' response, and Mode is lowercased only for the message; a Nothing Mode fails earlier,
            ' at ToLower.
            If Mode = "Transfer" Then Responses.Add(New IssueResponse(StandardResponseEnum.Transfer, Nothing, "Transfer"))
        End Sub
        Shared Function GetKey(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(FutureSalesExistsIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                oBusinessObject.ValidationIssues.Add(New FutureSalesExistsIssue(oBusinessObject, "Cancellation", DateTime.MinValue))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If
        End Sub
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal mode As String, saleDate As DateTime)
            If Expression Then
                oBusinessObject.ValidationIssues.Add(New FutureSalesExistsIssue(oBusinessObject, mode, saleDate))
            Else
                oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
            End If
        End Sub
    End Class
End Namespace
