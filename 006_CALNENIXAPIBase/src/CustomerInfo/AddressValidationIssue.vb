' Records the result of an address check as a yes/no validation issue on a business object, and
' copies the standardised address from a ValidateAddressResponse into the System* properties. Add
' is the entry point. It builds a key from the object's Guid, this type's full name and a
' parent-qualified address id, and it adds a new issue only when nothing is stored under that key.
' GetAdditionalKey supplies the qualifier both to GetKey and to the constructor. As a result, one
' address id can carry separate issues under a customer parent and under an address-detail parent.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
<Serializable()> _
Public Class AddressValidationIssue
    Inherits YesNoIssue

#Region " New "
    Public Sub New(ByVal oBusinessObject As IBusinessObject, _
                   ByVal cusAddressId As String, ByVal sErrorDescr As String, _
                   ByVal preMessage As String, ByVal response As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse, _
                   ByVal UniqueKeyAdd As String)
        ' The key is the parent-qualified address id built by GetAdditionalKey.
        MyBase.New(oBusinessObject, UniqueKeyAdd)
        ' The message is preMessage followed directly by the error text with no separator, so any
        ' spacing has to be inside preMessage.
        Me.Message = preMessage & sErrorDescr

        Me.UserOverrideCode = ""
        ' A new issue starts with "Yes" as the selection and an empty override code. The User*
        ' address fields and the postal error and exception properties stay Nothing here.
        Me.UserSelectionMade = "Yes"

        Me.SystemAddress1 = response.SystemAddressAddress1
        Me.SystemAddress2 = response.SystemAddressAddress2
        Me.SystemAddress3 = response.SystemAddressAddress3
        Me.SystemAddress4 = response.SystemAddressAddress4
        Me.SystemAddressCity = response.SystemAddressCity
        ' The response's province value is stored as the state.
        Me.SystemAddressState = response.SystemAddressProvince
        Me.SystemAddressPostalCode = response.SystemAddressPostalCode


    End Sub

#End Region

#Region " Properties "
    Public Property UserAddress1 As String

    Public Property UserAddress2 As String

    Public Property UserAddress3 As String

    Public Property UserAddress4 As String

    Public Property UserAddressCity As String

    Public Property UserAddressState As String

    Public Property UserAddressPostalCode As String

    Public Property UserMakeDeliverable As String

    Public Property UserOverrideCode As String

    Public Property UserSelectionMade As String

    Public Property SystemAddress1 As String

    Public Property SystemAddress2 As String

    Public Property SystemAddress3 As String

    Public Property SystemAddress4 As String

    Public Property SystemAddressCity As String

    Public Property SystemAddressState As String

    Public Property SystemAddressPostalCode As String

    Public Property SystemAddressPostalErrorCode As String

    Public Property SystemAddressPostalErrorDescr As String

    Public Property SystemAddressExceptionMessage As String

#End Region

#Region " Public Shared Methods "
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, cusAddressId As String) As String
        ' For example, address id "A1" on an object whose parent is an ICustomer gives
        ' "<guid>:<full type name>:A1:API.CustomerInfo.ICustomer".
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(AddressValidationIssue).FullName, GetAdditionalKey(BusinessObject, cusAddressId))
    End Function

    Public Shared Sub Add(oBusinessObject As IBusinessObject, UniqueKey As String, cusAddressId As String,
                          errorDescr As String, preMessage As String, oResponse As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse)
        Dim oIssue As AddressValidationIssue
        Dim bExists As Boolean
        Dim additionalKey As String

        additionalKey = AddressValidationIssue.GetAdditionalKey(oBusinessObject, cusAddressId)
        ' An entry already stored under this issue's key stops a new issue
        ' being added, and that entry is left unchanged.
        If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject, cusAddressId)) Then
            ' DirectCast throws InvalidCastException if the entry stored under this key is not an
            ' AddressValidationIssue.
            oIssue = DirectCast(oBusinessObject.ValidationIssues.Item(GetKey(oBusinessObject, cusAddressId)), AddressValidationIssue)
            bExists = True
        Else
            ' The response is read only on this path, so a Nothing response fails only when no
            ' issue exists yet.
            oIssue = New AddressValidationIssue(oBusinessObject, cusAddressId, errorDescr, preMessage, oResponse, additionalKey)
        End If
        If Not bExists Then
            oBusinessObject.ValidationIssues.Add(oIssue)
        End If

    End Sub
#End Region

#Region " Private Shared methods "
    ''' <summary>
    ''' The parent is tested for ICustomer first, so a parent that implements both interfaces gets
    ''' the ICustomer suffix. With no parent, or a parent of another type, the bare address id is
    ''' used.
    ''' </summary>
    Private Shared Function GetAdditionalKey(ByVal oBusinessObject As IBusinessObject, ByVal cusAddressId As String) As String
        Dim sAdditionalKey As String = String.Empty
        If oBusinessObject.ParentObject IsNot Nothing Then
            If TypeOf (oBusinessObject.ParentObject) Is CALNENIX.API.CustomerInfo.ICustomer Then
                sAdditionalKey = String.Format("{0}:{1}", cusAddressId, "API.CustomerInfo.ICustomer")
            ElseIf TypeOf (oBusinessObject.ParentObject) Is CALNENIX.API.CustomerInfo.ICustomerAddressDetail Then
                sAdditionalKey = String.Format("{0}:{1}", cusAddressId, "API.CustomerInfo.ICustomerAddressDetail")
            End If
        End If
        ' An empty or Nothing address id with no matching parent leaves the additional key empty
        ' or Nothing too.
        If String.IsNullOrEmpty(sAdditionalKey) Then
            sAdditionalKey = cusAddressId
        End If

        Return sAdditionalKey

    End Function
#End Region

End Class
End Namespace
