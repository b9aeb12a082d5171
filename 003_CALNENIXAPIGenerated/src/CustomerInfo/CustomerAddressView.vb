' Presents one customer address record as typed properties on top of BusinessObject. Each getter
' fetches a field by name through the inherited Getter and converts it with CType to the type that
' ICustomerAddressView declares. Objects can be built empty, from a schema, for a containing
' collection with or without a DataRow, or from serialized data, and every constructor passes its
' arguments straight to the base. ContainerType names the list class that holds these objects. The
' shared PropertyDescriptors function gives data-binding code bindable descriptors in a fixed
' order.
Imports CALNENIX.API.Core

Namespace CustomerInfo

	''' <summary>
	''' Serializable lets instances be serialized along with their base state, and the Description
	''' attribute supplies the display text that component-model tools read for this type.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Customer Address View")> _
	Public Class CustomerAddressView
		Inherits BusinessObject
		Implements CALNENIX.API.CustomerInfo.ICustomerAddressView

		#Region " constructors "

		Public Sub New()
			MyBase.New
		End Sub

		''' <summary>
		''' Passes Nothing as the row, so the object is linked to a container with no DataRow behind
		''' it; use the three-argument overload when a row already exists.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container,Nothing)
		End Sub

		''' <summary>
		''' The getters below all ask for fields by their own property names, so whatever Getter
		''' resolves against for this row must know those same names.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container,Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone, with neither container nor row passed to the
		''' base.
		''' </summary>
		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' The serializer calls this exact signature when it rebuilds an object whose base uses
		''' custom serialization, so removing it would break deserializing saved views.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region

		#Region " Shared Creation "

		#End Region

		#Region " Container Type "

		''' <summary>
		''' The returned list type comes from the Generated namespace, not this one, so renaming or
		''' moving that list class means changing this line as well.
		''' </summary>
		Overrides Public ReadOnly Property ContainerType() As Type
			Get
				Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerAddressViewList)
			End Get
		End Property

		#End Region

		#Region " Business Properties and Methods "

		' Master Customer Id
		Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.MasterCustomerId
			Get
				' From here on, each getter passes its own property name as the field key;
				' renaming a property leaves its key string unchanged, and a mistyped key only
				' fails at run time.
				Return CType(Getter("MasterCustomerId"),String)
			End Get
		End Property

		' Sub Customer Id
		Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.SubCustomerId
			Get
				' If Getter returns Nothing, CType gives 0 for Integer instead of throwing, so a
				' missing value looks the same as a stored zero; the Long, Decimal, Boolean and
				' Date getters below behave the same way with their own defaults.
				Return CType(Getter("SubCustomerId"),Integer)
			End Get
		End Property

		' Customer Address Id
		Public Overridable ReadOnly Property CustomerAddressId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.CustomerAddressId
			Get
				' CType applies the VB widening conversion rather than a strict unbox, so a field
				' held as a boxed Integer such as 42 still comes back as 42L.
				Return CType(Getter("CustomerAddressId"),Long)
			End Get
		End Property

		' Address Type Code
		Public Overridable ReadOnly Property AddressTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.AddressTypeCode
			Get
				' The cast throws InvalidCastException if the field holds a non-Nothing value that
				' does not implement ICode.
				Return CType(Getter("AddressTypeCode"),ICode)
			End Get
		End Property

		''' <summary>
		''' Reads the same AddressTypeCode field as the ICode property above, but through the Getter
		''' overload that takes True, and casts that result to String; it is neither Overridable nor
		''' part of the interface, so only code holding this class sees it.
		''' </summary>
		Public ReadOnly Property AddressTypeCodeString() As String 
			Get
				Return CType(Getter("AddressTypeCode",True),String)
			End Get
		End Property

		' Priority Sequence
		Public Overridable ReadOnly Property PrioritySeq() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PrioritySeq
			Get
				' An unset sequence reads as 0, so callers cannot tell a missing priority from one
				' stored as zero.
				Return CType(Getter("PrioritySeq"),Integer)
			End Get
		End Property

		' Label Name
		Public Overridable ReadOnly Property LabelName() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.LabelName
			Get
				' CType(Nothing, String) stays Nothing, so this and the other String getters can
				' return Nothing as well as empty text, and callers must handle both.
				Return CType(Getter("LabelName"),String)
			End Get
		End Property

		' Company Name
		Public Overridable ReadOnly Property CompanyName() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.CompanyName
			Get
				Return CType(Getter("CompanyName"),String)
			End Get
		End Property

		' AttentionLine
		Public Overridable ReadOnly Property AttentionLine() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.AttentionLine
			Get
				Return CType(Getter("AttentionLine"),String)
			End Get
		End Property

		' Personal Line
		Public Overridable ReadOnly Property PersonalLine() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PersonalLine
			Get
				Return CType(Getter("PersonalLine"),String)
			End Get
		End Property

		' Job Title
		Public Overridable ReadOnly Property JobTitle() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.JobTitle
			Get
				Return CType(Getter("JobTitle"),String)
			End Get
		End Property

		' Mail Stop
		Public Overridable ReadOnly Property MailStop() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.MailStop
			Get
				Return CType(Getter("MailStop"),String)
			End Get
		End Property

		' AddressLabel
		Public Overridable ReadOnly Property AddressLabel() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.AddressLabel
			Get
				Return CType(Getter("AddressLabel"),String)
			End Get
		End Property

		' Formatted Detail
		Public Overridable ReadOnly Property FormattedDetail() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.FormattedDetail
			Get
				Return CType(Getter("FormattedDetail"),String)
			End Get
		End Property

		' Formatted Address
		Public Overridable ReadOnly Property FormattedAddress() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.FormattedAddress
			Get
				Return CType(Getter("FormattedAddress"),String)
			End Get
		End Property

		' Accounts Payable Flag
		Public Overridable ReadOnly Property APFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.APFlag
			Get
				' A numeric field value converts by the usual VB rule: 0 gives False and any other
				' number gives True, so 1 and -1 both read as True.
				Return CType(Getter("APFlag"),Boolean)
			End Get
		End Property

		' Ship-To Flag
		Public Overridable ReadOnly Property ShipToFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.ShipToFlag
			Get
				Return CType(Getter("ShipToFlag"),Boolean)
			End Get
		End Property

		' Bill To Flag
		Public Overridable ReadOnly Property BillToFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.BillToFlag
			Get
				Return CType(Getter("BillToFlag"),Boolean)
			End Get
		End Property

		' Directory Flag
		Public Overridable ReadOnly Property DirectoryFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.DirectoryFlag
			Get
				Return CType(Getter("DirectoryFlag"),Boolean)
			End Get
		End Property

		' ConfidentialFlag
		Public Overridable ReadOnly Property ConfidentialFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.ConfidentialFlag
			Get
				Return CType(Getter("ConfidentialFlag"),Boolean)
			End Get
		End Property

		' Directory Priority
		Public Overridable ReadOnly Property DirectoryPriority() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.DirectoryPriority
			Get
				' Decimal keeps any fraction in the stored value, so 1.5 reads back as 1.5 rather
				' than being rounded the way an Integer property would round it.
				Return CType(Getter("DirectoryPriority"),Decimal)
			End Get
		End Property

		' Address Status Code
		Public Overridable ReadOnly Property AddressStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.AddressStatusCode
			Get
				Return CType(Getter("AddressStatusCode"),ICode)
			End Get
		End Property

		''' <summary>
		''' Follows the same True-overload pattern as AddressTypeCodeString, applied to the
		''' AddressStatusCode field.
		''' </summary>
		Public ReadOnly Property AddressStatusCodeString() As String 
			Get
				Return CType(Getter("AddressStatusCode",True),String)
			End Get
		End Property

		' Address Status Change Date
		Public Overridable ReadOnly Property AddressStatusChangeDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.AddressStatusChangeDate
			Get
				' A Nothing value becomes Date.MinValue, so code that checks for an unset date has
				' to compare against that default.
				Return CType(Getter("AddressStatusChangeDate"),Date)
			End Get
		End Property

		' Is Recurring Address
		Public Overridable ReadOnly Property RecurFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.RecurFlag
			Get
				Return CType(Getter("RecurFlag"),Boolean)
			End Get
		End Property

		' Seasonal Start Date
		Public Overridable ReadOnly Property SeasonalStartDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.SeasonalStartDate
			Get
				' Like AddressStatusChangeDate, an empty start date reads as Date.MinValue; the
				' start and end dates are read separately, with no link between them in this
				' class.
				Return CType(Getter("SeasonalStartDate"),Date)
			End Get
		End Property

		' Seasonal End Date
		Public Overridable ReadOnly Property SeasonalEndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.SeasonalEndDate
			Get
				Return CType(Getter("SeasonalEndDate"),Date)
			End Get
		End Property

		' One Time Use Flag
		Public Overridable ReadOnly Property OneTimeUseFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.OneTimeUseFlag
			Get
				Return CType(Getter("OneTimeUseFlag"),Boolean)
			End Get
		End Property

		' One Time Use Order Number
		Public Overridable ReadOnly Property OneTimeUseOrderNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.OneTimeUseOrderNumber
			Get
				Return CType(Getter("OneTimeUseOrderNumber"),String)
			End Get
		End Property

		' Address1
		Public Overridable ReadOnly Property Address1() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.Address1
			Get
				Return CType(Getter("Address1"),String)
			End Get
		End Property

		' Address2
		Public Overridable ReadOnly Property Address2() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.Address2
			Get
				Return CType(Getter("Address2"),String)
			End Get
		End Property

		' Address3
		Public Overridable ReadOnly Property Address3() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.Address3
			Get
				Return CType(Getter("Address3"),String)
			End Get
		End Property

		' Address4
		Public Overridable ReadOnly Property Address4() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.Address4
			Get
				Return CType(Getter("Address4"),String)
			End Get
		End Property

		' City
		Public Overridable ReadOnly Property City() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.City
			Get
				Return CType(Getter("City"),String)
			End Get
		End Property

		' State
		Public Overridable ReadOnly Property State() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.State
			Get
				Return CType(Getter("State"),String)
			End Get
		End Property

		' Postal Code
		Public Overridable ReadOnly Property PostalCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PostalCode
			Get
				Return CType(Getter("PostalCode"),String)
			End Get
		End Property

		' Country Code
		Public Overridable ReadOnly Property CountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.CountryCode
			Get
				Return CType(Getter("CountryCode"),String)
			End Get
		End Property

		' Country Description
		Public Overridable ReadOnly Property CountryDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.CountryDescription
			Get
				Return CType(Getter("CountryDescription"),String)
			End Get
		End Property

		' County
		Public Overridable ReadOnly Property County() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.County
			Get
				Return CType(Getter("County"),String)
			End Get
		End Property

		' Postal Carrier Route
		Public Overridable ReadOnly Property PostalCarrierRoute() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PostalCarrierRoute
			Get
				Return CType(Getter("PostalCarrierRoute"),String)
			End Get
		End Property

		' Postal Delivery Point
		Public Overridable ReadOnly Property PostalDeliveryPoint() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PostalDeliveryPoint
			Get
				Return CType(Getter("PostalDeliveryPoint"),String)
			End Get
		End Property

		' Postal Override Code
		Public Overridable ReadOnly Property PostalOverrideCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PostalOverrideCode
			Get
				' Both postal code properties return ICode and throw InvalidCastException on a
				' non-Nothing value of any other type, just as AddressTypeCode does.
				Return CType(Getter("PostalOverrideCode"),ICode)
			End Get
		End Property

		''' <summary>
		''' String counterpart of PostalOverrideCode, read through the True overload of Getter; it
		''' is left out of the PropertyDescriptors ordering.
		''' </summary>
		Public ReadOnly Property PostalOverrideCodeString() As String 
			Get
				Return CType(Getter("PostalOverrideCode",True),String)
			End Get
		End Property

		' Postal Error Code
		Public Overridable ReadOnly Property PostalErrorCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.PostalErrorCode
			Get
				Return CType(Getter("PostalErrorCode"),ICode)
			End Get
		End Property

		''' <summary>
		''' String counterpart of PostalErrorCode, following the same pattern and likewise left out
		''' of the descriptor ordering.
		''' </summary>
		Public ReadOnly Property PostalErrorCodeString() As String 
			Get
				Return CType(Getter("PostalErrorCode",True),String)
			End Get
		End Property

		' Congressional District
		Public Overridable ReadOnly Property CongressionalDistrict() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.CongressionalDistrict
			Get
				Return CType(Getter("CongressionalDistrict"),String)
			End Get
		End Property

		' School District
		Public Overridable ReadOnly Property SchoolDistrict() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.SchoolDistrict
			Get
				Return CType(Getter("SchoolDistrict"),String)
			End Get
		End Property

		' Commission District
		Public Overridable ReadOnly Property CommissionDistrict() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.CommissionDistrict
			Get
				Return CType(Getter("CommissionDistrict"),String)
			End Get
		End Property

		' Ward District
		Public Overridable ReadOnly Property WardDistrict() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.WardDistrict
			Get
				Return CType(Getter("WardDistrict"),String)
			End Get
		End Property

		' Assembly District
		Public Overridable ReadOnly Property AssemblyDistrict() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.AssemblyDistrict
			Get
				Return CType(Getter("AssemblyDistrict"),String)
			End Get
		End Property

		' Owner Master Customer ID
		Public Overridable ReadOnly Property OwnerMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.OwnerMasterCustomer
			Get
				Return CType(Getter("OwnerMasterCustomer"),String)
			End Get
		End Property

		' Owner Sub Customer ID
		Public Overridable ReadOnly Property OwnerSubCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.OwnerSubCustomer
			Get
				' SubCustomerId is an Integer, but the owner's sub-customer id is exposed as a
				' String, so comparing the two needs an explicit conversion.
				Return CType(Getter("OwnerSubCustomer"),String)
			End Get
		End Property

		' Customer
		Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.Customer
			Get
				' Returns the related customer typed as the interface; Customer is not among the
				' names that PropertyDescriptors orders.
				Return CType(Getter("Customer"),CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		' Web Mobile Directory
		Public Overridable Property WebMobileDirectory() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.WebMobileDirectory
			Get
				' WebMobileDirectory is the only property in this class with a setter.
				Return CType(Getter("WebMobileDirectory"),Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Writes back through the inherited Setter under the same key the getter reads, so
				' the two strings must stay identical or reads will not see writes.
				Setter("WebMobileDirectory",Value)
			End Set
		End Property

		' Formatted City State Postal
		Public Overridable ReadOnly Property FormattedCityStatePostal() As String Implements CALNENIX.API.CustomerInfo.ICustomerAddressView.FormattedCityStatePostal
			Get
				' FormattedCityStatePostal is the last name in the PropertyDescriptors ordering.
				Return CType(Getter("FormattedCityStatePostal"),String)
			End Get
		End Property


		''' <summary>
		''' Gets the describing fields for the CustomerAddressView object
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' Builds bindable descriptors in a fixed display order instead of whatever order the
			' type cache returns.
			Dim props As System.ComponentModel.PropertyDescriptorCollection

			' An upper bound of 49 gives 50 slots, indices 0 to 49, matching the fifty assignments
			' below; adding a name without raising this bound makes the new assignment throw
			' IndexOutOfRangeException.
			Dim pNames(49) As String
			' A one-element attribute array, passed to GetProperties as its filter argument.
			Dim pAttbs(0) As Attribute

			' Names follow the interface's declaration order; the *CodeString properties and
			' Customer are not in the list.
			pNames(0) = "MasterCustomerId"
			pNames(1) = "SubCustomerId"
			pNames(2) = "CustomerAddressId"
			pNames(3) = "AddressTypeCode"
			pNames(4) = "PrioritySeq"
			pNames(5) = "LabelName"
			pNames(6) = "CompanyName"
			pNames(7) = "AttentionLine"
			pNames(8) = "PersonalLine"
			pNames(9) = "JobTitle"
			pNames(10) = "MailStop"
			pNames(11) = "AddressLabel"
			pNames(12) = "FormattedDetail"
			pNames(13) = "FormattedAddress"
			pNames(14) = "APFlag"
			pNames(15) = "ShipToFlag"
			pNames(16) = "BillToFlag"
			pNames(17) = "DirectoryFlag"
			pNames(18) = "ConfidentialFlag"
			pNames(19) = "DirectoryPriority"
			pNames(20) = "AddressStatusCode"
			pNames(21) = "AddressStatusChangeDate"
			pNames(22) = "RecurFlag"
			pNames(23) = "SeasonalStartDate"
			pNames(24) = "SeasonalEndDate"
			pNames(25) = "OneTimeUseFlag"
			pNames(26) = "OneTimeUseOrderNumber"
			pNames(27) = "Address1"
			pNames(28) = "Address2"
			pNames(29) = "Address3"
			pNames(30) = "Address4"
			pNames(31) = "City"
			pNames(32) = "State"
			pNames(33) = "PostalCode"
			pNames(34) = "CountryCode"
			pNames(35) = "CountryDescription"
			pNames(36) = "County"
			pNames(37) = "PostalCarrierRoute"
			pNames(38) = "PostalDeliveryPoint"
			pNames(39) = "PostalOverrideCode"
			pNames(40) = "PostalErrorCode"
			pNames(41) = "CongressionalDistrict"
			pNames(42) = "SchoolDistrict"
			pNames(43) = "CommissionDistrict"
			pNames(44) = "WardDistrict"
			pNames(45) = "AssemblyDistrict"
			pNames(46) = "OwnerMasterCustomer"
			pNames(47) = "OwnerSubCustomer"
			pNames(48) = "WebMobileDirectory"
			pNames(49) = "FormattedCityStatePostal"
			' Bindable(True) is the only filter attribute, so the request asks only for properties
			' marked as bindable.
			pAttbs(0) = New System.ComponentModel.BindableAttribute(True)

			' Descriptors come from the type that Global.App returns for the ICustomerAddressView
			' interface, which need not be this class, so the result describes whatever type that
			' call yields.
			props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAddressView)), pAttbs)
			' Sort returns a new collection with the listed names first, in array order, followed
			' by any other descriptors in the default order; names that match no descriptor are
			' skipped. For example, a filtered set of City, Customer and MasterCustomerId comes
			' back as MasterCustomerId, City, Customer.
			Return props.Sort(pNames)

		End Function

		#End Region

	End Class

End Namespace
