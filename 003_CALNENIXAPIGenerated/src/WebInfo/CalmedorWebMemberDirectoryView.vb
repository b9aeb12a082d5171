' Exposes one member directory entry as a read model over a data row held by the base business
' object. Each property reads a named column through the inherited Getter and converts it with
' CStr, CInt, CDec or CType. PostalCodeTrim, Distance and CompanyName also write back through
' Setter. ContainerType links instances to CalmedorWebMemberDirectoryViewList. The shared
' PropertyDescriptors function returns the bindable properties in a fixed column order for data
' binding.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace WebInfo

<Serializable, Description("Calmedor Web Member Directory View")>
Public Class CalmedorWebMemberDirectoryView : Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView

#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' Passes Nothing for the row, so an instance built with only a container starts without
		' row data.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor that hands the stored state to the base; the Serializable
	''' attribute on the class depends on this overload when the object is rebuilt from a stream.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region "Methods"

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' The base is told which collection type holds these objects, so it must stay in step
			' with the list class name.
			Return GetType(CalmedorWebMemberDirectoryViewList)
		End Get
	End Property

#End Region

	Public Overridable Overloads ReadOnly Property MasterCustomerId As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.MasterCustomerId
		Get
			Return CStr(Getter("MasterCustomerId"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property SubCustomerId As Int32 Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.SubCustomerId
		Get
			' CInt turns a Nothing result into 0, while a value that cannot be converted raises
			' InvalidCastException.
			Return CInt(Getter("SubCustomerId"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property FirstName As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.FirstName
		Get
			Return CStr(Getter("FirstName"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property LastName As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.LastName
		Get
			Return CStr(Getter("LastName"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property MiddleName As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.MiddleName
		Get
			Return CStr(Getter("MiddleName"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property PrimaryJobTitle As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PrimaryJobTitle
		Get
			Return CStr(Getter("PrimaryJobTitle"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property PrimaryPhone As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PrimaryPhone
		Get
			Return CStr(Getter("PrimaryPhone"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property PrimaryFax As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PrimaryFax
		Get
			Return CStr(Getter("PrimaryFax"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property PrimaryEmailAddress As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PrimaryEmailAddress
		Get
			Return CStr(Getter("PrimaryEmailAddress"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property PrimaryUrl As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PrimaryUrl
		Get
			Return CStr(Getter("PrimaryUrl"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property City As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.City
		Get
			Return CStr(Getter("City"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property State As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.State
		Get
			Return CStr(Getter("State"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property PostalCode As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PostalCode
		Get
			Return CStr(Getter("PostalCode"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property AddressLabel As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.AddressLabel
		Get
			Return CStr(Getter("AddressLabel"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property MemberGroup As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.MemberGroup
		Get
			Return CStr(Getter("MemberGroup"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property Description As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.Description
		Get
			Return CStr(Getter("Description"))
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property Country As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.Country
		Get
			' Returns the column as an ICode object rather than as text, and CType fails if Getter
			' yields any other type.
			Return CType(Getter("Country"), CALNENIX.API.Core.ICode)
		End Get
	End Property

	Public Overloads ReadOnly Property CountryString As String
		Get
			' Unlike Country, this property is neither Overridable nor part of the interface. It
			' reads the same Country column through the Getter overload that takes True, then
			' converts that result to String.
			Return CStr(Getter("Country", True))
		End Get
	End Property

	Public Overridable Overloads Property PostalCodeTrim As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.PostalCodeTrim
		Get
			Return CStr(Getter("PostalCodeTrim"))
		End Get
		Set(ByVal value As String)
			' Writes the value into the backing data under the column name; the getter reads the
			' same name back.
			Setter("PostalCodeTrim", value)
		End Set
	End Property

	Public Overridable Overloads Property Distance As Decimal Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.Distance
		Get
			' CDec turns a Nothing result into 0, so a missing distance reads the same as zero.
			Return CDec(Getter("Distance"))
		End Get
		Set(ByVal value As Decimal)
			Setter("Distance", value)
		End Set
	End Property

	Public Overridable Overloads Property CompanyName As String Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.CompanyName
		Get
			Return CStr(Getter("CompanyName"))
		End Get
		Set(ByVal value As String)
			Setter("CompanyName", value)
		End Set
	End Property

	Public Overridable Overloads ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.CustomerInfo
		Get
			' This is a related object rather than a plain column, and its name is absent from the
			' sort list in PropertyDescriptors.
			Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomers)
		End Get
	End Property

	Public Overridable Overloads ReadOnly Property MembershipGroupInfo As CALNENIX.API.MembershipInfo.IMembershipGroups Implements CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView.MembershipGroupInfo
		Get
			Return CType(Getter("MembershipGroupInfo"), CALNENIX.API.MembershipInfo.IMembershipGroups)
		End Get
	End Property

	''' <summary>
	''' PropertyDescriptors exposed for databinding
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim attrs As Attribute()
		Dim props As System.ComponentModel.PropertyDescriptorCollection
		' A VB upper bound of 19 gives 20 slots, indexed 0 to 19, one for each name assigned
		' below.
		Dim cols(19) As String
		' The filter array holds just one attribute, set further down.
		attrs = New Attribute(0) {}
		cols(0) = "MasterCustomerId"
		cols(1) = "SubCustomerId"
		cols(2) = "FirstName"
		cols(3) = "LastName"
		cols(4) = "MiddleName"
		cols(5) = "PrimaryJobTitle"
		cols(6) = "PrimaryPhone"
		cols(7) = "PrimaryFax"
		cols(8) = "PrimaryEmailAddress"
		cols(9) = "PrimaryUrl"
		cols(10) = "City"
		cols(11) = "State"
		cols(12) = "PostalCode"
		cols(13) = "AddressLabel"
		cols(14) = "MemberGroup"
		cols(15) = "Description"
		' Listed by the column name Country, so the ICode property takes this slot in the order;
		' CountryString is not named.
		cols(16) = "Country"
		cols(17) = "PostalCodeTrim"
		cols(18) = "Distance"
		cols(19) = "CompanyName"
		' Only properties that match BindableAttribute(True) pass the filter, keeping descriptors
		' that are not marked bindable out of data binding.
		attrs(0) = New BindableAttribute(True)
		' The property list comes from the type resolved for the interface through the shared type
		' cache rather than from this class directly.
		props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView)), attrs)
		' Sort with a name array places the listed descriptors first in array order and the
		' remaining ones after them in default order. For example, CustomerInfo would follow
		' CompanyName if it passes the filter. The original collection stays unchanged.
		Return props.Sort(cols)
	End Function

End Class

End Namespace
