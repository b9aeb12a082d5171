' Exposes one row of a customer and segment view as typed properties for data binding. Each
' property reads the column of the same name through the base class Getter(Of T), and the writable
' ones store values through Setter under that same name. The constructors pass a container, row,
' schema or serialization data straight to BusinessObject. CountryCodeString puts a text face on
' the ICode-valued CountryCode. PropertyDescriptors returns the bindable properties of the
' interface's concrete type in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.Data
Imports CALNENIX.API.Interfaces


Namespace WebInfo

	''' <summary>
	''' Together with the SerializationInfo constructor further down, this attribute lets .NET
	''' serialization save the object and rebuild it through the base class.
	''' </summary>
	<System.Serializable()>
	<System.ComponentModel.Description("Web Seg Product Others Info View")>
	Public Class WebSegProductOthersInfoView

		Inherits BusinessObject
		Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView

#Region " Constructors "
		''' <summary>
		''' Parameterless constructor; all setup is left to BusinessObject.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Nothing is cast to DataRow so the compiler can tell which base constructor to call;
			' a bare Nothing could match several overloads. The base constructor receives the
			' container with no row.
			MyBase.New(Container, CType(Nothing, DataRow))
		End Sub

		''' <summary>
		''' Ties the object to an existing DataRow held by the given container.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the object from a schema alone, with no container or row passed in.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor used by the serializer; it hands info and context to the
		''' base class unchanged.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region 'Constructors

		''' <summary>
		''' Names the list type that groups objects of this class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(WebSegProductOthersInfoViewList)
			End Get
		End Property


		''' <summary>
		''' This property and those below it up to SegmentDescription are read-only. This class
		''' gives no way to set their values; they come only from the underlying column through
		''' Getter.
		''' </summary>
		Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.MasterCustomerId
			Get
				Return Getter(Of String)("MasterCustomerId")
			End Get
		End Property

		Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.SubCustomerId
			Get
				' Integer typed; converting the stored column value is left to Getter(Of Integer).
				Return Getter(Of Integer)("SubCustomerId")
			End Get
		End Property

		Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.OrganizationId
			Get
				Return Getter(Of String)("OrganizationId")
			End Get
		End Property

		Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.OrganizationUnitId
			Get
				Return Getter(Of String)("OrganizationUnitId")
			End Get
		End Property

		Public Overridable ReadOnly Property LabelName() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.LabelName
			Get
				Return Getter(Of String)("LabelName")
			End Get
		End Property

		Public Overridable ReadOnly Property SearchName() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.SearchName
			Get
				Return Getter(Of String)("SearchName")
			End Get
		End Property

		Public Overridable ReadOnly Property PrimaryPhone() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.PrimaryPhone
			Get
				Return Getter(Of String)("PrimaryPhone")
			End Get
		End Property

		Public Overridable ReadOnly Property PrimaryFax() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.PrimaryFax
			Get
				Return Getter(Of String)("PrimaryFax")
			End Get
		End Property

		Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.PrimaryEmailAddress
			Get
				Return Getter(Of String)("PrimaryEmailAddress")
			End Get
		End Property

		Public Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.AllowEmailFlag
			Get
				' Boolean flag; how an empty column becomes True or False depends on Getter(Of
				' Boolean).
				Return Getter(Of Boolean)("AllowEmailFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.PublishPrimaryEmailFlag
			Get
				Return Getter(Of Boolean)("PublishPrimaryEmailFlag")
			End Get
		End Property

		Public Overridable ReadOnly Property CompanyName() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.CompanyName
			Get
				Return Getter(Of String)("CompanyName")
			End Get
		End Property

		Public Overridable ReadOnly Property JobTitle() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.JobTitle
			Get
				Return Getter(Of String)("JobTitle")
			End Get
		End Property

		Public Overridable ReadOnly Property Address1() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.Address1
			Get
				Return Getter(Of String)("Address1")
			End Get
		End Property

		Public Overridable ReadOnly Property Address2() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.Address2
			Get
				Return Getter(Of String)("Address2")
			End Get
		End Property

		Public Overridable ReadOnly Property Address3() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.Address3
			Get
				Return Getter(Of String)("Address3")
			End Get
		End Property

		Public Overridable ReadOnly Property Address4() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.Address4
			Get
				Return Getter(Of String)("Address4")
			End Get
		End Property

		Public Overridable ReadOnly Property City() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.City
			Get
				Return Getter(Of String)("City")
			End Get
		End Property

		Public Overridable ReadOnly Property State() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.State
			Get
				Return Getter(Of String)("State")
			End Get
		End Property

		Public Overridable ReadOnly Property PostalCode() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.PostalCode
			Get
				Return Getter(Of String)("PostalCode")
			End Get
		End Property

		Public Overridable ReadOnly Property FormattedAddress() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.FormattedAddress
			Get
				Return Getter(Of String)("FormattedAddress")
			End Get
		End Property

		Public Overridable ReadOnly Property OrderDate() As Date Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.OrderDate
			Get
				' Returned as Date, a value type, so the property cannot hand back Nothing as a
				' reference; how an empty column is treated depends on Getter.
				Return Getter(Of Date)("OrderDate")
			End Get
		End Property

		Public Overridable ReadOnly Property ShortName() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.ShortName
			Get
				Return Getter(Of String)("ShortName")
			End Get
		End Property

		Public Overridable ReadOnly Property SegmentRuleCode() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.SegmentRuleCode
			Get
				Return Getter(Of String)("SegmentRuleCode")
			End Get
		End Property

		Public Overridable ReadOnly Property SegmentQualifier1() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.SegmentQualifier1
			Get
				Return Getter(Of String)("SegmentQualifier1")
			End Get
		End Property

		Public Overridable ReadOnly Property SegmentQualifier2() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.SegmentQualifier2
			Get
				Return Getter(Of String)("SegmentQualifier2")
			End Get
		End Property

		Public Overridable ReadOnly Property SegmentDescription() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.SegmentDescription
			Get
				Return Getter(Of String)("SegmentDescription")
			End Get
		End Property

		''' <summary>
		''' Writable. Setter stores the value under the same column name the getter reads, so a new
		''' value is visible on the next read.
		''' </summary>
		Public Overridable Property CustomerId() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.CustomerId
			Get
				Return Getter(Of String)("CustomerId")
			End Get
			Set(ByVal Value As String)
				Setter("CustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Read and written as an ICode object rather than plain text.
		''' </summary>
		Public Overridable Property CountryCode() As ICode Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.CountryCode
			Get
				Return CType(Getter(Of ICode)("CountryCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("CountryCode", Value)
			End Set
		End Property

		''' <summary>
		''' Not part of the interface and not Overridable. The getter calls the two-argument Getter
		''' overload with True to get the CountryCode column as a String.
		''' </summary>
		Public Property CountryCodeString() As String
			Get
				Return Getter(Of String)("CountryCode", True)
			End Get
			Set(ByVal Value As String)
				' Reaches the code list from the current CountryCode object, so CountryCode must
				' already return an object. It then picks the entry keyed by Value, turns it into
				' a code object and assigns it through CountryCode, which stores it with Setter.
				CountryCode = CountryCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property Rank() As String Implements CALNENIX.API.WebInfo.IWebSegProductOthersInfoView.Rank
			Get
				Return Getter(Of String)("Rank")
			End Get
			Set(ByVal Value As String)
				' Stores the new Rank text under the "Rank" column through Setter.
				Setter("Rank", Value)
			End Set
		End Property

#Region " Methods "
		''' <summary>
		''' Builds the descriptor set that binding controls use to find this type's columns, in a
		''' fixed display order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Names(29) declares 30 slots, indexed 0 to 29, one for each interface property.
			' Adding a property means raising this bound and adding a name. CountryCodeString is
			' not in the list.
			Dim Names(29) As String
			Names(0) = "MasterCustomerId"
			Names(1) = "SubCustomerId"
			Names(2) = "OrganizationId"
			Names(3) = "OrganizationUnitId"
			Names(4) = "LabelName"
			Names(5) = "SearchName"
			Names(6) = "PrimaryPhone"
			Names(7) = "PrimaryFax"
			Names(8) = "PrimaryEmailAddress"
			Names(9) = "AllowEmailFlag"
			Names(10) = "PublishPrimaryEmailFlag"
			Names(11) = "CompanyName"
			Names(12) = "JobTitle"
			Names(13) = "Address1"
			Names(14) = "Address2"
			Names(15) = "Address3"
			Names(16) = "Address4"
			Names(17) = "City"
			Names(18) = "State"
			Names(19) = "PostalCode"
			Names(20) = "FormattedAddress"
			Names(21) = "OrderDate"
			Names(22) = "ShortName"
			Names(23) = "SegmentRuleCode"
			Names(24) = "SegmentQualifier1"
			Names(25) = "SegmentQualifier2"
			Names(26) = "SegmentDescription"
			Names(27) = "CustomerId"
			Names(28) = "CountryCode"
			Names(29) = "Rank"
			' A single BindableAttribute(True) is passed to GetProperties as the attribute filter.
			Dim Attributes(0) As System.Attribute
			Attributes(0) = New System.ComponentModel.BindableAttribute(True)

			' Resolves the concrete type for the interface through App.GetAPITypeForInterface,
			' reads its properties through App.TypeCache, then sorts the collection so the named
			' properties appear in the order of Names.
			Return (Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSegProductOthersInfoView)), Attributes)).Sort(Names)
		End Function
#End Region 'Methods

	End Class 'WebSegProductOthersInfoView
End Namespace
