Imports System.ComponentModel

Namespace AbstractInfo
''' <summary>
''' Serializable covers only this class's own declaration. The Description text is what
''' TypeDescriptor reports as the type's description.
''' </summary>
<Global.System.Serializable(), System.ComponentModel.Description("Abstract Submission Author")>
Public Class AbstractSubmissionAuthor
	Inherits Global.CALNENIX.API.Core.BusinessObject
	Implements Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor

#Region " Constructors "
	''' <summary>
	''' Constructor for a new AbstractSubmissionAuthor object
	''' </summary>
	Public Sub New()
		' Every constructor only forwards to the matching BusinessObject constructor. This one
		' passes no container, row or schema.
		MyBase.New()
	End Sub
	''' <summary>
	''' Constructor for a new AbstractSubmissionAuthor object
	''' </summary>
	Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
		' The container given here is the collection this object belongs to; ContainerType names
		' AbstractSubmissionAuthors as that collection class.
		MyBase.new(Container)
	End Sub
	''' <summary>
	''' Constructor for a new AbstractSubmissionAuthor object with the given data values
	''' </summary>
	Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
		' Row supplies the initial data values. No column is read in this class, so all field
		' access goes through Getter and Setter in the base class.
		MyBase.New(Container, Row)
	End Sub
	''' <summary>
	''' Constructor for a new AbstractSubmissionAuthor object with the given Schema
	''' </summary>
	Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
		MyBase.new(Schema)
	End Sub
	''' <summary>
	''' Serialization
	''' </summary>
	Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
		' Deserialization with SerializationInfo looks up this exact constructor on the runtime
		' type. Visual Basic constructors are not inherited, so this class needs its own copy for
		' its instances to deserialize.
		MyBase.new(info, context)
	End Sub
#End Region

	''' <summary>
	''' The type of the associated Container.  AbstractSubmissionAuthor objects are stored in AbstractSubmissionAuthors
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Global.System.Type
		Get
			' Returns a Type rather than a collection instance, so nothing is created here. Keep
			' it naming the class that stores AbstractSubmissionAuthor objects.
			Return GetType(AbstractSubmissionAuthors)
		End Get
	End Property

	' ** Class specific information properties **


	''' <summary>
	''' System assigned key
	''' </summary>
	Public Overridable Property AbstractSubmissionAuthorId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AbstractSubmissionAuthorId
		Get
			' Each key string must match the name Getter and Setter use, and a misspelled key only
			' shows up at run time. If Getter returns Nothing, CType turns it into 0 for Long and
			' Integer fields.
			Return CType(Getter("AbstractSubmissionAuthorId"), Long)
		End Get
		Set(Value As Long)
		Setter("AbstractSubmissionAuthorId", Value)
		End Set
	End Property
	''' <summary>
	''' Abstract Submission Id -- FK to Abstract Submission (inherited lookup)
	''' </summary>
	Public Overridable Property AbstractSubmissionId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AbstractSubmissionId
		Get
			Return CType(Getter("AbstractSubmissionId"), Long)
		End Get
		Set(Value As Long)
		Setter("AbstractSubmissionId", Value)
		End Set
	End Property
	''' <summary>
	''' MasterCustomerId of Customer
	''' </summary>
	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.MasterCustomerId
		Get
			' CType keeps Nothing as Nothing for String fields, so a missing name, id or address
			' line arrives as Nothing, not as an empty string.
			Return CType(Getter("MasterCustomerId"), String)
		End Get
		Set(Value As String)
		Setter("MasterCustomerId", Value)
		End Set
	End Property
	''' <summary>
	''' SubCustomerId  of Abstract Submission Author
	''' </summary>
	Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
		Set(Value As Integer)
		Setter("SubCustomerId", Value)
		End Set
	End Property
	''' <summary>
	''' Author Role Code of Abstract Submission Product
	''' </summary>
	Public Overridable Property AuthorRoleCode() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AuthorRoleCode
		Get
			Return CType(Getter("AuthorRoleCode"), Global.CALNENIX.API.Core.ICode)
		End Get
		Set(Value As Global.CALNENIX.API.Core.ICode)
		Setter("AuthorRoleCode", Value)
		End Set
	End Property
	''' <summary>
	''' This String companion reads the same "AuthorRoleCode" field as AuthorRoleCode. The True
	''' argument asks Getter for the string form of the code. The member is neither Overridable nor
	''' part of IAbstractSubmissionAuthor, and it is not in the PropertyDescriptors order list.
	''' </summary>
	Public Property AuthorRoleCodeString() As String
		Get
			Return CType(Getter("AuthorRoleCode", True), String)
		End Get
		Set
			' Value is resolved through List on the code object that AuthorRoleCode currently
			' returns. The result is then assigned through the ICode property, so both views write
			' one field.
			Me.AuthorRoleCode = AuthorRoleCode.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Sequence of abstract author
	''' </summary>
	Public Overridable Property AuthorSequence() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AuthorSequence
		Get
			Return CType(Getter("AuthorSequence"), Integer)
		End Get
		Set(Value As Integer)
		Setter("AuthorSequence", Value)
		End Set
	End Property
	''' <summary>
	''' Flag indicating that the author is the corresponding author
	''' </summary>
	Public Overridable Property CorrespondingAuthorFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CorrespondingAuthorFlag
		Get
			' If Getter returns Nothing, CType gives False, so an unset flag reads the same as a
			' cleared one. The same holds for every Boolean flag below.
			Return CType(Getter("CorrespondingAuthorFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("CorrespondingAuthorFlag", Value)
		End Set
	End Property
	''' <summary>
	''' Flag indicating that the author is the presenting author
	''' </summary>
	Public Overridable Property PresentingAuthorFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.PresentingAuthorFlag
		Get
			Return CType(Getter("PresentingAuthorFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("PresentingAuthorFlag", Value)
		End Set
	End Property
	''' <summary>
	''' Flag indicating that the author is the primary author
	''' </summary>
	Public Overridable Property PrimaryAuthorFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.PrimaryAuthorFlag
		Get
			Return CType(Getter("PrimaryAuthorFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("PrimaryAuthorFlag", Value)
		End Set
	End Property
	''' <summary>
	''' Flag indicating that the author is a member
	''' </summary>
	Public Overridable Property MemberFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.MemberFlag
		Get
			Return CType(Getter("MemberFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("MemberFlag", Value)
		End Set
	End Property
	''' <summary>
	''' Flag indicating that the authors disclosure form has been received
	''' </summary>
	Public Overridable Property DisclosureReceivedFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.DisclosureReceivedFlag
		Get
			Return CType(Getter("DisclosureReceivedFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("DisclosureReceivedFlag", Value)
		End Set
	End Property
	''' <summary>
	''' First name.
	''' </summary>
	Public Overridable Property FirstName() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.FirstName
		Get
			Return CType(Getter("FirstName"), String)
		End Get
		Set(Value As String)
		Setter("FirstName", Value)
		End Set
	End Property
	''' <summary>
	''' The middle name (initial).
	''' </summary>
	Public Overridable Property MiddleName() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.MiddleName
		Get
			Return CType(Getter("MiddleName"), String)
		End Get
		Set(Value As String)
		Setter("MiddleName", Value)
		End Set
	End Property
	''' <summary>
	''' The last name.
	''' </summary>
	Public Overridable Property LastName() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.LastName
		Get
			Return CType(Getter("LastName"), String)
		End Get
		Set(Value As String)
		Setter("LastName", Value)
		End Set
	End Property
	''' <summary>
	''' Name credentials.
	''' </summary>
	Public Overridable Property NameCredentials() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.NameCredentials
		Get
			Return CType(Getter("NameCredentials"), String)
		End Get
		Set(Value As String)
		Setter("NameCredentials", Value)
		End Set
	End Property
	''' <summary>
	''' Formal Salutation
	''' </summary>
	Public Overridable Property FormalSalutation() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.FormalSalutation
		Get
			Return CType(Getter("FormalSalutation"), String)
		End Get
		Set(Value As String)
		Setter("FormalSalutation", Value)
		End Set
	End Property
	''' <summary>
	''' Informal Salutation
	''' </summary>
	Public Overridable Property InformalSalutation() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.InformalSalutation
		Get
			Return CType(Getter("InformalSalutation"), String)
		End Get
		Set(Value As String)
		Setter("InformalSalutation", Value)
		End Set
	End Property
	''' <summary>
	''' Search_name by which the customer is selected.
	''' </summary>
	Public Overridable Property SearchName() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.SearchName
		Get
			Return CType(Getter("SearchName"), String)
		End Get
		Set(Value As String)
		Setter("SearchName", Value)
		End Set
	End Property
	''' <summary>
	''' Name used for mailing label so a couple is named in single label record
	''' </summary>
	Public Overridable Property LabelName() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.LabelName
		Get
			Return CType(Getter("LabelName"), String)
		End Get
		Set(Value As String)
		Setter("LabelName", Value)
		End Set
	End Property
	''' <summary>
	''' Unique Id (customer address detail Id) of the Address
	''' </summary>
	Public Overridable Property CustomerAddressId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CustomerAddressId
		Get
			Return CType(Getter("CustomerAddressId"), Long)
		End Get
		Set(Value As Long)
		Setter("CustomerAddressId", Value)
		End Set
	End Property
	''' <summary>
	''' Address type code of the abstract author (as of June 2017, this will only be H(ome) or E(mployer))
	''' </summary>
	Public Overridable Property AddressTypeCode() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AddressTypeCode
		Get
			Return CType(Getter("AddressTypeCode"), Global.CALNENIX.API.Core.ICode)
		End Get
		Set(Value As Global.CALNENIX.API.Core.ICode)
		Setter("AddressTypeCode", Value)
		End Set
	End Property
	''' <summary>
	''' Same two-view pattern as AuthorRoleCodeString, here over the AddressTypeCode field.
	''' </summary>
	Public Property AddressTypeCodeString() As String
		Get
			Return CType(Getter("AddressTypeCode", True), String)
		End Get
		Set
			' The new code comes from the List of the code object AddressTypeCode currently holds.
			Me.AddressTypeCode = AddressTypeCode.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Company Institution Name
	''' </summary>
	Public Overridable Property CompanyInstitutionName() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CompanyInstitutionName
		Get
			Return CType(Getter("CompanyInstitutionName"), String)
		End Get
		Set(Value As String)
		Setter("CompanyInstitutionName", Value)
		End Set
	End Property
	''' <summary>
	''' Department
	''' </summary>
	Public Overridable Property Department() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Department
		Get
			Return CType(Getter("Department"), String)
		End Get
		Set(Value As String)
		Setter("Department", Value)
		End Set
	End Property
	''' <summary>
	''' Address line 1 of the Address
	''' </summary>
	Public Overridable Property Address1() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Address1
		Get
			Return CType(Getter("Address1"), String)
		End Get
		Set(Value As String)
		Setter("Address1", Value)
		End Set
	End Property
	''' <summary>
	''' Address line 2 of the Address
	''' </summary>
	Public Overridable Property Address2() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Address2
		Get
			Return CType(Getter("Address2"), String)
		End Get
		Set(Value As String)
		Setter("Address2", Value)
		End Set
	End Property
	''' <summary>
	''' Address line 3 of the Address
	''' </summary>
	Public Overridable Property Address3() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Address3
		Get
			Return CType(Getter("Address3"), String)
		End Get
		Set(Value As String)
		Setter("Address3", Value)
		End Set
	End Property
	''' <summary>
	''' Address line 4 of the Address
	''' </summary>
	Public Overridable Property Address4() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Address4
		Get
			Return CType(Getter("Address4"), String)
		End Get
		Set(Value As String)
		Setter("Address4", Value)
		End Set
	End Property
	''' <summary>
	''' City of the Address
	''' </summary>
	Public Overridable Property City() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.City
		Get
			Return CType(Getter("City"), String)
		End Get
		Set(Value As String)
		Setter("City", Value)
		End Set
	End Property
	''' <summary>
	''' State (US/Canada only) of the Address
	''' </summary>
	Public Overridable Property State() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.State
		Get
			Return CType(Getter("State"), String)
		End Get
		Set(Value As String)
		Setter("State", Value)
		End Set
	End Property
	''' <summary>
	''' Postal code (zip code or postal code) of the Address
	''' </summary>
	Public Overridable Property PostalCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.PostalCode
		Get
			Return CType(Getter("PostalCode"), String)
		End Get
		Set(Value As String)
		Setter("PostalCode", Value)
		End Set
	End Property
	''' <summary>
	''' Confidential Address Flag Indicates that the address is confidential (and thus should be hidden from customers without admin access)
	''' </summary>
	Public Overridable Property ConfidentialAddressFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.ConfidentialAddressFlag
		Get
			Return CType(Getter("ConfidentialAddressFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("ConfidentialAddressFlag", Value)
		End Set
	End Property
	''' <summary>
	''' Email Address where the customer receives email
	''' </summary>
	Public Overridable Property EmailAddress() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.EmailAddress
		Get
			Return CType(Getter("EmailAddress"), String)
		End Get
		Set(Value As String)
		Setter("EmailAddress", Value)
		End Set
	End Property
	''' <summary>
	''' Phone Number where the customer can be reached by telephone
	''' </summary>
	Public Overridable Property Phone() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Phone
		Get
			Return CType(Getter("Phone"), String)
		End Get
		Set(Value As String)
		Setter("Phone", Value)
		End Set
	End Property
	''' <summary>
	''' Fax Number where the customer can be faxed
	''' </summary>
	Public Overridable Property Fax() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.Fax
		Get
			Return CType(Getter("Fax"), String)
		End Get
		Set(Value As String)
		Setter("Fax", Value)
		End Set
	End Property
	''' <summary>
	''' Flag to indicate the customer's phone, fax, and email can be published in the directory
	''' </summary>
	Public Overridable Property CanPublishPhoneFaxEmailFlag() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CanPublishPhoneFaxEmailFlag
		Get
			Return CType(Getter("CanPublishPhoneFaxEmailFlag"), Boolean)
		End Get
		Set(Value As Boolean)
		Setter("CanPublishPhoneFaxEmailFlag", Value)
		End Set
	End Property
	''' <summary>
	''' System entered date this row was added
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AddedOn
		Get
			' The audit fields and ConcurrencyId have no setter in this class, so their values
			' come only from the data behind Getter. A Nothing from Getter reads as Date.MinValue
			' for the two dates.
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property
	''' <summary>
	''' System entered user name of user who added this row
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property
	''' <summary>
	''' System entered date this row was changed
	''' </summary>
	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property
	''' <summary>
	''' System entered user name of user who changed this row
	''' </summary>
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property
	''' <summary>
	''' Concurrency Control Field
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	' ** Class specific relational properties **
	''' <summary>
	''' Customer (customer info is inherited lookup)
	''' </summary>
	Public Overridable ReadOnly Property CustomerInfo() As Global.CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CustomerInfo
		Get
			' The relational properties below return linked records or child collections through
			' the same Getter. None of them has a setter here, and none is in the
			' PropertyDescriptors order list.
			Return CType(Getter("CustomerInfo"), Global.CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property
	Public Overridable ReadOnly Property AbstractSubmissionInfo() As Global.CALNENIX.API.AbstractInfo.IAbstractSubmission Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AbstractSubmissionInfo
		Get
			Return CType(Getter("AbstractSubmissionInfo"), Global.CALNENIX.API.AbstractInfo.IAbstractSubmission)
		End Get
	End Property
	''' <summary>
	''' Child Address (child address is inherted lookup)
	''' </summary>
	Public Overridable ReadOnly Property CustomerAddressDetailInfo() As Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CustomerAddressDetailInfo
		Get
			Return CType(Getter("CustomerAddressDetailInfo"), Global.CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
		End Get
	End Property
	''' <summary>
	''' Prefix of name (inherited from customer)
	''' </summary>
	Public Overridable Property NamePrefix() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.NamePrefix
		Get
			Return CType(Getter("NamePrefix"), Global.CALNENIX.API.Core.ICode)
		End Get
		Set(Value As Global.CALNENIX.API.Core.ICode)
		Setter("NamePrefix", Value)
		End Set
	End Property
	''' <summary>
	''' NamePrefixString, NameSuffixString and CountryCodeString follow the AuthorRoleCodeString
	''' pattern. Each is a string view over the matching ICode field, and each setter looks up Value
	''' through the code currently held.
	''' </summary>
	Public Property NamePrefixString() As String
		Get
			Return CType(Getter("NamePrefix", True), String)
		End Get
		Set
			Me.NamePrefix = NamePrefix.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Suffix of name (inherited from customer)
	''' </summary>
	Public Overridable Property NameSuffix() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.NameSuffix
		Get
			Return CType(Getter("NameSuffix"), Global.CALNENIX.API.Core.ICode)
		End Get
		Set(Value As Global.CALNENIX.API.Core.ICode)
		Setter("NameSuffix", Value)
		End Set
	End Property
	Public Property NameSuffixString() As String
		Get
			Return CType(Getter("NameSuffix", True), String)
		End Get
		Set
			Me.NameSuffix = NameSuffix.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Country Code of Abstract Submission Author (FK to Application Country)
	''' </summary>
	Public Overridable Property CountryCode() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CountryCode
		Get
			Return CType(Getter("CountryCode"), Global.CALNENIX.API.Core.ICode)
		End Get
		Set(Value As Global.CALNENIX.API.Core.ICode)
		Setter("CountryCode", Value)
		End Set
	End Property
	Public Property CountryCodeString() As String
		Get
			Return CType(Getter("CountryCode", True), String)
		End Get
		Set
			Me.CountryCode = CountryCode.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Country (inherited lookup).
	''' </summary>
	Public Overridable ReadOnly Property CountryInfo() As Global.CALNENIX.API.ApplicationInfo.IApplicationCountry Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CountryInfo
		Get
			Return CType(Getter("CountryInfo"), Global.CALNENIX.API.ApplicationInfo.IApplicationCountry)
		End Get
	End Property
	''' <summary>
	''' State (inherited lookup).
	''' </summary>
	Public Overridable ReadOnly Property StateInfo() As Global.CALNENIX.API.ApplicationInfo.IApplicationState Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.StateInfo
		Get
			Return CType(Getter("StateInfo"), Global.CALNENIX.API.ApplicationInfo.IApplicationState)
		End Get
	End Property
	''' <summary>
	''' Postal code (inherited lookup).
	''' </summary>
	Public Overridable ReadOnly Property PostalCodeInfo() As Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.PostalCodeInfo
		Get
			Return CType(Getter("PostalCodeInfo"), Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
		End Get
	End Property
	''' <summary>
	''' City (inherited lookup).
	''' </summary>
	Public Overridable ReadOnly Property CityInfo() As Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.CityInfo
		Get
			' CityInfo and PostalCodeInfo share the IApplicationPostalCodes type but read separate
			' fields, "CityInfo" and "PostalCodeInfo".
			Return CType(Getter("CityInfo"), Global.CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
		End Get
	End Property
	''' <summary>
	''' Abstract Submission Author Disclosures (Child collection).
	''' </summary>
	Public Overridable ReadOnly Property AbstractSubmissionAuthorDisclosures() As Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AbstractSubmissionAuthorDisclosures
		Get
			Return CType(Getter("AbstractSubmissionAuthorDisclosures"), Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures)
		End Get
	End Property
	''' <summary>
	''' Product Related Customers (Child Collection)
	''' </summary>
	Public Overridable ReadOnly Property ProductRelatedCustomers() As Global.CALNENIX.API.ProductInfo.IProductRelatedCustomers Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.ProductRelatedCustomers
		Get
			Return CType(Getter("ProductRelatedCustomers"), Global.CALNENIX.API.ProductInfo.IProductRelatedCustomers)
		End Get
	End Property
	''' <summary>
	''' Customer Activities (Child Collection) - This Exists to trigger activities for customers that are employers but not authors
	''' </summary>
	Public Overridable ReadOnly Property AuthorCustomerActivities() As Global.CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.AuthorCustomerActivities
		Get
			Return CType(Getter("AuthorCustomerActivities"), Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
		End Get
	End Property
	''' <summary>
	''' Employer Master Customer Id of the Customer
	''' </summary>
	Public Overridable ReadOnly Property EmployerMasterCustomerId() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.EmployerMasterCustomerId
		Get
			' EmployerMasterCustomerId and EmployerSubCustomerId have no setter here, yet both are
			' in the order list for grids.
			Return CType(Getter("EmployerMasterCustomerId"), String)
		End Get
	End Property
	''' <summary>
	''' Employer Sub Customer Id  of the Customer
	''' </summary>
	Public Overridable ReadOnly Property EmployerSubCustomerId() As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor.EmployerSubCustomerId
		Get
			Return CType(Getter("EmployerSubCustomerId"), Integer)
		End Get
	End Property

#Region "Declarations"

	''' <summary>
	''' Retrieve the <see cref="PropertyDescriptorCollection"/> that describes the <see cref="AbstractSubmissionAuthor"/> object.
	''' </summary>
	''' <returns>The <see cref="PropertyDescriptorCollection"/> object.</returns>
	''' <remarks>The order in which the properties are added to parameter <paramref name="Order"/> determines
	''' the order in which the properties appear in UI controls (grids and/or wizards).
	''' By default, if no order is specified (if the order list is empty), the properties will appear in the order in which they are declared in code.
	''' Adding a property to parameter <paramref name="Order"/> guarantees that the property will be included in the <see cref="PropertyDescriptorCollection"/>.
	''' When you add a property to parameter <paramref name="Order"/>, you can indicate whether the property appears by default
	''' in the grid (<paramref name="IncludeInGrid"/> = True or False) and whether this property can be modified within the grid (<paramref name="ReadOnlyGrid"/> = True or False).
	''' The next parameter, <paramref name="IncludeInWizard"/>, determines whether the property is included in wizards.
	''' Set this parameter to True if the property is required for the wizard.
	''' Optional parameter <paramref name="Order"/> lists the field keys that will be included in the <see cref="PropertyDescriptorCollection"/>;
	''' if Order is omitted, all the properties defined in the object interface will be included in the <see cref="PropertyDescriptorCollection"/>,
	''' but the order will be random.</remarks>
	Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Shared, so the list is rebuilt on every call and does not depend on any instance.
		Dim attrs() As Global.System.Attribute
		Dim col2 As PropertyDescriptorCollection
		' Total must equal the number of Order lines below, which is 45. The names fill indexes 0
		' through 44, and ctr ends at 45. Adding a name without raising Total throws
		' IndexOutOfRangeException on the new line. Removing one leaves a Nothing entry at the
		' end.
		Dim Total As Integer = 45
		' Visual Basic array bounds are upper bounds, so Total - 1 gives exactly Total slots.
		Dim Order(Total - 1) As String
		Dim ctr As Integer = 0

		' One slot, filled with BindableAttribute(True) just before the lookup.
		ReDim attrs(0)
		' These are property names, not column names. They follow declaration order except where
		' noted below.
		Order(ctr) = "AbstractSubmissionAuthorId" : ctr += 1
		Order(ctr) = "AbstractSubmissionId" : ctr += 1
		Order(ctr) = "MasterCustomerId" : ctr += 1
		Order(ctr) = "SubCustomerId" : ctr += 1
		Order(ctr) = "AuthorRoleCode" : ctr += 1
		Order(ctr) = "AuthorSequence" : ctr += 1
		Order(ctr) = "CorrespondingAuthorFlag" : ctr += 1
		Order(ctr) = "PresentingAuthorFlag" : ctr += 1
		Order(ctr) = "PrimaryAuthorFlag" : ctr += 1
		Order(ctr) = "MemberFlag" : ctr += 1
		Order(ctr) = "DisclosureReceivedFlag" : ctr += 1
		Order(ctr) = "FirstName" : ctr += 1
		Order(ctr) = "MiddleName" : ctr += 1
		Order(ctr) = "LastName" : ctr += 1
		Order(ctr) = "NameCredentials" : ctr += 1
		Order(ctr) = "FormalSalutation" : ctr += 1
		Order(ctr) = "InformalSalutation" : ctr += 1
		Order(ctr) = "SearchName" : ctr += 1
		Order(ctr) = "LabelName" : ctr += 1
		Order(ctr) = "CustomerAddressId" : ctr += 1
		Order(ctr) = "AddressTypeCode" : ctr += 1
		Order(ctr) = "CompanyInstitutionName" : ctr += 1
		Order(ctr) = "Department" : ctr += 1
		Order(ctr) = "Address1" : ctr += 1
		Order(ctr) = "Address2" : ctr += 1
		Order(ctr) = "Address3" : ctr += 1
		Order(ctr) = "Address4" : ctr += 1
		Order(ctr) = "City" : ctr += 1
		Order(ctr) = "State" : ctr += 1
		Order(ctr) = "PostalCode" : ctr += 1
		Order(ctr) = "ConfidentialAddressFlag" : ctr += 1
		Order(ctr) = "EmailAddress" : ctr += 1
		Order(ctr) = "Phone" : ctr += 1
		Order(ctr) = "Fax" : ctr += 1
		Order(ctr) = "CanPublishPhoneFaxEmailFlag" : ctr += 1
		Order(ctr) = "AddedOn" : ctr += 1
		Order(ctr) = "AddedBy" : ctr += 1
		Order(ctr) = "ChangedOn" : ctr += 1
		Order(ctr) = "ChangedBy" : ctr += 1
		Order(ctr) = "ConcurrencyId" : ctr += 1
		' NamePrefix, NameSuffix and CountryCode are declared among the relational properties but
		' listed after the audit fields, so they come after ConcurrencyId in grids.
		Order(ctr) = "NamePrefix" : ctr += 1
		Order(ctr) = "NameSuffix" : ctr += 1
		Order(ctr) = "CountryCode" : ctr += 1
		Order(ctr) = "EmployerMasterCustomerId" : ctr += 1
		Order(ctr) = "EmployerSubCustomerId" : ctr += 1
		' This single attribute is the filter passed with the type to TypeCache.GetProperties.
		attrs(0) = New Global.System.ComponentModel.BindableAttribute(True)
		' The descriptors are read from the type App.GetAPITypeForInterface returns for
		' IAbstractSubmissionAuthor, not from GetType(AbstractSubmissionAuthor).
		col2 = App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor)), attrs)
		' Sort with a name array returns a new collection and leaves col2 unchanged. Descriptors
		' named in Order come first, in Order's sequence, and the rest follow in the default sort.
		' Sort only reorders, so a name in Order with no matching descriptor adds nothing.
		Return col2.Sort(Order)
	End Function

#End Region

End Class
End Namespace
