' Validates a list of customer EFT bank account records so that no two records for the same
' customer share a routing and bank account number. Validate first drops any earlier duplicate
' issue, then runs base validation. If that passes, it compares items within the list, and if that
' also passes, it asks the database through IsAccountExists. After each check it asserts
' DuplicateBankAccountInformationIssue against the item where the check stopped.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports System.Runtime.Serialization

Namespace CustomerInfo
    <Serializable()>
    Public Class CustomerEftInfoList
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerEftInfoList

        Public Sub New()
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Protected Overrides Function Validate() As Boolean
            Dim objValid As Boolean
            Dim objEft As ICustomerEftInfo = Nothing

            ' Walks backwards so removing an issue does not shift the indexes still to be visited.
            ' Every issue whose key contains the name is cleared, so a duplicate flag from an
            ' earlier run does not persist.
            For iCtr As Integer = ValidationIssues.Count - 1 To 0 Step -1
                If ValidationIssues(iCtr).Key.Contains("DuplicateBankAccountInformationIssue") Then
                    ValidationIssues.Remove(ValidationIssues(iCtr).Key)
                End If
            Next

            objValid = MyBase.Validate
            If objValid Then
                For Each objEft In Me
                    ' Only new items, or modified items whose routing or account number changed,
                    ' are checked. Unchanged items still serve as counterparts in the inner loop.
                    If objEft.IsNewObjectFlag OrElse (objEft.ObjectState = BusinessObjectState.Modified AndAlso (objEft.IsPropertyValueChanged("RoutingNumber") OrElse objEft.IsPropertyValueChanged("BankAccountNumber"))) Then
                        For Each objMemEft As ICustomerEftInfo In Me
                            ' Differing ids keep an item from matching itself. A duplicate needs
                            ' routing number, account number, master id and sub id all equal under
                            ' Utilities.StringsEqual.
                            If objEft.CustomerEftInfoId <> objMemEft.CustomerEftInfoId AndAlso
                                Utilities.StringsEqual(objEft.RoutingNumber, objMemEft.RoutingNumber) AndAlso
                                Utilities.StringsEqual(objEft.BankAccountNumber, objMemEft.BankAccountNumber) AndAlso
                                Utilities.StringsEqual(objEft.MasterCustomerId, objMemEft.MasterCustomerId) AndAlso
                                Utilities.StringsEqual(objEft.SubCustomerId, objMemEft.SubCustomerId) Then

                                objValid = False
                                Exit For
                            End If
                        Next
                        If Not objValid Then Exit For
                    End If
                Next
                ' objEft holds the item where the loop broke on a duplicate, or the last item when
                ' none was found. Assert gets Not objValid as its condition. An empty list leaves
                ' objEft Nothing and skips the call.
                If Not objEft Is Nothing Then
                    DuplicateBankAccountInformationIssue.Assert(Not objValid, objEft)
                End If
            End If
            'Duplicate check with records from Database
            If objValid Then
                For Each objEft In Me
                    If objEft.IsNewObjectFlag OrElse (objEft.ObjectState = BusinessObjectState.Modified AndAlso (objEft.IsPropertyValueChanged("RoutingNumber") OrElse objEft.IsPropertyValueChanged("BankAccountNumber"))) Then
                        ' objValid is overwritten for each checked item, and the loop stops at the
                        ' first item that already exists in the database.
                        objValid = Not IsAccountExists(objEft.RoutingNumber, objEft.BankAccountNumber, objEft.CustomerEftInfoId, objEft.MasterCustomerId, objEft.SubCustomerId)
                    End If
                    If Not objValid Then
                        Exit For
                    End If
                Next
                If Not objEft Is Nothing Then
                    DuplicateBankAccountInformationIssue.Assert(Not objValid, objEft)
                End If
            End If
            Return objValid
        End Function

        ''' <summary>
        ''' Queries CUS_EFT_INFO for a row with the same routing number, account number, master id
        ''' and sub id but a different CUS_EFT_INFO_ID. The result starts as True and becomes False
        ''' only when the query succeeds with zero rows, so a failed query counts as an existing
        ''' account and fails validation.
        ''' </summary>
        Private Function IsAccountExists(ByVal RoutingNumber As String, ByVal BankAccountNumber As String, ByVal CustomerEftInfoId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As String) As Boolean
            Dim exists As Boolean = True

            Dim existsRequest As ExistsRequest
            existsRequest = New ExistsRequest("Order")
            existsRequest.Tables.Add("CUS_EFT_INFO")
            existsRequest.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "ROUTING_NUMBER", "ROUTING_NUMBER", RoutingNumber))
            existsRequest.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "BANK_ACCOUNT_NUMBER", "BANK_ACCOUNT_NUMBER", BankAccountNumber))
            existsRequest.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "CUS_EFT_INFO_ID", "CUS_EFT_INFO_ID", CustomerEftInfoId, System.Data.ParameterDirection.Input, QueryOperatorType.NOT_EQUAL))
            existsRequest.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId))
            existsRequest.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId))
            Dim queryResult As IQueryResult = [Global].App.Execute(existsRequest)
            If queryResult.Success Then
                If queryResult.DataSet.Tables(0).Rows.Count = 0 Then
                    exists = False
                End If
            End If
            Return exists
        End Function

    End Class
End Namespace
