' Error-level issue blocking inactivation of an agency that is the bill-to customer on an active
' current or future advertising contract. Assert adds it when the expression is true and removes
' it by the object's key otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidAgencyStatusIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Passes False explicitly as the fifth base argument. The message tells the user to
            ' cancel or end the contract before inactivating the agency.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, , False, "The agency cannot be inactivated because it is the bill-to customer on an active current or future advertising contract.  The contract must be canceled or ended before the agency can be inactivated.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAgencyStatusIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAgencyStatusIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
