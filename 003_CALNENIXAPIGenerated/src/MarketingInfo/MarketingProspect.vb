
' Defines a marketing prospect business object. Every stored value is reached by passing a field
' name to the inherited Getter and Setter, so whatever storage sits behind those calls belongs to
' the BusinessObject base, not to this class. Code-valued fields come in pairs: a typed ICode
' property and a String companion. The companion's setter looks up the text through the current
' code object's List and writes the result back through the typed property. Three values, the two
' address validation flags and the delivery point footnote text, live in plain Friend fields
' instead. The action methods throw at this level, and the shared PropertyDescriptors function
' returns bindable properties in a fixed display order.
Namespace MarketingInfo
''' <summary>
''' Serializable, together with the (info, context) constructor below, lets instances go through
''' .NET runtime serialization. The Description attribute supplies the text a component-model
''' designer shows for the type.
''' </summary>
<Serializable> _
<System.ComponentModel.Description("Marketing Prospect")> _
Public Class MarketingProspect
	Inherits CALNENIX.API.Core.BusinessObject

	Implements CALNENIX.API.MarketingInfo.IMarketingProspect


    ''' <summary>
    ''' Held on the instance, outside the named-field storage the Getter/Setter properties use. It
    ''' starts False and changes only when IsAddressValidated is set or when Friend code in the same
    ''' assembly writes it.
    ''' </summary>
    Friend _IsAddressValidated As Boolean
    ''' <summary>
    ''' Same arrangement as _IsAddressValidated: a plain Boolean that starts False and is read and
    ''' written only through its property or by same-assembly code.
    ''' </summary>
    Friend _IsAddressValidationAutoRespond As Boolean
    ''' <summary>
    ''' Initialised to String.Empty, so DeliveryPointValidationFootnote returns an empty string
    ''' rather than Nothing until something assigns it. The public property has no setter, so only
    ''' code in the same assembly can change this text.
    ''' </summary>
    Friend _DeliveryPointValidationFootnote As String = String.Empty


#Region " Class Methods and Constructors "

    ''' <summary>
    ''' In VB, field initialisers run after the MyBase.New call returns. The three Friend fields
    ''' therefore get their declared defaults once the base constructor has finished.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the owning collection straight to the base. ContainerType, below, names the
    ''' collection class this type belongs to.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)

    End Sub

    ''' <summary>
    ''' Forwards the container and an existing DataRow unchanged. The audit and concurrency
    ''' properties further down have no setter in this class, so any values they show must come from
    ''' data the base already holds.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Schema-based construction is left entirely to the base.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor for the ISerializable pattern; it hands info and context to the
    ''' base. Nothing in it reads the three Friend fields from info, so they start from their
    ''' declared defaults on this path too.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub


#End Region

    ''' <summary>
    ''' Fixed to the MarketingProspects class in the Generated namespace, whatever collection the
    ''' instance was actually created with.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CALNENIX.API.Generated.MarketingInfo.MarketingProspects)

        End Get
    End Property

    ''' <summary>
    ''' Every plain data property follows this shape: get passes the field name to Getter, and set
    ''' passes the name and value to Setter. When renaming, change the property name, the string
    ''' literal and the matching entry in the Names list in PropertyDescriptors together, so the
    ''' descriptor order still finds it.
    ''' </summary>
    Public Overridable Property ProspectId() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ProspectId
        Get
            Return Getter("ProspectId")
        End Get
        Set(ByVal Value As String)
            Setter("ProspectId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored like any other field, and nothing in this class computes it, because BuildSearchName
    ''' throws at this level.
    ''' </summary>
    Public Overridable Property SearchName() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.SearchName
        Get
            Return Getter("SearchName")
        End Get
        Set(ByVal Value As String)
            Setter("SearchName", Value)
        End Set
    End Property

    ''' <summary>
    ''' Also plain storage; BuildLabelName throws here, so this class never fills LabelName itself.
    ''' </summary>
    Public Overridable Property LabelName() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.LabelName
        Get
            Return Getter("LabelName")
        End Get
        Set(ByVal Value As String)
            Setter("LabelName", Value)
        End Set
    End Property

    Public Overridable Property FirstName() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.FirstName
        Get
            Return Getter("FirstName")
        End Get
        Set(ByVal Value As String)
            Setter("FirstName", Value)
        End Set
    End Property

    Public Overridable Property MiddleName() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.MiddleName
        Get
            Return Getter("MiddleName")
        End Get
        Set(ByVal Value As String)
            Setter("MiddleName", Value)
        End Set
    End Property

    Public Overridable Property LastName() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.LastName
        Get
            Return Getter("LastName")
        End Get
        Set(ByVal Value As String)
            Setter("LastName", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returned as an ICode object rather than text. The String companion below reads the same
    ''' field name.
    ''' </summary>
    Public Overridable Property CustomerClassCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CustomerClassCode
        Get
            Return Getter("CustomerClassCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CustomerClassCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' The get calls Getter with the same field name plus True, while the set converts text into a
    ''' code object. Example: assigning "X" first reads the current CustomerClassCode, calls
    ''' List("X") on it and turns the result into an ICode with ToCodeObject. It then assigns that
    ''' through the CustomerClassCode property, so the Overridable typed setter, or any override of
    ''' it, does the storing. Because List is called on the current value, the setter needs
    ''' CustomerClassCode to return an object, not Nothing.
    ''' </summary>
    Public Property CustomerClassCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CustomerClassCodeString
        Get
            Return Getter("CustomerClassCode", True)
        End Get
        Set(ByVal Value As String)
            CustomerClassCode = CustomerClassCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property CustomerStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CustomerStatusCode
        Get
            Return Getter("CustomerStatusCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CustomerStatusCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pair pattern. The String property is not Overridable, so a derived class changes what
    ''' gets stored by overriding CustomerStatusCode, which this setter calls.
    ''' </summary>
    Public Property CustomerStatusCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CustomerStatusCodeString
        Get
            Return Getter("CustomerStatusCode", True)
        End Get
        Set(ByVal Value As String)
            CustomerStatusCode = CustomerStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Text value kept in its own field. CompanyInfo, further down, is read under a different name
    ''' and is not derived from this value here.
    ''' </summary>
    Public Overridable Property CompanyMasterCustomer() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CompanyMasterCustomer
        Get
            Return Getter("CompanyMasterCustomer")
        End Get
        Set(ByVal Value As String)
            Setter("CompanyMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' VB converts whatever Getter yields to Integer on return, so the stored value must be
    ''' convertible to Integer.
    ''' </summary>
    Public Overridable Property CompanySubCustomer() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CompanySubCustomer
        Get
            Return Getter("CompanySubCustomer")
        End Get
        Set(ByVal Value As Integer)
            Setter("CompanySubCustomer", Value)
        End Set
    End Property

    Public Overridable Property CompanyName() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CompanyName
        Get
            Return Getter("CompanyName")
        End Get
        Set(ByVal Value As String)
            Setter("CompanyName", Value)
        End Set
    End Property

    Public Overridable Property AttentionLine() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AttentionLine
        Get
            Return Getter("AttentionLine")
        End Get
        Set(ByVal Value As String)
            Setter("AttentionLine", Value)
        End Set
    End Property

    Public Overridable Property PersonalLine() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PersonalLine
        Get
            Return Getter("PersonalLine")
        End Get
        Set(ByVal Value As String)
            Setter("PersonalLine", Value)
        End Set
    End Property

    Public Overridable Property JobTitle() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.JobTitle
        Get
            Return Getter("JobTitle")
        End Get
        Set(ByVal Value As String)
            Setter("JobTitle", Value)
        End Set
    End Property

    Public Overridable Property MailStop() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.MailStop
        Get
            Return Getter("MailStop")
        End Get
        Set(ByVal Value As String)
            Setter("MailStop", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored and set like any other field. Nothing in this class builds it, since FormatDetail
    ''' throws here.
    ''' </summary>
    Public Overridable Property FormattedDetail() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.FormattedDetail
        Get
            Return Getter("FormattedDetail")
        End Get
        Set(ByVal Value As String)
            Setter("FormattedDetail", Value)
        End Set
    End Property

    ''' <summary>
    ''' Each address line is a separate named field, and nothing in this class combines the four.
    ''' </summary>
    Public Overridable Property Address1() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Address1
        Get
            Return Getter("Address1")
        End Get
        Set(ByVal Value As String)
            Setter("Address1", Value)
        End Set
    End Property

    Public Overridable Property Address2() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Address2
        Get
            Return Getter("Address2")
        End Get
        Set(ByVal Value As String)
            Setter("Address2", Value)
        End Set
    End Property

    Public Overridable Property Address3() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Address3
        Get
            Return Getter("Address3")
        End Get
        Set(ByVal Value As String)
            Setter("Address3", Value)
        End Set
    End Property

    Public Overridable Property Address4() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Address4
        Get
            Return Getter("Address4")
        End Get
        Set(ByVal Value As String)
            Setter("Address4", Value)
        End Set
    End Property

    ''' <summary>
    ''' City, State and PostalCode are plain text. The CityInfo, StateInfo and PostalCodeInfo
    ''' properties read separately named fields rather than being derived from these.
    ''' </summary>
    Public Overridable Property City() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.City
        Get
            Return Getter("City")
        End Get
        Set(ByVal Value As String)
            Setter("City", Value)
        End Set
    End Property

    Public Overridable Property State() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.State
        Get
            Return Getter("State")
        End Get
        Set(ByVal Value As String)
            Setter("State", Value)
        End Set
    End Property

    Public Overridable Property PostalCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalCode
        Get
            Return Getter("PostalCode")
        End Get
        Set(ByVal Value As String)
            Setter("PostalCode", Value)
        End Set
    End Property

    Public Overridable Property CountryDescription() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CountryDescription
        Get
            Return Getter("CountryDescription")
        End Get
        Set(ByVal Value As String)
            Setter("CountryDescription", Value)
        End Set
    End Property

    Public Overridable Property County() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.County
        Get
            Return Getter("County")
        End Get
        Set(ByVal Value As String)
            Setter("County", Value)
        End Set
    End Property

    ''' <summary>
    ''' Plain storage, like FormattedDetail; FormatAddress throws at this level, so this class never
    ''' computes the value.
    ''' </summary>
    Public Overridable Property FormattedAddress() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.FormattedAddress
        Get
            Return Getter("FormattedAddress")
        End Get
        Set(ByVal Value As String)
            Setter("FormattedAddress", Value)
        End Set
    End Property

    ''' <summary>
    ''' The address type and status codes each have a String companion that uses the same
    ''' List/ToCodeObject lookup through the typed property.
    ''' </summary>
    Public Overridable Property AddressTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddressTypeCode
        Get
            Return Getter("AddressTypeCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AddressTypeCode", Value)
        End Set
    End Property

    Public Property AddressTypeCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddressTypeCodeString
        Get
            Return Getter("AddressTypeCode", True)
        End Get
        Set(ByVal Value As String)
            AddressTypeCode = AddressTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property AddressStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddressStatusCode
        Get
            Return Getter("AddressStatusCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("AddressStatusCode", Value)
        End Set
    End Property

    Public Property AddressStatusCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddressStatusCodeString
        Get
            Return Getter("AddressStatusCode", True)
        End Get
        Set(ByVal Value As String)
            AddressStatusCode = AddressStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so the getter's result is converted to Date. A Nothing from Getter
    ''' comes back as the default Date value, not as Nothing.
    ''' </summary>
    Public Overridable Property AddressStatusChangeDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddressStatusChangeDate
        Get
            Return Getter("AddressStatusChangeDate")
        End Get
        Set(ByVal Value As Date)
            Setter("AddressStatusChangeDate", Value)
        End Set
    End Property

    Public Overridable Property PostalCarrierRoute() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalCarrierRoute
        Get
            Return Getter("PostalCarrierRoute")
        End Get
        Set(ByVal Value As String)
            Setter("PostalCarrierRoute", Value)
        End Set
    End Property

    Public Overridable Property PostalDeliveryPoint() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalDeliveryPoint
        Get
            Return Getter("PostalDeliveryPoint")
        End Get
        Set(ByVal Value As String)
            Setter("PostalDeliveryPoint", Value)
        End Set
    End Property

    ''' <summary>
    ''' The override and error codes are set independently. Nothing in this class links them to each
    ''' other or to the validation flags.
    ''' </summary>
    Public Overridable Property PostalOverrideCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalOverrideCode
        Get
            Return Getter("PostalOverrideCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("PostalOverrideCode", Value)
        End Set
    End Property

    Public Property PostalOverrideCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalOverrideCodeString
        Get
            Return Getter("PostalOverrideCode", True)
        End Get
        Set(ByVal Value As String)
            PostalOverrideCode = PostalOverrideCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property PostalErrorCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalErrorCode
        Get
            Return Getter("PostalErrorCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("PostalErrorCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Setting the text runs the PostalErrorCode getter, then its setter, so both accessors of the
    ''' typed property take part in one string assignment.
    ''' </summary>
    Public Property PostalErrorCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalErrorCodeString
        Get
            Return Getter("PostalErrorCode", True)
        End Get
        Set(ByVal Value As String)
            PostalErrorCode = PostalErrorCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property CongressionalDistrict() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CongressionalDistrict
        Get
            Return Getter("CongressionalDistrict")
        End Get
        Set(ByVal Value As String)
            Setter("CongressionalDistrict", Value)
        End Set
    End Property

    ''' <summary>
    ''' The phone, fax and email fields are stored as given; this class applies no formatting or
    ''' checks.
    ''' </summary>
    Public Overridable Property HomePhone() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.HomePhone
        Get
            Return Getter("HomePhone")
        End Get
        Set(ByVal Value As String)
            Setter("HomePhone", Value)
        End Set
    End Property

    Public Overridable Property OfficePhone() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.OfficePhone
        Get
            Return Getter("OfficePhone")
        End Get
        Set(ByVal Value As String)
            Setter("OfficePhone", Value)
        End Set
    End Property

    Public Overridable Property Fax() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Fax
        Get
            Return Getter("Fax")
        End Get
        Set(ByVal Value As String)
            Setter("Fax", Value)
        End Set
    End Property

    Public Overridable Property Email() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Email
        Get
            Return Getter("Email")
        End Get
        Set(ByVal Value As String)
            Setter("Email", Value)
        End Set
    End Property

    Public Overridable Property JobFunctionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.JobFunctionCode
        Get
            Return Getter("JobFunctionCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("JobFunctionCode", Value)
        End Set
    End Property

    Public Property JobFunctionCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.JobFunctionCodeString
        Get
            Return Getter("JobFunctionCode", True)
        End Get
        Set(ByVal Value As String)
            JobFunctionCode = JobFunctionCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The range code and the numeric Revenue below are separate fields, and neither setter updates
    ''' the other.
    ''' </summary>
    Public Overridable Property RevenueRangeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.RevenueRangeCode
        Get
            Return Getter("RevenueRangeCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("RevenueRangeCode", Value)
        End Set
    End Property

    Public Property RevenueRangeCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.RevenueRangeCodeString
        Get
            Return Getter("RevenueRangeCode", True)
        End Get
        Set(ByVal Value As String)
            RevenueRangeCode = RevenueRangeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Converted to Long on return, so the stored value must fit and convert to Long.
    ''' </summary>
    Public Overridable Property Revenue() As Long Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Revenue
        Get
            Return Getter("Revenue")
        End Get
        Set(ByVal Value As Long)
            Setter("Revenue", Value)
        End Set
    End Property

    Public Overridable Property StaffRangeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.StaffRangeCode
        Get
            Return Getter("StaffRangeCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("StaffRangeCode", Value)
        End Set
    End Property

    Public Property StaffRangeCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.StaffRangeCodeString
        Get
            Return Getter("StaffRangeCode", True)
        End Get
        Set(ByVal Value As String)
            StaffRangeCode = StaffRangeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Independent of StaffRangeCode; setting one leaves the other as it was.
    ''' </summary>
    Public Overridable Property StaffSize() As Long Implements CALNENIX.API.MarketingInfo.IMarketingProspect.StaffSize
        Get
            Return Getter("StaffSize")
        End Get
        Set(ByVal Value As Long)
            Setter("StaffSize", Value)
        End Set
    End Property

    ''' <summary>
    ''' The flag and SolicitationRemovalDate are separate fields. Changing the flag here does not
    ''' stamp the date, so callers that need both must set both.
    ''' </summary>
    Public Overridable Property AllowSolicitationFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AllowSolicitationFlag
        Get
            Return Getter("AllowSolicitationFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("AllowSolicitationFlag", Value)
        End Set
    End Property

    Public Overridable Property SolicitationRemovalDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingProspect.SolicitationRemovalDate
        Get
            Return Getter("SolicitationRemovalDate")
        End Get
        Set(ByVal Value As Date)
            Setter("SolicitationRemovalDate", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Comments
        Get
            Return Getter("Comments")
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties have no setter, so code working through this class can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Read-only Long. This class neither changes nor compares it.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property Ssn() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.Ssn
        Get
            Return Getter("Ssn")
        End Get
        Set(ByVal Value As String)
            Setter("Ssn", Value)
        End Set
    End Property

    ''' <summary>
    ''' Code-valued like the others; RecordTypeString goes through the RecordType property, so an
    ''' override of RecordType also governs string assignment.
    ''' </summary>
    Public Overridable Property RecordType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.RecordType
        Get
            Return Getter("RecordType")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("RecordType", Value)
        End Set
    End Property

    Public Property RecordTypeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.RecordTypeString
        Get
            Return Getter("RecordType", True)
        End Get
        Set(ByVal Value As String)
            RecordType = RecordType.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Name prefix and suffix are ICode pairs, while NameCredentials, below them, is plain text.
    ''' </summary>
    Public Overridable Property NamePrefix() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.NamePrefix
        Get
            Return Getter("NamePrefix")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NamePrefix", Value)
        End Set
    End Property

    Public Property NamePrefixString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.NamePrefixString
        Get
            Return Getter("NamePrefix", True)
        End Get
        Set(ByVal Value As String)
            NamePrefix = NamePrefix.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property NameSuffix() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.NameSuffix
        Get
            Return Getter("NameSuffix")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("NameSuffix", Value)
        End Set
    End Property

    Public Property NameSuffixString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.NameSuffixString
        Get
            Return Getter("NameSuffix", True)
        End Get
        Set(ByVal Value As String)
            NameSuffix = NameSuffix.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property NameCredentials() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.NameCredentials
        Get
            Return Getter("NameCredentials")
        End Get
        Set(ByVal Value As String)
            Setter("NameCredentials", Value)
        End Set
    End Property

    ''' <summary>
    ''' The related-object properties are read-only, typed as API interfaces, and fetched from
    ''' Getter under their own names. None of them is in the Names list, so if present in the
    ''' descriptor set they sort after the listed properties.
    ''' </summary>
    Public Overridable ReadOnly Property CompanyInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CompanyInfo
        Get
            Return Getter("CompanyInfo")
        End Get
    End Property

    ''' <summary>
    ''' CityInfo and PostalCodeInfo share the IApplicationPostalCodes type but are read under
    ''' different names, so they can hold different objects.
    ''' </summary>
    Public Overridable ReadOnly Property CityInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CityInfo
        Get
            Return Getter("CityInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property StateInfo() As CALNENIX.API.ApplicationInfo.IApplicationStates Implements CALNENIX.API.MarketingInfo.IMarketingProspect.StateInfo
        Get
            Return Getter("StateInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property PostalCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PostalCodeInfo
        Get
            Return Getter("PostalCodeInfo")
        End Get
    End Property

    ''' <summary>
    ''' ListCode is settable text, while ListCodeInfo is a separate read-only property typed as
    ''' IMarketingListMaster.
    ''' </summary>
    Public Overridable Property ListCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ListCode
        Get
            Return Getter("ListCode")
        End Get
        Set(ByVal Value As String)
            Setter("ListCode", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ListCodeInfo
        Get
            Return Getter("ListCodeInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property AddressStructureInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures Implements CALNENIX.API.MarketingInfo.IMarketingProspect.AddressStructureInfo
        Get
            Return Getter("AddressStructureInfo")
        End Get
    End Property

    ''' <summary>
    ''' Another ICode pair; its String setter depends on ResidentialDeliveryIndicator already
    ''' returning an object to call List on.
    ''' </summary>
    Public Overridable Property ResidentialDeliveryIndicator() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ResidentialDeliveryIndicator
        Get
            Return Getter("ResidentialDeliveryIndicator")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ResidentialDeliveryIndicator", Value)
        End Set
    End Property

    Public Property ResidentialDeliveryIndicatorString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ResidentialDeliveryIndicatorString
        Get
            Return Getter("ResidentialDeliveryIndicator", True)
        End Get
        Set(ByVal Value As String)
            ResidentialDeliveryIndicator = ResidentialDeliveryIndicator.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The FIPS and USLot values are kept as strings, so leading zeros or letters pass through
    ''' unchanged.
    ''' </summary>
    Public Overridable Property FIPSCountyNumber() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.FIPSCountyNumber
        Get
            Return Getter("FIPSCountyNumber")
        End Get
        Set(ByVal Value As String)
            Setter("FIPSCountyNumber", Value)
        End Set
    End Property

    Public Overridable Property USLotCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.USLotCode
        Get
            Return Getter("USLotCode")
        End Get
        Set(ByVal Value As String)
            Setter("USLotCode", Value)
        End Set
    End Property

    Public Overridable Property USLotSequence() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.USLotSequence
        Get
            Return Getter("USLotSequence")
        End Get
        Set(ByVal Value As String)
            Setter("USLotSequence", Value)
        End Set
    End Property

    Public Overridable Property USLotHex() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.USLotHex
        Get
            Return Getter("USLotHex")
        End Get
        Set(ByVal Value As String)
            Setter("USLotHex", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored through Setter like other codes. It is separate from
    ''' _DeliveryPointValidationFootnote, which this property does not touch.
    ''' </summary>
    Public Overridable Property DeliveryPointValidationStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.DeliveryPointValidationStatusCode
        Get
            Return Getter("DeliveryPointValidationStatusCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DeliveryPointValidationStatusCode", Value)
        End Set
    End Property

    Public Property DeliveryPointValidationStatusCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.DeliveryPointValidationStatusCodeString
        Get
            Return Getter("DeliveryPointValidationStatusCode", True)
        End Get
        Set(ByVal Value As String)
            DeliveryPointValidationStatusCode = DeliveryPointValidationStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property DPVCommercialMailReceivingAgencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.DPVCommercialMailReceivingAgencyCode
        Get
            Return Getter("DPVCommercialMailReceivingAgencyCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DPVCommercialMailReceivingAgencyCode", Value)
        End Set
    End Property

    Public Property DPVCommercialMailReceivingAgencyCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.DPVCommercialMailReceivingAgencyCodeString
        Get
            Return Getter("DPVCommercialMailReceivingAgencyCode", True)
        End Get
        Set(ByVal Value As String)
            DPVCommercialMailReceivingAgencyCode = DPVCommercialMailReceivingAgencyCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Typed as the ICustomers collection interface, unlike CompanyInfo, which is a single
    ''' ICustomer.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CustomerInfo
        Get
            Return Getter("CustomerInfo")
        End Get
    End Property

    ''' <summary>
    ''' The activity, list, mail and map properties each return a related collection interface,
    ''' read-only, under its own Getter name.
    ''' </summary>
    Public Overridable ReadOnly Property MarketProspectActivitiesInfo() As CALNENIX.API.MarketingInfo.IMarketingProspectActivities Implements CALNENIX.API.MarketingInfo.IMarketingProspect.MarketProspectActivitiesInfo
        Get
            Return Getter("MarketProspectActivitiesInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property MarketingListDetails() As CALNENIX.API.MarketingInfo.IMarketingListDetails Implements CALNENIX.API.MarketingInfo.IMarketingProspect.MarketingListDetails
        Get
            Return Getter("MarketingListDetails")
        End Get
    End Property

    Public Overridable ReadOnly Property MarketingMailDetails() As CALNENIX.API.MarketingInfo.IMarketingMailDetails Implements CALNENIX.API.MarketingInfo.IMarketingProspect.MarketingMailDetails
        Get
            Return Getter("MarketingMailDetails")
        End Get
    End Property

    Public Overridable ReadOnly Property MarketingMapMasters() As CALNENIX.API.MarketingInfo.IMarketingListMapMasters Implements CALNENIX.API.MarketingInfo.IMarketingProspect.MarketingMapMasters
        Get
            Return Getter("MarketingMapMasters")
        End Get
    End Property

    ''' <summary>
    ''' CountryCode and CountryDescription are separate fields; setting one leaves the other
    ''' unchanged in this class.
    ''' </summary>
    Public Overridable Property CountryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CountryCode
        Get
            Return Getter("CountryCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CountryCode", Value)
        End Set
    End Property

    Public Property CountryCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.CountryCodeString
        Get
            Return Getter("CountryCode", True)
        End Get
        Set(ByVal Value As String)
            CountryCode = CountryCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the Friend field directly, bypassing Getter and Setter, so the value is
    ''' kept only on this instance.
    ''' </summary>
    Public Overridable Property IsAddressValidated() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingProspect.IsAddressValidated
        Get
            Return _IsAddressValidated
        End Get
        Set(ByVal Value As Boolean)
            _IsAddressValidated = Value
        End Set
    End Property

    ''' <summary>
    ''' Same direct field access as IsAddressValidated, with no link to any stored field.
    ''' </summary>
    Public Overridable Property IsAddressValidationAutoRespond() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingProspect.IsAddressValidationAutoRespond
        Get
            Return _IsAddressValidationAutoRespond
        End Get
        Set(ByVal Value As Boolean)
            _IsAddressValidationAutoRespond = Value
        End Set
    End Property

    ''' <summary>
    ''' OriginalSourceCodeString, below, reaches storage only through this property's setter.
    ''' </summary>
    Public Overridable Property OriginalSourceCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingProspect.OriginalSourceCode
        Get
            Return Getter("OriginalSourceCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OriginalSourceCode", Value)
        End Set
    End Property

    Public Property OriginalSourceCodeString() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.OriginalSourceCodeString
        Get
            Return Getter("OriginalSourceCode", True)
        End Get
        Set(ByVal Value As String)
            OriginalSourceCode = OriginalSourceCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The footnote code is a stored field, but the footnote text comes from
    ''' _DeliveryPointValidationFootnote. Setting the code here does not change that text.
    ''' </summary>
    Public Overridable Property DeliveryPointValidationFootnoteCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.DeliveryPointValidationFootnoteCode
        Get
            Return Getter("DeliveryPointValidationFootnoteCode")
        End Get
        Set(ByVal Value As String)
            Setter("DeliveryPointValidationFootnoteCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns String.Empty until same-assembly code assigns the field.
    ''' </summary>
    Public Overridable ReadOnly Property DeliveryPointValidationFootnote() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.DeliveryPointValidationFootnote
        Get
            Return _DeliveryPointValidationFootnote
        End Get
    End Property

#Region " Added Methods "
    ''' <summary>
    ''' Each action method in this region throws NotImplementedException on every call. They are
    ''' Overridable, so a working result comes only from a derived class that overrides them.
    ''' </summary>
    Public Overridable Sub FormatAddress() Implements CALNENIX.API.MarketingInfo.IMarketingProspect.FormatAddress
        Throw New NotImplementedException(" FormatAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Sub FormatDetail() Implements CALNENIX.API.MarketingInfo.IMarketingProspect.FormatDetail
        Throw New NotImplementedException(" FormatDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Sub BuildSearchName() Implements CALNENIX.API.MarketingInfo.IMarketingProspect.BuildSearchName
        Throw New NotImplementedException(" BuildSearchName is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Sub BuildLabelName() Implements CALNENIX.API.MarketingInfo.IMarketingProspect.BuildLabelName
        Throw New NotImplementedException(" BuildLabelName is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    ''' <summary>
    ''' The parameters are not used at this level. Inside this method the parameter named ListCode
    ''' hides the ListCode property.
    ''' </summary>
    Public Overridable Function ConvertProspectToCustomer(ProspectID As String, ListCode As String) As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ConvertProspectToCustomer
        Throw New NotImplementedException(" ConvertProspectToCustomer is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Declared to return the CDQP ValidateAddressResponse message. Here it throws before any
    ''' response exists and never sets _IsAddressValidated.
    ''' </summary>
    Public Overridable Function ValidateAddress() As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse Implements CALNENIX.API.MarketingInfo.IMarketingProspect.ValidateAddress
        Throw New NotImplementedException(" ValidateAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Throws on every call, so no label text is produced at this level.
    ''' </summary>
    Public Overridable Function PrintLabel() As String Implements CALNENIX.API.MarketingInfo.IMarketingProspect.PrintLabel
        Throw New NotImplementedException(" PrintLabel is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
#End Region

#Region " Property Descriptor Override "
    ''' <summary>
    ''' Shared and Shadows: it hides any base member of the same name, so which list a caller gets
    ''' depends on the type named in the call. MarketingProspect.PropertyDescriptors gets this
    ''' ordering.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Display order for the descriptors: names here come first, in this order. The
        ' related-object properties, the String companions and the validation flags are absent, so
        ' they fall after the listed ones.
        Dim Names() As String = {"ProspectId", "SearchName", "LabelName", "FirstName", "MiddleName", "LastName", _
        "CustomerClassCode", "CustomerStatusCode", "CompanyMasterCustomer", "CompanySubCustomer", "CompanyName", _
        "AttentionLine", "PersonalLine", "JobTitle", "MailStop", "FormattedDetail", "Address1", "Address2", "Address3", _
        "Address4", "City", "State", "PostalCode", "CountryDescription", "County", "FormattedAddress", "AddressTypeCode", _
        "AddressStatusCode", "AddressStatusChangeDate", "PostalCarrierRoute", "PostalDeliveryPoint", "PostalOverrideCode", _
        "PostalErrorCode", "CongressionalDistrict", "HomePhone", "OfficePhone", "Fax", "Email", "JobFunctionCode", _
        "RevenueRangeCode", "Revenue", "StaffRangeCode", "StaffSize", "AllowSolicitationFlag", "SolicitationRemovalDate", _
        "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "Ssn", "RecordType", "NamePrefix", _
        "NameSuffix", "NameCredentials", "ListCode", "ResidentialDeliveryIndicator", "FIPSCountyNumber", "USLotCode", _
        "USLotSequence", "USLotHex", "DeliveryPointValidationStatusCode", "DPVCommercialMailReceivingAgencyCode", _
        "CountryCode", "OriginalSourceCode", "DeliveryPointValidationFootnoteCode"}
        Dim Collection As System.ComponentModel.PropertyDescriptorCollection
        ' Declared with upper bound 0, so the array has exactly one slot, for the filter attribute
        ' set next.
        Dim AttributeArray(0) As System.Attribute

        AttributeArray(0) = New System.ComponentModel.BindableAttribute(True)
        ' Properties are read from the type App.GetAPITypeForInterface returns for
        ' IMarketingProspect, not from GetType(MarketingProspect), and are filtered with the
        ' one-element attribute array.
        Collection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingProspect)), AttributeArray)

        ' Sort(String()) returns a new collection with the named descriptors first, in Names
        ' order, and the rest after them in the default order. Example: a set holding Email,
        ' AddedOn and IsAddressValidated comes back as Email, AddedOn, IsAddressValidated, because
        ' Email precedes AddedOn in Names and IsAddressValidated is unlisted.
        Return Collection.Sort(Names)
    End Function

#End Region

End Class
End Namespace
