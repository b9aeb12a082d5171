' Reports an error when required POS fields of a batch are empty, listing fields by the batch's
' country. Unlike most issues here, the constructor sets severity, caption and message itself
' after a one-argument base call; Assert adds or removes the issue from the caller's condition.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace AccountingInfo
<Serializable()>
Public Class POSFieldsAreEmptyIssue : Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Error
        ResponseRequired = False
        Caption = "Missing  values for POS Batch Issue"
        ' Only an IARBatch whose POS country code is exactly USA gets the list that includes
        ' County; any other object or country gets the shorter list.
        If TypeOf BusinessObject Is CALNENIX.API.AccountingInfo.IARBatch AndAlso DirectCast(BusinessObject, CALNENIX.API.AccountingInfo.IARBatch).PosCountryCodeString = "USA" Then
            Message = "POS fields: Country, State, County, City, Postal Code  and Warehouse need to be filled in for POS Batches"
        Else
            Message = "POS fields: Country, State, City, Postal Code  and Warehouse need to be filled in for POS Batches"
        End If

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(POSFieldsAreEmptyIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New POSFieldsAreEmptyIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
