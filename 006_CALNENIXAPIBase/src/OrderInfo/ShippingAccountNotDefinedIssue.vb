' Tells, as information, that no shipping account is defined for a ship via description in the
' current subsystem. Assert adds an issue keyed by that description, or removes it. It drops a
' newly added entry whose stored copy reports Responded.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
<Serializable()> Public Class ShippingAccountNotDefinedIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As IBusinessObject, ByVal ShipViaDescr As String, ByVal OrderMethodCode As String)
        MyBase.New(BusinessObject, ShipViaDescr)
        Severity = IssueSeverityEnum.Information
        ResponseRequired = False
        Caption = "Shipping Account Not Defined Issue"

        ' Order method WEB, compared through StringsEqual, adds the sentence asking the user to
        ' contact the organization; other methods omit it.
        If CALNENIX.Common.Utilities.StringsEqual(OrderMethodCode, "WEB") Then
            Message = "Shipping Account has not been defined for " & ShipViaDescr & ". Shipping account set up is based on the subsystem. Please verify that the shipping accounts exists for the current subsystem. Please contact the organization for assistance."
        Else
            Message = "Shipping Account has not been defined for " & ShipViaDescr & ". Shipping account set up is based on the subsystem. Please verify that the shipping accounts exists for the current subsystem."
        End If

    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal ShipViaDescr As String) As String
        ' E.g. ship via Ground on object G gives "G:<type full name>:Ground", so each description
        ' gets its own key.
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ShippingAccountNotDefinedIssue).FullName, ShipViaDescr)
    End Function

    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal ShipViaDescr As String, ByVal OrderMethodCode As String)
        ' A Nothing object skips both adding and removing.
        If BusinessObject IsNot Nothing Then
            Dim strIssueGUID As String = GetKey(BusinessObject, ShipViaDescr)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New ShippingAccountNotDefinedIssue(BusinessObject, ShipViaDescr, OrderMethodCode))
                If BusinessObject.ValidationIssues.Item(strIssueGUID).Responded Then BusinessObject.ValidationIssues.Remove(strIssueGUID)
            Else
                BusinessObject.ValidationIssues.Remove(strIssueGUID)
            End If
        End If
    End Sub
End Class
End Namespace
