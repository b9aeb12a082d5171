' Flags a moderate issue on a business object when someone changes the price of an invoiced cash
' donation, and the shared Assert adds or clears it.
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <System.Serializable()>
    Public Class CanNotChangePriceOnCashOrderIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Sub New(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(oBusinessObject, String.Empty, IssueSeverityEnum.Moderate, Nothing, False, "Price cannot be changed on invoiced cash donations.")
        End Sub
        Shared Function GetKey(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            If Not oBusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(CanNotChangePriceOnCashOrderIssue).FullName)
            End If
            Return String.Empty
        End Function

        Public Shared Sub Assert(ByVal expression As Boolean, ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Not oBusinessObject Is Nothing Then
                If expression Then
                    oBusinessObject.ValidationIssues.Add(New CanNotChangePriceOnCashOrderIssue(oBusinessObject))
                    ' After adding, the entry under this object's key is read back, and if it is
                    ' already marked Responded it is taken out again so an answered flag does not
                    ' stay listed; this read needs Add to have stored the issue under the key
                    ' GetKey builds.
                    If oBusinessObject.ValidationIssues.Item(GetKey(oBusinessObject)).Responded Then
                        oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
                    End If
                Else
                    oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
                End If
            End If
        End Sub

    End Class
End Namespace
