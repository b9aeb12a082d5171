' Checks that the customer ID pair held in named properties of a business object points to an
' existing customer, and records issues on that object when it does not. Assert is the entry
' point: it clears any earlier inactive-customer issue, asks ValidateCustomerKey for a verdict,
' then raises or clears an InvalidPropertyValue issue. ValidateCustomerKey looks the customer up
' only while the object is in Create or ValidateInsert state. It either fills a customer
' collection and checks the active flag, or runs an existence query on the CUSTOMER table. A
' customer that is found but inactive counts as valid and leaves an InActiveCustomerIssue behind.
Imports System.Data.SqlClient
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.SqlObjects.SqlTypes

Namespace CustomerInfo
<Serializable()>
Public Class CustomerValidator
    ''' <summary>
    ''' The property names default to MasterCustomerId and SubCustomerId, so objects that use other
    ''' names must pass them in. CheckActiveCustomer picks between the active-customer lookup and
    ''' the plain existence query.
    ''' </summary>
    Public Shared Sub Assert(BusinessObject As CALNENIX.API.Core.IBusinessObject, Optional MasterCustomerIDFieldName As String = "MasterCustomerId", Optional SubCustomerIDFieldName As String = "SubCustomerId", Optional CustomerRecordType As String = "", Optional PropertyName As String = "", Optional CheckActiveCustomer As Boolean = True)

        Dim blnValidCustomer As Boolean = False

        ' Clear the error
        InActiveCustomerIssue.Assert(False, BusinessObject, PropertyName)

        ' A lookup runs only when the master ID is non-empty. An empty master ID counts as valid,
        ' and the sub ID is then never read.
        If CStr(BusinessObject.GetPropertyValue(MasterCustomerIDFieldName)).Length > 0 Then
            blnValidCustomer = ValidateCustomerKey(BusinessObject, MasterCustomerIDFieldName, SubCustomerIDFieldName, CustomerRecordType, PropertyName, CheckActiveCustomer)
        Else
            blnValidCustomer = True
        End If

        ' The default name is built after the lookup, so the clearing call and ValidateCustomerKey
        ' still see the caller's original PropertyName. With defaults and no PropertyName, the
        ' invalid-value issue is tied to "MasterCustomerId,SubCustomerId", while the inactive
        ' issue keeps an empty name.
        If String.IsNullOrEmpty(PropertyName) Then
            PropertyName = MasterCustomerIDFieldName & "," & SubCustomerIDFieldName
        End If

        ' A new issue object is built on every call and passed with the negated verdict. A valid
        ' customer clears the issue and an invalid one raises it.
        BusinessObject.ValidationIssues.Assert(Not blnValidCustomer, New CALNENIX.API.Core.Validation.InvalidPropertyValue(BusinessObject, PropertyName))

    End Sub

    ''' <summary>
    ''' Returns True without querying in any state other than Create or ValidateInsert, so an
    ''' existing object's customer is not rechecked. The sub ID is converted with CStr and
    ''' Integer.Parse, which throws for text that is not a whole number.
    ''' </summary>
    Public Shared Function ValidateCustomerKey(BusinessObject As IBusinessObject, MasterCustomerIDFieldName As String, SubCustomerIDFieldName As String, Optional CustomerRecordType As String = "", Optional PropertyName As String = "", Optional CheckActiveCustomer As Boolean = True) As Boolean
        Dim blnValidCustomer As Boolean = False

        If BusinessObject.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Create OrElse BusinessObject.ObjectState = CALNENIX.Enumerations.BusinessObjectState.ValidateInsert Then

            If CheckActiveCustomer = True Then

                Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers = BusinessObject.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers")
                With oCustomers
                    ' Fills the collection with the customer matching both IDs. A master ID with
                    ' no match leaves Count at 0, the result stays False, and Assert then raises
                    ' the invalid-value issue.
                    .Fill(CStr(BusinessObject.GetPropertyValue(MasterCustomerIDFieldName)), Integer.Parse(CStr(BusinessObject.GetPropertyValue(SubCustomerIDFieldName))))
                    blnValidCustomer = (.Count > 0 AndAlso oCustomers.Item(0).IsCustomerActive)

                    ' A customer that exists but is inactive raises InActiveCustomerIssue and is
                    ' then reported as valid. The caller therefore sees the inactive message, not
                    ' an invalid-value message, for the same ID.
                    If .Count > 0 AndAlso oCustomers.Item(0).IsCustomerActive = False Then
                        InActiveCustomerIssue.Assert(True, BusinessObject, PropertyName)
                        blnValidCustomer = True
                    End If
                End With
            Else

                ' Check if the record exists
                Dim oExistsRequest As New ExistsRequest("CUSTOMER")

                With oExistsRequest
                    .Tables.Add("CUSTOMER")
                    .QueryParameters.Add("CUSTOMER", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", BusinessObject.GetPropertyValue(MasterCustomerIDFieldName), ParameterDirection.Input)
                    .QueryParameters.Add("CUSTOMER", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", Integer.Parse(CStr(BusinessObject.GetPropertyValue(SubCustomerIDFieldName))), ParameterDirection.Input)

                End With

                ' Execute the Exists statement
                Dim oExistsResult As CALNENIX.SqlObjects.IQueryResult = App.Execute(oExistsRequest)

                ' Check the Result
                If oExistsResult.Success Then
                    ' When Success is false the result stays False, the same outcome as a customer
                    ' that does not exist.
                    blnValidCustomer = oExistsResult.DataSet.Tables(0).Rows.Count > 0
                End If

            End If

        Else
            ' Any state other than Create or ValidateInsert lands here.
            blnValidCustomer = True
        End If

        Return blnValidCustomer

    End Function
End Class
End Namespace
