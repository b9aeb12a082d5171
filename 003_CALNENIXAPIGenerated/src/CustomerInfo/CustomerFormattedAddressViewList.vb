' Holds a typed, data-bindable list of customer formatted address view objects on top of
' BusinessObjectCollection, exposed through the ICustomerFormattedAddressViewList interface.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. Loading goes through the shared Filter: the typed Fill rebuilds the
' criteria and then runs the parameterless Fill. The other members cast between IBusinessObject
' and the item interface.
Imports CALNENIX.API.Core
Imports I = CALNENIX.API

Namespace CustomerInfo
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Description("A collection of Customer Formatted Address View objects")> _
<Serializable()> _
Partial Public Class CustomerFormattedAddressViewList
	Inherits BusinessObjectCollection
	Implements I.CustomerInfo.ICustomerFormattedAddressViewList

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Protected Overrides Sub InitializeClass()
		' A name that is already set is kept; only an empty name gets the class default.
		If Me.Name.Length = 0 Then Me.Name = "CustomerFormattedAddressViewList"
		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
		Me._ListInterface = GetType(I.CustomerInfo.ICustomerFormattedAddressViewList)
		' The concrete list and item types are looked up from their interfaces rather than fixed
		' here.
		Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(I.CustomerInfo.ICustomerFormattedAddressView)
		Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
	End Sub


    Default Public Shadows ReadOnly Property Item(nIndex As Int32) As I.CustomerInfo.ICustomerFormattedAddressView Implements I.CustomerInfo.ICustomerFormattedAddressViewList.Item
		Get
               ' An out-of-range index, such as -1 or Count, returns Nothing instead of throwing.
               If nIndex >= 0 And nIndex < Me.Items.Count Then
                   Return DirectCast(MyBase.Item(nIndex), I.CustomerInfo.ICustomerFormattedAddressView)
               Else
                   Return Nothing
               End If
           End Get
    End Property

    Public Overridable Overloads Sub Fill(AddressValidationOwnerMasterCustomer As String, AddressValidationOwnerSubCustomer As String, CustomerAddressId As Long) Implements I.CustomerInfo.ICustomerFormattedAddressViewList.Fill
		' Reset clears criteria left from any earlier fill, so only the three below apply.
		Me.Filter.Reset()
		Me.Filter.Add("AddressValidationOwnerMasterCustomer", AddressValidationOwnerMasterCustomer)
		Me.Filter.Add("AddressValidationOwnerSubCustomer", AddressValidationOwnerSubCustomer)
		' The id is sent as text, so 1234 becomes "1234".
		Me.Filter.Add("CustomerAddressId", CStr(CustomerAddressId))
		Me.Fill()
	End Sub

    Public Overloads Function Add(Item As I.CustomerInfo.ICustomerFormattedAddressView) As Integer Implements I.CustomerInfo.ICustomerFormattedAddressViewList.Add
        MyBase.Add(CType(Item, IBusinessObject))
        ' The result is the item's position after the add, so adding to a list of 3 returns 3.
        Return (Me.Count - 1)
    End Function

    Public Shadows Function AddNew() As I.CustomerInfo.ICustomerFormattedAddressView Implements I.CustomerInfo.ICustomerFormattedAddressViewList.AddNew
		' The base BindingList AddNew creates the new item and appends it.
		Return DirectCast(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), I.CustomerInfo.ICustomerFormattedAddressView)
	End Function

    Public Shadows Function CreateNew() As I.CustomerInfo.ICustomerFormattedAddressView Implements I.CustomerInfo.ICustomerFormattedAddressViewList.CreateNew
		Dim obj As IBusinessObject = MyBase.BaseCreateNew()
		' The object is flagged as new before it is returned.
		obj.IsNewObjectFlag = True
		Return DirectCast(obj, I.CustomerInfo.ICustomerFormattedAddressView)
	End Function

    Public Overloads Sub Remove(Item As I.CustomerInfo.ICustomerFormattedAddressView) Implements I.CustomerInfo.ICustomerFormattedAddressViewList.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

End Class
End Namespace
