' Exposes one read-only record of customer, address and contact fields as a bindable business
' object. Each interface property passes its own name to the inherited getter and converts the
' returned Object with CType, so the class keeps no fields of its own. All state lives in whatever
' the base class was built from: a container and DataRow, a schema, or serialization data. Each
' code-valued field also has a String-typed companion that calls getter with True. The shared
' PropertyDescriptors method fetches the bindable properties of the API type mapped to
' ICustomerFormattedAddressView and sorts them into the order held in its own name array.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Helpers
Imports CALNENIX.API.MetaInfo
Imports CALNENIX.API.SystemInfo
Imports System.Runtime.Serialization
Imports System.Data
Namespace CustomerInfo
''' <summary>
''' Serializable marks instances for runtime serialization. The Description text is what
''' ComponentModel-based tools, such as property grids, show for the type.
''' </summary>
<Serializable, ComponentModel.Description("Customer Formatted Address View")> _
Public Class CustomerFormattedAddressView
    Inherits BusinessObject
    Implements ICustomerFormattedAddressView

    ''' <summary>
    ''' Hands nothing to the base class, so no container, row or schema is set here. What the
    ''' properties return before data arrives depends entirely on BusinessObject.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Equivalent to calling the Container and Row overload with Row set to Nothing. Container is
    ''' passed through unchecked here, so any handling of a Nothing container is left to the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Main path for wrapping loaded data: the container and DataRow go to BusinessObject, and each
    ''' property below asks getter for a value keyed by a string literal. The compiler does not
    ''' check those literals against any column, so a misspelt key shows up only at run time.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.new(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds from an ISchema alone, with no container or row; the schema object goes straight to
    ''' the base constructor.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' Has the (SerializationInfo, StreamingContext) signature that ISerializable deserialization
    ''' calls. It forwards both to BusinessObject, because this class adds no state of its own to
    ''' restore.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Overrides the base property to report the collection class meant to hold these objects; it
    ''' returns only the Type and creates no instance.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CustomerFormattedAddressViewList)
        End Get
    End Property

    ''' <summary>
    ''' Strings come back through CType(..., String), which leaves Nothing as Nothing, so a missing
    ''' value reaches callers as Nothing rather than an empty string. A non-string value is turned
    ''' into text by VB conversion rules.
    ''' </summary>
    Public Overridable ReadOnly Property AddressValidationOwnerMasterCustomer() As String Implements ICustomerFormattedAddressView.AddressValidationOwnerMasterCustomer
        Get
            ' Every interface property follows this pattern: getter receives the name as a literal
            ' and returns Object, then CType converts it to the declared type. The CType step is
            ' where a stored value of an unconvertible type throws.
            Return CType(getter("AddressValidationOwnerMasterCustomer"), String)
        End Get
    End Property

    ''' <summary>
    ''' Declared String here, while SubCustomerId and MergedToSubCustomer below are Integer, so
    ''' comparing across them needs an explicit conversion.
    ''' </summary>
    Public Overridable ReadOnly Property AddressValidationOwnerSubCustomer() As String Implements ICustomerFormattedAddressView.AddressValidationOwnerSubCustomer
        Get
            Return CType(getter("AddressValidationOwnerSubCustomer"), String)
        End Get
    End Property

    ''' <summary>
    ''' CType to Long accepts any boxed integral value, and Nothing becomes 0, so a missing id reads
    ''' as 0. A DBNull value makes the cast throw InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerAddressId() As Long Implements ICustomerFormattedAddressView.CustomerAddressId
        Get
            Return CType(getter("CustomerAddressId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' For an interface target, CType is a reference cast: Nothing passes through as Nothing, and
    ''' an object that does not implement Core.ICode throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property AddressTypeCode() As Core.ICode Implements ICustomerFormattedAddressView.AddressTypeCode
        Get
            Return CType(getter("AddressTypeCode"), Core.ICode)
        End Get
    End Property
    ''' <summary>
    ''' Reads the same field name as AddressTypeCode but calls getter with True and casts the result
    ''' to String. It is neither Overridable nor part of ICustomerFormattedAddressView, so callers
    ''' typed as the interface cannot see it. The same pairing follows every ICode property in this
    ''' class.
    ''' </summary>
    Public ReadOnly Property AddressTypeCodeString() As String
        Get
            Return CType(getter("AddressTypeCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' This is the status of the address itself; CustomerStatusCode further down is looked up under
    ''' a different name, so the two can hold different values.
    ''' </summary>
    Public Overridable ReadOnly Property AddressStatusCode() As Core.ICode Implements ICustomerFormattedAddressView.AddressStatusCode
        Get
            Return CType(getter("AddressStatusCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property AddressStatusCodeString() As String
        Get
            Return CType(getter("AddressStatusCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' From here on, the name and address lines are plain String reads with no trimming, joining or
    ''' case change in this class. Even the label and formatted values further down are read as
    ''' stored text, not built here.
    ''' </summary>
    Public Overridable ReadOnly Property CompanyName() As String Implements ICustomerFormattedAddressView.CompanyName
        Get
            Return CType(getter("CompanyName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AttentionLine() As String Implements ICustomerFormattedAddressView.AttentionLine
        Get
            Return CType(getter("AttentionLine"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PersonalLine() As String Implements ICustomerFormattedAddressView.PersonalLine
        Get
            Return CType(getter("PersonalLine"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property JobTitle() As String Implements ICustomerFormattedAddressView.JobTitle
        Get
            Return CType(getter("JobTitle"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property MailStop() As String Implements ICustomerFormattedAddressView.MailStop
        Get
            Return CType(getter("MailStop"), String)
        End Get
    End Property

    ''' <summary>
    ''' Address1 to Address4 are four independent lookups. Nothing here moves a later line up when
    ''' an earlier one is empty, so a caller printing them gets any gaps exactly as stored.
    ''' </summary>
    Public Overridable ReadOnly Property Address1() As String Implements ICustomerFormattedAddressView.Address1
        Get
            Return CType(getter("Address1"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Address2() As String Implements ICustomerFormattedAddressView.Address2
        Get
            Return CType(getter("Address2"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Address3() As String Implements ICustomerFormattedAddressView.Address3
        Get
            Return CType(getter("Address3"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Address4() As String Implements ICustomerFormattedAddressView.Address4
        Get
            Return CType(getter("Address4"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property City() As String Implements ICustomerFormattedAddressView.City
        Get
            Return CType(getter("City"), String)
        End Get
    End Property

    ''' <summary>
    ''' State is free text with no length or code check here, so a full region name and a two-letter
    ''' code are both returned as stored.
    ''' </summary>
    Public Overridable ReadOnly Property State() As String Implements ICustomerFormattedAddressView.State
        Get
            Return CType(getter("State"), String)
        End Get
    End Property

    ''' <summary>
    ''' As a String, a postal code keeps its leading zeros and any letters exactly as stored; no
    ''' numeric conversion or format check is applied.
    ''' </summary>
    Public Overridable ReadOnly Property PostalCode() As String Implements ICustomerFormattedAddressView.PostalCode
        Get
            Return CType(getter("PostalCode"), String)
        End Get
    End Property

    ''' <summary>
    ''' CountryCode is a plain String, unlike the ICode-typed AddressTypeCode, so it has no String
    ''' companion. CountryDescription is read as its own field rather than looked up from the code
    ''' here.
    ''' </summary>
    Public Overridable ReadOnly Property CountryCode() As String Implements ICustomerFormattedAddressView.CountryCode
        Get
            Return CType(getter("CountryCode"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CountryDescription() As String Implements ICustomerFormattedAddressView.CountryDescription
        Get
            Return CType(getter("CountryDescription"), String)
        End Get
    End Property

    ''' <summary>
    ''' ShortAddress is stored text; it is not assembled here from Address1 to Address4, City or
    ''' PostalCode.
    ''' </summary>
    Public Overridable ReadOnly Property ShortAddress() As String Implements ICustomerFormattedAddressView.ShortAddress
        Get
            Return CType(getter("ShortAddress"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returned as one stored string, so any line breaks inside it come back unchanged. Callers
    ''' splitting it into lines must handle whatever separator the data uses.
    ''' </summary>
    Public Overridable ReadOnly Property AddressLabel() As String Implements ICustomerFormattedAddressView.AddressLabel
        Get
            Return CType(getter("AddressLabel"), String)
        End Get
    End Property

    ''' <summary>
    ''' The six Formatted... properties pair Detail and Address with internal, external and
    ''' direxternal. Each is its own lookup, and none is derived from another in this class.
    ''' </summary>
    Public Overridable ReadOnly Property FormattedDetailinternal() As String Implements ICustomerFormattedAddressView.FormattedDetailinternal
        Get
            Return CType(getter("FormattedDetailinternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FormattedDetailexternal() As String Implements ICustomerFormattedAddressView.FormattedDetailexternal
        Get
            Return CType(getter("FormattedDetailexternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FormattedDetaildirexternal() As String Implements ICustomerFormattedAddressView.FormattedDetaildirexternal
        Get
            Return CType(getter("FormattedDetaildirexternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FormattedAddressinternal() As String Implements ICustomerFormattedAddressView.FormattedAddressinternal
        Get
            Return CType(getter("FormattedAddressinternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FormattedAddressexternal() As String Implements ICustomerFormattedAddressView.FormattedAddressexternal
        Get
            Return CType(getter("FormattedAddressexternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FormattedAddressdirexternal() As String Implements ICustomerFormattedAddressView.FormattedAddressdirexternal
        Get
            Return CType(getter("FormattedAddressdirexternal"), String)
        End Get
    End Property

    ''' <summary>
    ''' PostalCarrierRoute and PostalDeliveryPoint are Strings, so values with leading zeros keep
    ''' them.
    ''' </summary>
    Public Overridable ReadOnly Property PostalCarrierRoute() As String Implements ICustomerFormattedAddressView.PostalCarrierRoute
        Get
            Return CType(getter("PostalCarrierRoute"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PostalDeliveryPoint() As String Implements ICustomerFormattedAddressView.PostalDeliveryPoint
        Get
            Return CType(getter("PostalDeliveryPoint"), String)
        End Get
    End Property

    ''' <summary>
    ''' Typed ICode like the address type and status, with its PostalOverrideCodeString companion
    ''' just below; PostalErrorCode that follows has the same shape.
    ''' </summary>
    Public Overridable ReadOnly Property PostalOverrideCode() As Core.ICode Implements ICustomerFormattedAddressView.PostalOverrideCode
        Get
            Return CType(getter("PostalOverrideCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property PostalOverrideCodeString() As String
        Get
            Return CType(getter("PostalOverrideCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PostalErrorCode() As Core.ICode Implements ICustomerFormattedAddressView.PostalErrorCode
        Get
            Return CType(getter("PostalErrorCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property PostalErrorCodeString() As String
        Get
            Return CType(getter("PostalErrorCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' County and the five district properties are Strings, so district values keep any leading
    ''' zeros or letters exactly as stored.
    ''' </summary>
    Public Overridable ReadOnly Property County() As String Implements ICustomerFormattedAddressView.County
        Get
            Return CType(getter("County"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CongressionalDistrict() As String Implements ICustomerFormattedAddressView.CongressionalDistrict
        Get
            Return CType(getter("CongressionalDistrict"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SchoolDistrict() As String Implements ICustomerFormattedAddressView.SchoolDistrict
        Get
            Return CType(getter("SchoolDistrict"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CommissionDistrict() As String Implements ICustomerFormattedAddressView.CommissionDistrict
        Get
            Return CType(getter("CommissionDistrict"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WardDistrict() As String Implements ICustomerFormattedAddressView.WardDistrict
        Get
            Return CType(getter("WardDistrict"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AssemblyDistrict() As String Implements ICustomerFormattedAddressView.AssemblyDistrict
        Get
            Return CType(getter("AssemblyDistrict"), String)
        End Get
    End Property

    ''' <summary>
    ''' CType to Boolean follows VB rules: Nothing gives False, a nonzero number gives True and zero
    ''' gives False. A string must parse as a Boolean or a number, or the cast throws
    ''' InvalidCastException, so a missing flag reads as False.
    ''' </summary>
    Public Overridable ReadOnly Property APFlag() As Boolean Implements ICustomerFormattedAddressView.APFlag
        Get
            Return CType(getter("APFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' ShipToFlag and BillToFlag are independent Booleans. Both can be True for the same record,
    ''' and nothing here limits how many addresses carry either flag.
    ''' </summary>
    Public Overridable ReadOnly Property ShipToFlag() As Boolean Implements ICustomerFormattedAddressView.ShipToFlag
        Get
            Return CType(getter("ShipToFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property BillToFlag() As Boolean Implements ICustomerFormattedAddressView.BillToFlag
        Get
            Return CType(getter("BillToFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags just above, the AddressValidation flag, priority and status values
    ''' are typed String, so callers compare text. Nothing here maps them to True or False.
    ''' </summary>
    Public Overridable ReadOnly Property AddressValidationDirectoryFlag() As String Implements ICustomerFormattedAddressView.AddressValidationDirectoryFlag
        Get
            Return CType(getter("AddressValidationDirectoryFlag"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddressValidationConfidentialFlag() As String Implements ICustomerFormattedAddressView.AddressValidationConfidentialFlag
        Get
            Return CType(getter("AddressValidationConfidentialFlag"), String)
        End Get
    End Property

    ''' <summary>
    ''' Because this is text, "10" sorts before "9" in a string comparison; convert it first if you
    ''' need to order by number.
    ''' </summary>
    Public Overridable ReadOnly Property AddressValidationDirectoryPriority() As String Implements ICustomerFormattedAddressView.AddressValidationDirectoryPriority
        Get
            Return CType(getter("AddressValidationDirectoryPriority"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddressValidationStatusCode() As String Implements ICustomerFormattedAddressView.AddressValidationStatusCode
        Get
            Return CType(getter("AddressValidationStatusCode"), String)
        End Get
    End Property

    ''' <summary>
    ''' CType to Date turns Nothing into the default Date (Date.MinValue), so a missing change date
    ''' reads as that value. A string is parsed under the current culture.
    ''' </summary>
    Public Overridable ReadOnly Property AddressValidationStatusChangeDate() As Date Implements ICustomerFormattedAddressView.AddressValidationStatusChangeDate
        Get
            Return CType(getter("AddressValidationStatusChangeDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' RecurFlag is read as a Boolean and is False when missing; it is returned even when the
    ''' seasonal dates are Date.MinValue.
    ''' </summary>
    Public Overridable ReadOnly Property RecurFlag() As Boolean Implements ICustomerFormattedAddressView.RecurFlag
        Get
            Return CType(getter("RecurFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' SeasonalStartDate and SeasonalEndDate are read separately. Nothing here checks that start
    ''' comes before end or relates them to RecurFlag, and either one can be Date.MinValue when
    ''' absent.
    ''' </summary>
    Public Overridable ReadOnly Property SeasonalStartDate() As Date Implements ICustomerFormattedAddressView.SeasonalStartDate
        Get
            Return CType(getter("SeasonalStartDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property SeasonalEndDate() As Date Implements ICustomerFormattedAddressView.SeasonalEndDate
        Get
            Return CType(getter("SeasonalEndDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' OneTimeUseFlag and OneTimeUseOrderNumber are unrelated lookups in this class, so the order
    ''' number is returned whatever the flag says.
    ''' </summary>
    Public Overridable ReadOnly Property OneTimeUseFlag() As Boolean Implements ICustomerFormattedAddressView.OneTimeUseFlag
        Get
            Return CType(getter("OneTimeUseFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property OneTimeUseOrderNumber() As String Implements ICustomerFormattedAddressView.OneTimeUseOrderNumber
        Get
            Return CType(getter("OneTimeUseOrderNumber"), String)
        End Get
    End Property

    ''' <summary>
    ''' The customer key is split across types: MasterCustomerId is text and SubCustomerId is an
    ''' Integer. The same split holds for MergedToMasterCustomer and MergedToSubCustomer further
    ''' down.
    ''' </summary>
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements ICustomerFormattedAddressView.MasterCustomerId
        Get
            Return CType(getter("MasterCustomerId"), String)
        End Get
    End Property

    ''' <summary>
    ''' CType to Integer narrows: a stored Long of 3000000000 exceeds Integer.MaxValue (2147483647)
    ''' and throws OverflowException instead of wrapping. Nothing gives 0, so a sub id of 0 and a
    ''' missing sub id look the same.
    ''' </summary>
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements ICustomerFormattedAddressView.SubCustomerId
        Get
            Return CType(getter("SubCustomerId"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' CustomerOrganizationId and CustomerOrganizationUnitId are strings read independently; this
    ''' class does not check that one relates to the other.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerOrganizationId() As String Implements ICustomerFormattedAddressView.CustomerOrganizationId
        Get
            Return CType(getter("CustomerOrganizationId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerOrganizationUnitId() As String Implements ICustomerFormattedAddressView.CustomerOrganizationUnitId
        Get
            Return CType(getter("CustomerOrganizationUnitId"), String)
        End Get
    End Property

    ''' <summary>
    ''' RecordType is returned as raw text, and nothing in this class branches on it, so every
    ''' record exposes the same set of properties whatever its value.
    ''' </summary>
    Public Overridable ReadOnly Property RecordType() As String Implements ICustomerFormattedAddressView.RecordType
        Get
            Return CType(getter("RecordType"), String)
        End Get
    End Property

    ''' <summary>
    ''' SearchName and LabelName are stored name forms read as they are; neither is built from
    ''' FirstName or LastName here.
    ''' </summary>
    Public Overridable ReadOnly Property SearchName() As String Implements ICustomerFormattedAddressView.SearchName
        Get
            Return CType(getter("SearchName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LabelName() As String Implements ICustomerFormattedAddressView.LabelName
        Get
            Return CType(getter("LabelName"), String)
        End Get
    End Property

    ''' <summary>
    ''' The name parts from NamePrefix onward are independent String reads. LastFirstName and
    ''' LastFirstFullName further down are also stored values, not joined from these parts here.
    ''' </summary>
    Public Overridable ReadOnly Property NamePrefix() As String Implements ICustomerFormattedAddressView.NamePrefix
        Get
            Return CType(getter("NamePrefix"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FirstName() As String Implements ICustomerFormattedAddressView.FirstName
        Get
            Return CType(getter("FirstName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property MiddleName() As String Implements ICustomerFormattedAddressView.MiddleName
        Get
            Return CType(getter("MiddleName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LastName() As String Implements ICustomerFormattedAddressView.LastName
        Get
            Return CType(getter("LastName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property NameSuffix() As String Implements ICustomerFormattedAddressView.NameSuffix
        Get
            Return CType(getter("NameSuffix"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property NameCredentials() As String Implements ICustomerFormattedAddressView.NameCredentials
        Get
            Return CType(getter("NameCredentials"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Nickname() As String Implements ICustomerFormattedAddressView.Nickname
        Get
            Return CType(getter("Nickname"), String)
        End Get
    End Property

    ''' <summary>
    ''' FormalSalutation and InformalSalutation are stored strings, not built from NamePrefix or
    ''' LastName in this class.
    ''' </summary>
    Public Overridable ReadOnly Property FormalSalutation() As String Implements ICustomerFormattedAddressView.FormalSalutation
        Get
            Return CType(getter("FormalSalutation"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property InformalSalutation() As String Implements ICustomerFormattedAddressView.InformalSalutation
        Get
            Return CType(getter("InformalSalutation"), String)
        End Get
    End Property

    ''' <summary>
    ''' CustomerClassCode and CustomerStatusCode are separate ICode lookups.
    ''' Customerclassstatuscaption further down is its own stored String and is not composed from
    ''' these two here.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerClassCode() As Core.ICode Implements ICustomerFormattedAddressView.CustomerClassCode
        Get
            Return CType(getter("CustomerClassCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property CustomerClassCodeString() As String
        Get
            Return CType(getter("CustomerClassCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerStatusCode() As Core.ICode Implements ICustomerFormattedAddressView.CustomerStatusCode
        Get
            Return CType(getter("CustomerStatusCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property CustomerStatusCodeString() As String
        Get
            Return CType(getter("CustomerStatusCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' CustomerStatusDate is read on its own and is not tied here to CustomerStatusCode; a missing
    ''' value reads as Date.MinValue.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerStatusDate() As Date Implements ICustomerFormattedAddressView.CustomerStatusDate
        Get
            Return CType(getter("CustomerStatusDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' The six Allow... flags are separate Booleans, each False when absent. The class does not
    ''' combine them, so AllowSolicitationFlag and SolicitationRemovalDate can disagree.
    ''' </summary>
    Public Overridable ReadOnly Property AllowFaxFlag() As Boolean Implements ICustomerFormattedAddressView.AllowFaxFlag
        Get
            Return CType(getter("AllowFaxFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements ICustomerFormattedAddressView.AllowEmailFlag
        Get
            Return CType(getter("AllowEmailFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property AllowPhoneFlag() As Boolean Implements ICustomerFormattedAddressView.AllowPhoneFlag
        Get
            Return CType(getter("AllowPhoneFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property AllowLabelSalesFlag() As Boolean Implements ICustomerFormattedAddressView.AllowLabelSalesFlag
        Get
            Return CType(getter("AllowLabelSalesFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property AllowSolicitationFlag() As Boolean Implements ICustomerFormattedAddressView.AllowSolicitationFlag
        Get
            Return CType(getter("AllowSolicitationFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property AllowInternalMailFlag() As Boolean Implements ICustomerFormattedAddressView.AllowInternalMailFlag
        Get
            Return CType(getter("AllowInternalMailFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property SolicitationRemovalDate() As Date Implements ICustomerFormattedAddressView.SolicitationRemovalDate
        Get
            Return CType(getter("SolicitationRemovalDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' CanPlaceOrderFlag and the two BillPrimary flags are plain Boolean reads; no rule here makes
    ''' one depend on another.
    ''' </summary>
    Public Overridable ReadOnly Property CanPlaceOrderFlag() As Boolean Implements ICustomerFormattedAddressView.CanPlaceOrderFlag
        Get
            Return CType(getter("CanPlaceOrderFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property BillPrimaryAccountFlag() As Boolean Implements ICustomerFormattedAddressView.BillPrimaryAccountFlag
        Get
            Return CType(getter("BillPrimaryAccountFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property BillPrimaryEmployerFlag() As Boolean Implements ICustomerFormattedAddressView.BillPrimaryEmployerFlag
        Get
            Return CType(getter("BillPrimaryEmployerFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property TaxableFlag() As Boolean Implements ICustomerFormattedAddressView.TaxableFlag
        Get
            Return CType(getter("TaxableFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' FederalTaxId, VATId, TaxExemptId and SSN are returned as stored text with no masking or
    ''' formatting in this class. Every caller of the property or of the interface receives the full
    ''' value.
    ''' </summary>
    Public Overridable ReadOnly Property FederalTaxId() As String Implements ICustomerFormattedAddressView.FederalTaxId
        Get
            Return CType(getter("FederalTaxId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property VATId() As String Implements ICustomerFormattedAddressView.VATId
        Get
            Return CType(getter("VATId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property TaxExemptId() As String Implements ICustomerFormattedAddressView.TaxExemptId
        Get
            Return CType(getter("TaxExemptId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SSN() As String Implements ICustomerFormattedAddressView.SSN
        Get
            Return CType(getter("SSN"), String)
        End Get
    End Property

    ''' <summary>
    ''' GenderCode through StaffRangeCode are a run of ICode lookups, each with its ...String
    ''' companion. BirthDate and PrimaryJobTitle are the only non-code values in the run.
    ''' </summary>
    Public Overridable ReadOnly Property GenderCode() As Core.ICode Implements ICustomerFormattedAddressView.GenderCode
        Get
            Return CType(getter("GenderCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property GenderCodeString() As String
        Get
            Return CType(getter("GenderCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property BirthDate() As Date Implements ICustomerFormattedAddressView.BirthDate
        Get
            ' BirthDate reads as Date.MinValue when absent, which would give a very large age if a
            ' caller computed one from it; the Age property further down is read from stored data
            ' instead.
            Return CType(getter("BirthDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property EthnicityCode() As Core.ICode Implements ICustomerFormattedAddressView.EthnicityCode
        Get
            Return CType(getter("EthnicityCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property EthnicityCodeString() As String
        Get
            Return CType(getter("EthnicityCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AnnualIncomeRangeCode() As Core.ICode Implements ICustomerFormattedAddressView.AnnualIncomeRangeCode
        Get
            Return CType(getter("AnnualIncomeRangeCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property AnnualIncomeRangeCodeString() As String
        Get
            Return CType(getter("AnnualIncomeRangeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property JobFunctionCode() As Core.ICode Implements ICustomerFormattedAddressView.JobFunctionCode
        Get
            Return CType(getter("JobFunctionCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property JobFunctionCodeString() As String
        Get
            Return CType(getter("JobFunctionCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' PrimaryJobTitle is a separate field from JobTitle near the top, and the class does not fall
    ''' back from one to the other.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryJobTitle() As String Implements ICustomerFormattedAddressView.PrimaryJobTitle
        Get
            Return CType(getter("PrimaryJobTitle"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property RevenueRangeCode() As Core.ICode Implements ICustomerFormattedAddressView.RevenueRangeCode
        Get
            Return CType(getter("RevenueRangeCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property RevenueRangeCodeString() As String
        Get
            Return CType(getter("RevenueRangeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property StaffRangeCode() As Core.ICode Implements ICustomerFormattedAddressView.StaffRangeCode
        Get
            Return CType(getter("StaffRangeCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property StaffRangeCodeString() As String
        Get
            Return CType(getter("StaffRangeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FoundationFlag() As Boolean Implements ICustomerFormattedAddressView.FoundationFlag
        Get
            Return CType(getter("FoundationFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property FundRaisingMatchingFlag() As Boolean Implements ICustomerFormattedAddressView.FundRaisingMatchingFlag
        Get
            Return CType(getter("FundRaisingMatchingFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Percent and limit are both Decimal, so a stored 12.5 stays exactly 12.5 with no binary
    ''' rounding. Nothing gives 0, and no range check here stops a percent above 100.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingMatchingPercent() As Decimal Implements ICustomerFormattedAddressView.FundRaisingMatchingPercent
        Get
            Return CType(getter("FundRaisingMatchingPercent"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property FundRaisingMatchingLimit() As Decimal Implements ICustomerFormattedAddressView.FundRaisingMatchingLimit
        Get
            Return CType(getter("FundRaisingMatchingLimit"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property ListCode() As Core.ICode Implements ICustomerFormattedAddressView.ListCode
        Get
            Return CType(getter("ListCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property ListCodeString() As String
        Get
            Return CType(getter("ListCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property EnforceCommitteeStructureFlag() As Boolean Implements ICustomerFormattedAddressView.EnforceCommitteeStructureFlag
        Get
            Return CType(getter("EnforceCommitteeStructureFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' NotADuplicateFlag and the MergedTo... pair are read independently; a filled
    ''' MergedToMasterCustomer does not change what any other property here returns.
    ''' </summary>
    Public Overridable ReadOnly Property NotADuplicateFlag() As Boolean Implements ICustomerFormattedAddressView.NotADuplicateFlag
        Get
            Return CType(getter("NotADuplicateFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property MergedToMasterCustomer() As String Implements ICustomerFormattedAddressView.MergedToMasterCustomer
        Get
            Return CType(getter("MergedToMasterCustomer"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property MergedToSubCustomer() As Integer Implements ICustomerFormattedAddressView.MergedToSubCustomer
        Get
            Return CType(getter("MergedToSubCustomer"), Integer)
        End Get
    End Property

    Public Overridable ReadOnly Property ExhibitorFlag() As Boolean Implements ICustomerFormattedAddressView.ExhibitorFlag
        Get
            Return CType(getter("ExhibitorFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' VipCommitteePriority is an Integer, so 0 covers both a stored zero and a missing value. A
    ''' value outside the Integer range throws OverflowException.
    ''' </summary>
    Public Overridable ReadOnly Property VipCommitteePriority() As Integer Implements ICustomerFormattedAddressView.VipCommitteePriority
        Get
            Return CType(getter("VipCommitteePriority"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' The primary contact values are plain Strings; PrimaryUrl, PrimaryEmailAddress and the phones
    ''' are not validated or normalised here.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryPhone() As String Implements ICustomerFormattedAddressView.PrimaryPhone
        Get
            Return CType(getter("PrimaryPhone"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryFax() As String Implements ICustomerFormattedAddressView.PrimaryFax
        Get
            Return CType(getter("PrimaryFax"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements ICustomerFormattedAddressView.PrimaryEmailAddress
        Get
            Return CType(getter("PrimaryEmailAddress"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryUrl() As String Implements ICustomerFormattedAddressView.PrimaryUrl
        Get
            Return CType(getter("PrimaryUrl"), String)
        End Get
    End Property

    ''' <summary>
    ''' HomePhone and WorkPhone are looked up separately from PrimaryPhone, and the class does not
    ''' say which of them, if either, matches it.
    ''' </summary>
    Public Overridable ReadOnly Property HomePhone() As String Implements ICustomerFormattedAddressView.HomePhone
        Get
            Return CType(getter("HomePhone"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhone() As String Implements ICustomerFormattedAddressView.WorkPhone
        Get
            Return CType(getter("WorkPhone"), String)
        End Get
    End Property

    ''' <summary>
    ''' The three location codes are ICode lookups with ...String companions. They are not linked
    ''' here to the phone, fax or email values above, so a code can be present without a value.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryPhoneLocationCode() As Core.ICode Implements ICustomerFormattedAddressView.PrimaryPhoneLocationCode
        Get
            Return CType(getter("PrimaryPhoneLocationCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property PrimaryPhoneLocationCodeString() As String
        Get
            Return CType(getter("PrimaryPhoneLocationCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryFaxLocationCode() As Core.ICode Implements ICustomerFormattedAddressView.PrimaryFaxLocationCode
        Get
            Return CType(getter("PrimaryFaxLocationCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property PrimaryFaxLocationCodeString() As String
        Get
            Return CType(getter("PrimaryFaxLocationCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryEmailLocationCode() As Core.ICode Implements ICustomerFormattedAddressView.PrimaryEmailLocationCode
        Get
            Return CType(getter("PrimaryEmailLocationCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property PrimaryEmailLocationCodeString() As String
        Get
            Return CType(getter("PrimaryEmailLocationCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' The Publish flags only report stored values; the class applies none of them, so PrimaryPhone
    ''' is returned even when PublishPrimaryPhoneFlag is False.
    ''' </summary>
    Public Overridable ReadOnly Property PublishPrimaryPhoneFlag() As Boolean Implements ICustomerFormattedAddressView.PublishPrimaryPhoneFlag
        Get
            Return CType(getter("PublishPrimaryPhoneFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property PublishPrimaryFaxFlag() As Boolean Implements ICustomerFormattedAddressView.PublishPrimaryFaxFlag
        Get
            Return CType(getter("PublishPrimaryFaxFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements ICustomerFormattedAddressView.PublishPrimaryEmailFlag
        Get
            Return CType(getter("PublishPrimaryEmailFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property PublishHomePhoneFlag() As Boolean Implements ICustomerFormattedAddressView.PublishHomePhoneFlag
        Get
            Return CType(getter("PublishHomePhoneFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property PublishWorkPhoneFlag() As Boolean Implements ICustomerFormattedAddressView.PublishWorkPhoneFlag
        Get
            Return CType(getter("PublishWorkPhoneFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' DefaultLanguageCode is a String, not an ICode, so it has no ...String companion.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultLanguageCode() As String Implements ICustomerFormattedAddressView.DefaultLanguageCode
        Get
            Return CType(getter("DefaultLanguageCode"), String)
        End Get
    End Property

    ''' <summary>
    ''' ImageId is a Long like CustomerAddressId, so a missing id reads as 0.
    ''' </summary>
    Public Overridable ReadOnly Property ImageId() As Long Implements ICustomerFormattedAddressView.ImageId
        Get
            Return CType(getter("ImageId"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property PreferredCommunicationMethodCode() As Core.ICode Implements ICustomerFormattedAddressView.PreferredCommunicationMethodCode
        Get
            Return CType(getter("PreferredCommunicationMethodCode"), Core.ICode)
        End Get
    End Property
    Public ReadOnly Property PreferredCommunicationMethodCodeString() As String
        Get
            Return CType(getter("PreferredCommunicationMethodCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' LastFirstName and LastFirstFullName are stored strings; no reordering or comma insertion
    ''' happens here.
    ''' </summary>
    Public Overridable ReadOnly Property LastFirstName() As String Implements ICustomerFormattedAddressView.LastFirstName
        Get
            Return CType(getter("LastFirstName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LastFirstFullName() As String Implements ICustomerFormattedAddressView.LastFirstFullName
        Get
            Return CType(getter("LastFirstFullName"), String)
        End Get
    End Property

    ''' <summary>
    ''' Cusmastsubid, Cusmastsubidnozeros and Cusmastsubidnozerosparen are three separate stored
    ''' strings; none is derived from MasterCustomerId or SubCustomerId in this class.
    ''' </summary>
    Public Overridable ReadOnly Property Cusmastsubid() As String Implements ICustomerFormattedAddressView.Cusmastsubid
        Get
            Return CType(getter("Cusmastsubid"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Cusmastsubidnozeros() As String Implements ICustomerFormattedAddressView.Cusmastsubidnozeros
        Get
            Return CType(getter("Cusmastsubidnozeros"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Cusmastsubidnozerosparen() As String Implements ICustomerFormattedAddressView.Cusmastsubidnozerosparen
        Get
            Return CType(getter("Cusmastsubidnozerosparen"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Customerclassstatuscaption() As String Implements ICustomerFormattedAddressView.Customerclassstatuscaption
        Get
            Return CType(getter("Customerclassstatuscaption"), String)
        End Get
    End Property

    ''' <summary>
    ''' Age is a stored Integer, not computed from BirthDate here, so the two agree only as far as
    ''' the source data does. AgeClassification is likewise read, not derived.
    ''' </summary>
    Public Overridable ReadOnly Property Age() As Integer Implements ICustomerFormattedAddressView.Age
        Get
            Return CType(getter("Age"), Integer)
        End Get
    End Property

    Public Overridable ReadOnly Property AgeClassification() As String Implements ICustomerFormattedAddressView.AgeClassification
        Get
            Return CType(getter("AgeClassification"), String)
        End Get
    End Property

    ''' <summary>
    ''' Each internal or external value and its caption are separate lookups, and nothing here keeps
    ''' a caption and its value in step, so callers should check both.
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryphoneInternal() As String Implements ICustomerFormattedAddressView.PrimaryphoneInternal
        Get
            Return CType(getter("PrimaryphoneInternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryphoneInternalcaption() As String Implements ICustomerFormattedAddressView.PrimaryphoneInternalcaption
        Get
            Return CType(getter("PrimaryphoneInternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryphoneExternal() As String Implements ICustomerFormattedAddressView.PrimaryphoneExternal
        Get
            Return CType(getter("PrimaryphoneExternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PrimaryphoneExternalcaption() As String Implements ICustomerFormattedAddressView.PrimaryphoneExternalcaption
        Get
            Return CType(getter("PrimaryphoneExternalcaption"), String)
        End Get
    End Property

    ''' <summary>
    ''' EmailInternalcaption, EmailExternal and EmailExternalcaption, then the fax trio, follow the
    ''' same caption pattern as the primary phone values, with each string looked up separately.
    ''' </summary>
    Public Overridable ReadOnly Property EmailInternalcaption() As String Implements ICustomerFormattedAddressView.EmailInternalcaption
        Get
            Return CType(getter("EmailInternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property EmailExternal() As String Implements ICustomerFormattedAddressView.EmailExternal
        Get
            Return CType(getter("EmailExternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property EmailExternalcaption() As String Implements ICustomerFormattedAddressView.EmailExternalcaption
        Get
            Return CType(getter("EmailExternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FaxInternalcaption() As String Implements ICustomerFormattedAddressView.FaxInternalcaption
        Get
            Return CType(getter("FaxInternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FaxExternal() As String Implements ICustomerFormattedAddressView.FaxExternal
        Get
            Return CType(getter("FaxExternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property FaxExternalcaption() As String Implements ICustomerFormattedAddressView.FaxExternalcaption
        Get
            Return CType(getter("FaxExternalcaption"), String)
        End Get
    End Property

    ''' <summary>
    ''' WebCaption is a stored caption read on its own; PrimaryUrl above is a separate lookup.
    ''' </summary>
    Public Overridable ReadOnly Property WebCaption() As String Implements ICustomerFormattedAddressView.WebCaption
        Get
            Return CType(getter("WebCaption"), String)
        End Get
    End Property

    ''' <summary>
    ''' Home and work phones each have six String properties following the same naming pattern, all
    ''' read independently as stored text.
    ''' </summary>
    Public Overridable ReadOnly Property HomePhnotpriminternal() As String Implements ICustomerFormattedAddressView.HomePhnotpriminternal
        Get
            Return CType(getter("HomePhnotpriminternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property HomePhnotprimintcaption() As String Implements ICustomerFormattedAddressView.HomePhnotprimintcaption
        Get
            Return CType(getter("HomePhnotprimintcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property HomePhinternalcaption() As String Implements ICustomerFormattedAddressView.HomePhinternalcaption
        Get
            Return CType(getter("HomePhinternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property HomePhnotprimexternal() As String Implements ICustomerFormattedAddressView.HomePhnotprimexternal
        Get
            Return CType(getter("HomePhnotprimexternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property HomePhnotprimextcaption() As String Implements ICustomerFormattedAddressView.HomePhnotprimextcaption
        Get
            Return CType(getter("HomePhnotprimextcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property HomePhexternalcaption() As String Implements ICustomerFormattedAddressView.HomePhexternalcaption
        Get
            Return CType(getter("HomePhexternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhnotpriminternal() As String Implements ICustomerFormattedAddressView.WorkPhnotpriminternal
        Get
            Return CType(getter("WorkPhnotpriminternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhnotprimintcaption() As String Implements ICustomerFormattedAddressView.WorkPhnotprimintcaption
        Get
            Return CType(getter("WorkPhnotprimintcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhinternalcaption() As String Implements ICustomerFormattedAddressView.WorkPhinternalcaption
        Get
            Return CType(getter("WorkPhinternalcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhnotprimexternal() As String Implements ICustomerFormattedAddressView.WorkPhnotprimexternal
        Get
            Return CType(getter("WorkPhnotprimexternal"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhnotprimextcaption() As String Implements ICustomerFormattedAddressView.WorkPhnotprimextcaption
        Get
            Return CType(getter("WorkPhnotprimextcaption"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property WorkPhexternalcaption() As String Implements ICustomerFormattedAddressView.WorkPhexternalcaption
        Get
            Return CType(getter("WorkPhexternalcaption"), String)
        End Get
    End Property

    ''' <summary>
    ''' The audit fields close the record. Like every property here they are read-only, and the
    ''' class has no setter that could update them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerFormattedAddressView.AddedBy
        Get
            Return CType(getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerFormattedAddressView.AddedOn
        Get
            Return CType(getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerFormattedAddressView.ChangedBy
        Get
            Return CType(getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' ChangedOn is the last property and also the last name in the sortOrder array, so a property
    ''' added after it needs a new final entry there as well.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerFormattedAddressView.ChangedOn
        Get
            Return CType(getter("ChangedOn"), Date)
        End Get
    End Property


    ''' <summary>
    ''' Shared, so no instance is needed. It returns the bindable properties of the API type mapped
    ''' to ICustomerFormattedAddressView, ordered to match this class's declaration order: the names
    ''' listed below come first and anything else follows.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are inclusive, so sortOrder(154) allocates 155 slots, indices 0 to 154,
        ' one per listed property name.
        Dim sortOrder(154) As String
        ' attributes(0) allocates exactly one slot, which is filled with the Bindable filter
        ' further down.
        Dim attributes(0) As Attribute
        ' Names follow the order in which the properties are declared in the class, starting with
        ' the address-validation owner fields.
        sortOrder(0) = "AddressValidationOwnerMasterCustomer"
        sortOrder(1) = "AddressValidationOwnerSubCustomer"
        sortOrder(2) = "CustomerAddressId"
        sortOrder(3) = "AddressTypeCode"
        sortOrder(4) = "AddressStatusCode"
        sortOrder(5) = "CompanyName"
        sortOrder(6) = "AttentionLine"
        sortOrder(7) = "PersonalLine"
        sortOrder(8) = "JobTitle"
        sortOrder(9) = "MailStop"
        sortOrder(10) = "Address1"
        sortOrder(11) = "Address2"
        sortOrder(12) = "Address3"
        sortOrder(13) = "Address4"
        sortOrder(14) = "City"
        sortOrder(15) = "State"
        sortOrder(16) = "PostalCode"
        sortOrder(17) = "CountryCode"
        sortOrder(18) = "CountryDescription"
        sortOrder(19) = "ShortAddress"
        sortOrder(20) = "AddressLabel"
        sortOrder(21) = "FormattedDetailinternal"
        sortOrder(22) = "FormattedDetailexternal"
        sortOrder(23) = "FormattedDetaildirexternal"
        sortOrder(24) = "FormattedAddressinternal"
        sortOrder(25) = "FormattedAddressexternal"
        sortOrder(26) = "FormattedAddressdirexternal"
        sortOrder(27) = "PostalCarrierRoute"
        sortOrder(28) = "PostalDeliveryPoint"
        ' Only the ICode property's own name goes in the list; the ...String companions, such as
        ' PostalOverrideCodeString, have no entry.
        sortOrder(29) = "PostalOverrideCode"
        sortOrder(30) = "PostalErrorCode"
        sortOrder(31) = "County"
        sortOrder(32) = "CongressionalDistrict"
        sortOrder(33) = "SchoolDistrict"
        sortOrder(34) = "CommissionDistrict"
        sortOrder(35) = "WardDistrict"
        sortOrder(36) = "AssemblyDistrict"
        ' Boolean flags are not grouped together: APFlag at index 37 stays beside the address
        ' fields because the list mirrors declaration order only.
        sortOrder(37) = "APFlag"
        sortOrder(38) = "ShipToFlag"
        sortOrder(39) = "BillToFlag"
        sortOrder(40) = "AddressValidationDirectoryFlag"
        sortOrder(41) = "AddressValidationConfidentialFlag"
        sortOrder(42) = "AddressValidationDirectoryPriority"
        sortOrder(43) = "AddressValidationStatusCode"
        sortOrder(44) = "AddressValidationStatusChangeDate"
        sortOrder(45) = "RecurFlag"
        sortOrder(46) = "SeasonalStartDate"
        sortOrder(47) = "SeasonalEndDate"
        sortOrder(48) = "OneTimeUseFlag"
        sortOrder(49) = "OneTimeUseOrderNumber"
        ' MasterCustomerId sits at index 50, after all the address fields, so in the sorted result
        ' the address fields come before the customer identity fields.
        sortOrder(50) = "MasterCustomerId"
        sortOrder(51) = "SubCustomerId"
        sortOrder(52) = "CustomerOrganizationId"
        sortOrder(53) = "CustomerOrganizationUnitId"
        sortOrder(54) = "RecordType"
        sortOrder(55) = "SearchName"
        sortOrder(56) = "LabelName"
        sortOrder(57) = "NamePrefix"
        sortOrder(58) = "FirstName"
        sortOrder(59) = "MiddleName"
        sortOrder(60) = "LastName"
        sortOrder(61) = "NameSuffix"
        sortOrder(62) = "NameCredentials"
        sortOrder(63) = "Nickname"
        sortOrder(64) = "FormalSalutation"
        sortOrder(65) = "InformalSalutation"
        sortOrder(66) = "CustomerClassCode"
        sortOrder(67) = "CustomerStatusCode"
        sortOrder(68) = "CustomerStatusDate"
        sortOrder(69) = "AllowFaxFlag"
        sortOrder(70) = "AllowEmailFlag"
        sortOrder(71) = "AllowPhoneFlag"
        sortOrder(72) = "AllowLabelSalesFlag"
        sortOrder(73) = "AllowSolicitationFlag"
        sortOrder(74) = "AllowInternalMailFlag"
        sortOrder(75) = "SolicitationRemovalDate"
        sortOrder(76) = "CanPlaceOrderFlag"
        sortOrder(77) = "BillPrimaryAccountFlag"
        sortOrder(78) = "BillPrimaryEmployerFlag"
        sortOrder(79) = "TaxableFlag"
        sortOrder(80) = "FederalTaxId"
        sortOrder(81) = "VATId"
        sortOrder(82) = "TaxExemptId"
        sortOrder(83) = "SSN"
        sortOrder(84) = "GenderCode"
        sortOrder(85) = "BirthDate"
        sortOrder(86) = "EthnicityCode"
        sortOrder(87) = "AnnualIncomeRangeCode"
        sortOrder(88) = "JobFunctionCode"
        sortOrder(89) = "PrimaryJobTitle"
        sortOrder(90) = "RevenueRangeCode"
        sortOrder(91) = "StaffRangeCode"
        sortOrder(92) = "FoundationFlag"
        sortOrder(93) = "FundRaisingMatchingFlag"
        sortOrder(94) = "FundRaisingMatchingPercent"
        sortOrder(95) = "FundRaisingMatchingLimit"
        sortOrder(96) = "ListCode"
        sortOrder(97) = "EnforceCommitteeStructureFlag"
        sortOrder(98) = "NotADuplicateFlag"
        sortOrder(99) = "MergedToMasterCustomer"
        sortOrder(100) = "MergedToSubCustomer"
        sortOrder(101) = "ExhibitorFlag"
        sortOrder(102) = "VipCommitteePriority"
        sortOrder(103) = "PrimaryPhone"
        sortOrder(104) = "PrimaryFax"
        sortOrder(105) = "PrimaryEmailAddress"
        sortOrder(106) = "PrimaryUrl"
        sortOrder(107) = "HomePhone"
        sortOrder(108) = "WorkPhone"
        sortOrder(109) = "PrimaryPhoneLocationCode"
        sortOrder(110) = "PrimaryFaxLocationCode"
        sortOrder(111) = "PrimaryEmailLocationCode"
        sortOrder(112) = "PublishPrimaryPhoneFlag"
        sortOrder(113) = "PublishPrimaryFaxFlag"
        sortOrder(114) = "PublishPrimaryEmailFlag"
        sortOrder(115) = "PublishHomePhoneFlag"
        sortOrder(116) = "PublishWorkPhoneFlag"
        sortOrder(117) = "DefaultLanguageCode"
        sortOrder(118) = "ImageId"
        sortOrder(119) = "PreferredCommunicationMethodCode"
        sortOrder(120) = "LastFirstName"
        sortOrder(121) = "LastFirstFullName"
        ' Entries such as Cusmastsubid must match the property names character for character,
        ' because Sort matches by name; a misspelt entry does not put the intended property in its
        ' slot.
        sortOrder(122) = "Cusmastsubid"
        sortOrder(123) = "Cusmastsubidnozeros"
        sortOrder(124) = "Cusmastsubidnozerosparen"
        sortOrder(125) = "Customerclassstatuscaption"
        ' Age and AgeClassification at indices 126 and 127 keep their declaration order; the sort
        ' does not group properties by type or meaning.
        sortOrder(126) = "Age"
        sortOrder(127) = "AgeClassification"
        sortOrder(128) = "PrimaryphoneInternal"
        sortOrder(129) = "PrimaryphoneInternalcaption"
        sortOrder(130) = "PrimaryphoneExternal"
        sortOrder(131) = "PrimaryphoneExternalcaption"
        sortOrder(132) = "EmailInternalcaption"
        sortOrder(133) = "EmailExternal"
        sortOrder(134) = "EmailExternalcaption"
        sortOrder(135) = "FaxInternalcaption"
        sortOrder(136) = "FaxExternal"
        sortOrder(137) = "FaxExternalcaption"
        sortOrder(138) = "WebCaption"
        sortOrder(139) = "HomePhnotpriminternal"
        sortOrder(140) = "HomePhnotprimintcaption"
        sortOrder(141) = "HomePhinternalcaption"
        sortOrder(142) = "HomePhnotprimexternal"
        sortOrder(143) = "HomePhnotprimextcaption"
        sortOrder(144) = "HomePhexternalcaption"
        sortOrder(145) = "WorkPhnotpriminternal"
        sortOrder(146) = "WorkPhnotprimintcaption"
        sortOrder(147) = "WorkPhinternalcaption"
        sortOrder(148) = "WorkPhnotprimexternal"
        sortOrder(149) = "WorkPhnotprimextcaption"
        sortOrder(150) = "WorkPhexternalcaption"
        ' The audit fields take the last four slots, 151 to 154, matching their place at the end
        ' of the class.
        sortOrder(151) = "AddedBy"
        sortOrder(152) = "AddedOn"
        sortOrder(153) = "ChangedBy"
        ' Index 154 is the last slot the bound allows. Adding a property means raising the bound
        ' in the Dim, or the new assignment throws IndexOutOfRangeException at run time.
        sortOrder(154) = "ChangedOn"
        ' BindableAttribute(True) is the single entry in the attribute filter handed to
        ' App.TypeCache.GetProperties below.
        attributes(0) = New ComponentModel.BindableAttribute(True)
        ' The type comes from App.GetAPITypeForInterface rather than
        ' GetType(CustomerFormattedAddressView). The descriptors therefore describe whatever type
        ' App maps the interface to, and the lookup goes through App.TypeCache.
        Dim pdc As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties( _
        App.GetAPITypeForInterface(GetType(ICustomerFormattedAddressView)), attributes)
        ' Sort(String()) returns a new collection: names found in sortOrder come first in array
        ' order, and the remaining descriptors follow in the collection's default order, usually
        ' alphabetical. For example, a descriptor named AddressTypeCodeString, if present, matches
        ' no entry and lands after the listed names; pdc itself is left unsorted.
        Return pdc.Sort(sortOrder)
    End Function
End Class
End Namespace
