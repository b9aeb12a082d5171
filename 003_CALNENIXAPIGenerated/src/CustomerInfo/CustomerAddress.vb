' Wraps one customer address as a BusinessObject whose data properties read and write named fields
' through the inherited Getter and Setter, each converting the stored object to its declared type.
' Code-valued fields appear twice, once as an ICode and once as a String wrapper that reads the
' same field with an extra flag and writes by looking the text up in the current code's List. A
' few flags (edit permission, validation state, change date, footnote text) are held in Friend
' fields outside that field store, so only code in this assembly can set the read-only ones. The
' shared PropertyDescriptors function returns the bindable properties of the ICustomerAddress API
' type, ordered by a fixed list of stored field names.
Imports System.ComponentModel
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared.Globalization
Imports CALNENIX.Server.CDQP
Imports CALNENIX.Server.CDQP.Messages

Namespace CustomerInfo
''' <summary>
''' Serializable works together with the (info, context) constructor further down, which passes
''' deserialization to BusinessObject; the Description text is what System.ComponentModel consumers
''' read for this type.
''' </summary>
<Serializable(), Description("Customer Address")>
Public Class CustomerAddress
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerAddress

    ''' <summary>
    ''' The Friend fields below are kept outside the Getter/Setter store, so writing them never
    ''' passes through Setter and none of them is in the PropertyDescriptors name list; _CanEdit
    ''' starts False and has no public setter.
    ''' </summary>
    Friend _CanEdit As Boolean
    Friend _IsAddressValidated As Boolean
    Friend _IsAddressValidationAutoRespond As Boolean
    ''' <summary>
    ''' Starts at Date's default value (1 January 0001, midnight) until code in this assembly
    ''' assigns it; AddressChangeDate only exposes it.
    ''' </summary>
    Friend _AddressChangeDate As Date
    Friend _CanAddressFieldsBeMarkedRequired As Boolean
    ''' <summary>
    ''' Initialised to String.Empty so that DPVFootnote returns an empty string, not Nothing, before
    ''' anything assigns the field.
    ''' </summary>
    Friend _DPVFootnote As String = String.Empty

#Region " Contructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object joins the container without caller-supplied row
    ''' data; use the two-argument overload to attach an existing DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: info and context go unchanged to BusinessObject, and this class
    ''' restores none of its own Friend fields here.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " IBusinessObject type Properties "

    ''' <summary>
    ''' Reports a type rather than an instance, so the answer is CustomerAddresses even for objects
    ''' built with the parameterless or schema constructors.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CustomerAddresses)
        End Get
    End Property

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Each data property uses one pattern: the getter asks Getter for the field by name and
    ''' converts it with CLng, CStr, CInt, CBool, CDate or CDec, and the setter hands Value to
    ''' Setter under the same name. The string is the only link between property and stored field,
    ''' so it must match exactly; if Getter returns Nothing, CLng gives 0 while CStr gives Nothing.
    ''' </summary>
    Public Overridable Property CustomerAddressId() As Long Implements ICustomerAddress.CustomerAddressId
        Get
            Return CLng(Getter("CustomerAddressId"))
        End Get
        Set
            Setter("CustomerAddressId", Value)
        End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements ICustomerAddress.MasterCustomerId
        Get
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements ICustomerAddress.SubCustomerId
        Get
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property Address1() As String Implements ICustomerAddress.Address1
        Get
            Return CStr(Getter("Address1"))
        End Get
        Set
            Setter("Address1", Value)
        End Set
    End Property

    Public Overridable Property Address2() As String Implements ICustomerAddress.Address2
        Get
            Return CStr(Getter("Address2"))
        End Get
        Set
            Setter("Address2", Value)
        End Set
    End Property

    Public Overridable Property Address3() As String Implements ICustomerAddress.Address3
        Get
            Return CStr(Getter("Address3"))
        End Get
        Set
            Setter("Address3", Value)
        End Set
    End Property

    Public Overridable Property Address4() As String Implements ICustomerAddress.Address4
        Get
            Return CStr(Getter("Address4"))
        End Get
        Set
            Setter("Address4", Value)
        End Set
    End Property

    Public Overridable Property City() As String Implements ICustomerAddress.City
        Get
            Return CStr(Getter("City"))
        End Get
        Set
            Setter("City", Value)
        End Set
    End Property

    Public Overridable Property State() As String Implements ICustomerAddress.State
        Get
            Return CStr(Getter("State"))
        End Get
        Set
            Setter("State", Value)
        End Set
    End Property

    Public Overridable Property PostalCode() As String Implements ICustomerAddress.PostalCode
        Get
            Return CStr(Getter("PostalCode"))
        End Get
        Set
            Setter("PostalCode", Value)
        End Set
    End Property

    Public Overridable Property CountryDescription() As String Implements ICustomerAddress.CountryDescription
        Get
            Return CStr(Getter("CountryDescription"))
        End Get
        Set
            Setter("CountryDescription", Value)
        End Set
    End Property

    Public Overridable Property County() As String Implements ICustomerAddress.County
        Get
            Return CStr(Getter("County"))
        End Get
        Set
            Setter("County", Value)
        End Set
    End Property

    Public Overridable Property FormattedAddress() As String Implements ICustomerAddress.FormattedAddress
        Get
            Return CStr(Getter("FormattedAddress"))
        End Get
        Set
            Setter("FormattedAddress", Value)
        End Set
    End Property

    ''' <summary>
    ''' CType returns Nothing unchanged, but a stored object that does not implement ICode raises
    ''' InvalidCastException here.
    ''' </summary>
    Public Overridable Property AddressStatusCode() As ICode Implements ICustomerAddress.AddressStatusCode
        Get
            Return CType(Getter("AddressStatusCode"), ICode)
        End Get
        Set
            Setter("AddressStatusCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' String view of the same field as AddressStatusCode: the getter passes True as Getter's
    ''' second argument and converts the result with CStr. The setter finds value in the List of the
    ''' current code, turns the match into a code object with ToCodeObject and assigns it through
    ''' AddressStatusCode, so the write still reaches Setter. Unlike the ICode property it is not
    ''' Overridable.
    ''' </summary>
    Public Property AddressStatusCodeString() As String Implements ICustomerAddress.AddressStatusCodeString
        Get
            Return CStr(Getter("AddressStatusCode", True))
        End Get
        Set(value As String)
            ' The lookup goes through the code held before this assignment, since List is reached
            ' from the current AddressStatusCode value.
            AddressStatusCode = AddressStatusCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property OneTimeUseFlag() As Boolean Implements ICustomerAddress.OneTimeUseFlag
        Get
            Return CBool(Getter("OneTimeUseFlag"))
        End Get
        Set
            Setter("OneTimeUseFlag", Value)
        End Set
    End Property

    Public Overridable Property PostalCarrierRoute() As String Implements ICustomerAddress.PostalCarrierRoute
        Get
            Return CStr(Getter("PostalCarrierRoute"))
        End Get
        Set
            Setter("PostalCarrierRoute", Value)
        End Set
    End Property

    Public Overridable Property PostalDeliveryPoint() As String Implements ICustomerAddress.PostalDeliveryPoint
        Get
            Return CStr(Getter("PostalDeliveryPoint"))
        End Get
        Set
            Setter("PostalDeliveryPoint", Value)
        End Set
    End Property

    Public Overridable Property PostalOverrideCode() As ICode Implements ICustomerAddress.PostalOverrideCode
        Get
            Return CType(Getter("PostalOverrideCode"), ICode)
        End Get
        Set
            Setter("PostalOverrideCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text wrapper as AddressStatusCodeString, applied to the PostalOverrideCode field.
    ''' </summary>
    Public Property PostalOverrideCodeString() As String Implements ICustomerAddress.PostalOverrideCodeString
        Get
            Return CStr(Getter("PostalOverrideCode", True))
        End Get
        Set(value As String)
            PostalOverrideCode = PostalOverrideCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property PostalErrorCode() As ICode Implements ICustomerAddress.PostalErrorCode
        Get
            Return CType(Getter("PostalErrorCode"), ICode)
        End Get
        Set
            Setter("PostalErrorCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text wrapper, over the PostalErrorCode field.
    ''' </summary>
    Public Property PostalErrorCodeString() As String Implements ICustomerAddress.PostalErrorCodeString
        Get
            Return CStr(Getter("PostalErrorCode", True))
        End Get
        Set(value As String)
            PostalErrorCode = PostalErrorCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property CongressionalDistrict() As String Implements ICustomerAddress.CongressionalDistrict
        Get
            Return CStr(Getter("CongressionalDistrict"))
        End Get
        Set
            Setter("CongressionalDistrict", Value)
        End Set
    End Property

    Public Overridable Property SchoolDistrict() As String Implements ICustomerAddress.SchoolDistrict
        Get
            Return CStr(Getter("SchoolDistrict"))
        End Get
        Set
            Setter("SchoolDistrict", Value)
        End Set
    End Property

    Public Overridable Property CommissionDistrict() As String Implements ICustomerAddress.CommissionDistrict
        Get
            Return CStr(Getter("CommissionDistrict"))
        End Get
        Set
            Setter("CommissionDistrict", Value)
        End Set
    End Property

    Public Overridable Property WardDistrict() As String Implements ICustomerAddress.WardDistrict
        Get
            Return CStr(Getter("WardDistrict"))
        End Get
        Set
            Setter("WardDistrict", Value)
        End Set
    End Property

    Public Overridable Property AssemblyDistrict() As String Implements ICustomerAddress.AssemblyDistrict
        Get
            Return CStr(Getter("AssemblyDistrict"))
        End Get
        Set
            Setter("AssemblyDistrict", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters here, so callers
    ''' cannot change them through this class, yet all five are still in the PropertyDescriptors
    ''' name list.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerAddress.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerAddress.AddedOn
        Get
            ' CDate of Nothing yields Date's default value rather than raising an error.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerAddress.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerAddress.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerAddress.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Read-only reference object taken from the field store and cast to the interface; it is not
    ''' in the PropertyDescriptors name list.
    ''' </summary>
    Public Overridable ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerAddressDetails Implements ICustomerAddress.Details
        Get
            Return CType(Getter("Details"), CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
        End Get
    End Property

#Region " References "

    ''' <summary>
    ''' The properties in this region are read-only and are cast to interface types; none of their
    ''' names is in the PropertyDescriptors list, so if the type cache returns any of them, Sort
    ''' places them after the listed names.
    ''' </summary>
    Public Overridable ReadOnly Property Country() As CALNENIX.API.ApplicationInfo.IApplicationCountry Implements ICustomerAddress.Country
        Get
            Return CType(Getter("Country"), CALNENIX.API.ApplicationInfo.IApplicationCountry)
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerAddressStructures() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures Implements ICustomerAddress.CustomerAddressStructures
        Get
            Return CType(Getter("CustomerAddressStructures"), CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
        End Get
    End Property

    ''' <summary>
    ''' A separate field name from CustomerAddressStructures, though both return
    ''' ICustomerAddressStructures; each is its own Getter lookup.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerAddressStructuresAll() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures Implements ICustomerAddress.CustomerAddressStructuresAll
        Get
            Return CType(Getter("CustomerAddressStructuresAll"), CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
        End Get
    End Property

    Public Overridable ReadOnly Property PostalCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes Implements ICustomerAddress.PostalCodeInfo
        Get
            Return CType(Getter("PostalCodeInfo"), CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
        End Get
    End Property

    Public Overridable ReadOnly Property StateInfo() As CALNENIX.API.ApplicationInfo.IApplicationStates Implements ICustomerAddress.StateInfo
        Get
            Return CType(Getter("StateInfo"), CALNENIX.API.ApplicationInfo.IApplicationStates)
        End Get
    End Property

    ''' <summary>
    ''' Same return type as PostalCodeInfo but a different field name, so the two can hold different
    ''' objects.
    ''' </summary>
    Public Overridable ReadOnly Property CityInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes Implements ICustomerAddress.CityInfo
        Get
            Return CType(Getter("CityInfo"), CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
        End Get
    End Property

#End Region

#End Region

#Region " ICustomerAddress "

    ''' <summary>
    ''' Reads the Friend field, not the field store, so its value is whatever code in this assembly
    ''' last assigned, and False by default.
    ''' </summary>
    Public Overridable ReadOnly Property CanEdit() As Boolean Implements ICustomerAddress.CanEdit
        Get
            Return _CanEdit
        End Get
    End Property

    Public Overridable Property CountryCode() As ICode Implements ICustomerAddress.CountryCode
        Get
            Return CType(Getter("CountryCode"), ICode)
        End Get
        Set
            Setter("CountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text wrapper as AddressStatusCodeString, over CountryCode; the separate
    ''' IsDefaultCountryCode flag is not touched by this setter.
    ''' </summary>
    Public Property CountryCodeString() As String Implements ICustomerAddress.CountryCodeString
        Get
            Return CStr(Getter("CountryCode", True))
        End Get
        Set(value As String)
            CountryCode = CountryCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property ValidatedBy() As String Implements ICustomerAddress.ValidatedBy
        Get
            Return CStr(Getter("ValidatedBy"))
        End Get
        Set
            Setter("ValidatedBy", Value)
        End Set
    End Property

    ''' <summary>
    ''' Settable, unlike AddedOn and ChangedOn, and converted with CDate the same way.
    ''' </summary>
    Public Overridable Property ValidatedOn() As Date Implements ICustomerAddress.ValidatedOn
        Get
            Return CDate(Getter("ValidatedOn"))
        End Get
        Set
            Setter("ValidatedOn", Value)
        End Set
    End Property

    Public Overridable Property FIPSCountyNumber() As String Implements ICustomerAddress.FIPSCountyNumber
        Get
            Return CStr(Getter("FIPSCountyNumber"))
        End Get
        Set
            Setter("FIPSCountyNumber", Value)
        End Set
    End Property

    Public Overridable Property RDICode() As ICode Implements ICustomerAddress.RDICode
        Get
            Return CType(Getter("RDICode"), ICode)
        End Get
        Set
            Setter("RDICode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text wrapper, over the RDICode field.
    ''' </summary>
    Public Property RDICodeString() As String Implements ICustomerAddress.RDICodeString
        Get
            Return CStr(Getter("RDICode", True))
        End Get
        Set(ByVal value As String)
            RDICode = RDICode.List(value).ToCodeObject()
        End Set
    End Property

#Region " DPV "

    Public Overridable Property USLotCode() As String Implements ICustomerAddress.USLotCode
        Get
            Return CStr(Getter("USLotCode"))
        End Get
        Set
            Setter("USLotCode", Value)
        End Set
    End Property

    Public Overridable Property USLotSequence() As String Implements ICustomerAddress.USLotSequence
        Get
            Return CStr(Getter("USLotSequence"))
        End Get
        Set
            Setter("USLotSequence", Value)
        End Set
    End Property

    Public Overridable Property USLotHex() As String Implements ICustomerAddress.USLotHex
        Get
            Return CStr(Getter("USLotHex"))
        End Get
        Set
            Setter("USLotHex", Value)
        End Set
    End Property

    Public Overridable Property DPVStatusCode() As ICode Implements ICustomerAddress.DPVStatusCode
        Get
            Return CType(Getter("DPVStatusCode"), ICode)
        End Get
        Set
            Setter("DPVStatusCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text wrapper, over the DPVStatusCode field.
    ''' </summary>
    Public Property DPVStatusCodeString() As String Implements ICustomerAddress.DPVStatusCodeString
        Get
            Return CStr(Getter("DPVStatusCode", True))
        End Get
        Set(ByVal value As String)
            DPVStatusCode = DPVStatusCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property DPVCMRACode() As ICode Implements ICustomerAddress.DPVCMRACode
        Get
            Return CType(Getter("DPVCMRACode"), ICode)
        End Get
        Set
            Setter("DPVCMRACode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text wrapper, over the DPVCMRACode field.
    ''' </summary>
    Public Property DPVCMRACodeString() As String Implements ICustomerAddress.DPVCMRACodeString
        Get
            Return CStr(Getter("DPVCMRACode", True))
        End Get
        Set(ByVal value As String)
            DPVCMRACode = DPVCMRACode.List(value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Backed by a plain field, so assigning it does not write ValidatedBy or ValidatedOn; callers
    ''' that record validation have to set those stored fields themselves.
    ''' </summary>
    Public Overridable Property IsAddressValidated() As Boolean Implements ICustomerAddress.IsAddressValidated
        Get
            Return _IsAddressValidated
        End Get
        Set(ByVal value As Boolean)
            _IsAddressValidated = value
        End Set
    End Property

    ''' <summary>
    ''' Plain field like IsAddressValidated, so its value is not part of the field store and not in
    ''' the PropertyDescriptors list.
    ''' </summary>
    Public Overridable Property IsAddressValidationAutoRespond() As Boolean Implements ICustomerAddress.IsAddressValidationAutoRespond
        Get
            Return _IsAddressValidationAutoRespond
        End Get
        Set(ByVal value As Boolean)
            _IsAddressValidationAutoRespond = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only to callers; the value comes from _AddressChangeDate, which only code in this
    ''' assembly can assign.
    ''' </summary>
    Public Overridable ReadOnly Property AddressChangeDate() As Date Implements ICustomerAddress.AddressChangeDate
        Get
            Return _AddressChangeDate
        End Get
    End Property

#End Region

    Public Overridable Property IsDefaultCountryCode() As Boolean Implements ICustomerAddress.IsDefaultCountryCode
        Get
            Return CBool(Getter("IsDefaultCountryCode"))
        End Get
        Set
            Setter("IsDefaultCountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Plain field with no link to any stored value; setting it changes nothing in the field store.
    ''' </summary>
    Public Overridable Property CanAddressFieldsBeMarkedRequired() As Boolean Implements ICustomerAddress.CanAddressFieldsBeMarkedRequired
        Get
            Return _CanAddressFieldsBeMarkedRequired
        End Get
        Set(ByVal value As Boolean)
            _CanAddressFieldsBeMarkedRequired = value
        End Set
    End Property

    ''' <summary>
    ''' Decimal through CDec, so a Nothing from Getter reads as 0; Longitude below follows the same
    ''' rule.
    ''' </summary>
    Public Overridable Property Latitude() As Decimal Implements ICustomerAddress.Latitude
        Get
            Return CDec(Getter("Latitude"))
        End Get
        Set
            Setter("Latitude", Value)
        End Set
    End Property

    Public Overridable Property Longitude() As Decimal Implements ICustomerAddress.Longitude
        Get
            Return CDec(Getter("Longitude"))
        End Get
        Set
            Setter("Longitude", Value)
        End Set
    End Property

    ''' <summary>
    ''' DPVFootnoteCode is a stored, settable field, while DPVFootnote below reads the separate
    ''' Friend field, so setting this code does not change DPVFootnote within this class.
    ''' </summary>
    Public Overridable Property DPVFootnoteCode() As String Implements ICustomerAddress.DPVFootnoteCode
        Get
            Return CStr(Getter("DPVFootnoteCode"))
        End Get
        Set
            Setter("DPVFootnoteCode", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property DPVFootnote() As String Implements ICustomerAddress.DPVFootnote
        Get
            Return _DPVFootnote
        End Get
    End Property

    ''' <summary>
    ''' Stored and returned as text through CStr, unlike OneTimeUseFlag, which is converted with
    ''' CBool; compare it as a string. DPVMailCanBeDeliveredFlag below is handled the same way.
    ''' </summary>
    Public Overridable Property DPVVacantFlag() As String Implements ICustomerAddress.DPVVacantFlag
        Get
            Return CStr(Getter("DPVVacantFlag"))
        End Get
        Set
            Setter("DPVVacantFlag", Value)
        End Set
    End Property

    Public Overridable Property DPVMailCanBeDeliveredFlag() As String Implements ICustomerAddress.DPVMailCanBeDeliveredFlag
        Get
            Return CStr(Getter("DPVMailCanBeDeliveredFlag"))
        End Get
        Set
            Setter("DPVMailCanBeDeliveredFlag", Value)
        End Set
    End Property

    Public Overridable Property FormattedCityStatePostal() As String Implements ICustomerAddress.FormattedCityStatePostal
        Get
            Return CStr(Getter("FormattedCityStatePostal"))
        End Get
        Set
            Setter("FormattedCityStatePostal", Value)
        End Set
    End Property

#Region " Customer Information from the Populating proc "

    ''' <summary>
    ''' Read-only ICustomer object taken from the field store; it has no setter and is not in the
    ''' PropertyDescriptors list.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInformation() As CALNENIX.API.CustomerInfo.ICustomer Implements ICustomerAddress.CustomerInformation
        Get
            Return CType(Getter("CustomerInformation"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

#End Region

#Region " Geographic Location "

    Public Overridable ReadOnly Property AddressLocation() As CALNENIX.API.CustomerInfo.ICustomerAddressGeographicLocation Implements ICustomerAddress.AddressLocation
        Get
            Return CType(Getter("AddressLocation"), CALNENIX.API.CustomerInfo.ICustomerAddressGeographicLocation)
        End Get
    End Property

#End Region

#Region " Formatted Address for SFDC "

    ''' <summary>
    ''' Stored text field handled like FormattedAddress; its name is the last entry (index 46) in
    ''' the PropertyDescriptors list.
    ''' </summary>
    Public Overridable Property SFDCFormattedAddress() As String Implements ICustomerAddress.SFDCFormattedAddress
        Get
            Return CStr(Getter("SFDCFormattedAddress"))
        End Get
        Set
            Setter("SFDCFormattedAddress", Value)
        End Set
    End Property

#End Region

#End Region

#Region "Methods"

    Protected Overridable Sub BuildFormattedAddress() Implements ICustomerAddress.BuildFormattedAddress
        Throw New NotImplementedException(" BuildFormattedAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Function ValidateAddress() As ValidateAddressResponse Implements ICustomerAddress.ValidateAddress
        Throw New NotImplementedException(" ValidateAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GeoCodeAdddress() As GeoCodeAddressResponse Implements ICustomerAddress.GeoCodeAdddress
        Throw New NotImplementedException(" GeoCodeAdddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsPostalCodeValid() As Boolean Implements ICustomerAddress.IsPostalCodeValid
        Throw New NotImplementedException(" IsPostalCodeValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsCityValid() As Boolean Implements ICustomerAddress.IsCityValid
        Throw New NotImplementedException(" IsCityValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CanUpdateAddress() As Boolean Implements ICustomerAddress.CanUpdateAddress
        Throw New NotImplementedException(" CanUpdateAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetFormattedCityStateAndCountry() As String Implements ICustomerAddress.GetFormattedCityStateAndCountry
        Throw New NotImplementedException(" GetFormattedCityStateAndCountry is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Shared, so it needs no instance; it returns descriptors for the ICustomerAddress API type,
    ''' filtered to bindable members and put in the order of the names below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim attributes As Attribute()
        Dim properties As PropertyDescriptorCollection
        ' An upper bound of 46 gives 47 slots, matching the assignments 0 through 46; adding a
        ' name means raising this bound as well, or the new assignment raises
        ' IndexOutOfRangeException.
        Dim propertyNames(46) As String
        ' One slot, filled with the BindableAttribute further down, so the property lookup uses
        ' exactly one attribute filter.
        attributes = New Attribute(0) {}
        ' The order here is the display order after sorting; it leaves out the String code
        ' wrappers, the reference properties and the properties backed by Friend fields.
        propertyNames(0) = "CustomerAddressId"
        propertyNames(1) = "MasterCustomerId"
        propertyNames(2) = "SubCustomerId"
        propertyNames(3) = "Address1"
        propertyNames(4) = "Address2"
        propertyNames(5) = "Address3"
        propertyNames(6) = "Address4"
        propertyNames(7) = "City"
        propertyNames(8) = "State"
        propertyNames(9) = "PostalCode"
        propertyNames(10) = "CountryDescription"
        propertyNames(11) = "County"
        propertyNames(12) = "FormattedAddress"
        propertyNames(13) = "AddressStatusCode"
        propertyNames(14) = "OneTimeUseFlag"
        propertyNames(15) = "PostalCarrierRoute"
        propertyNames(16) = "PostalDeliveryPoint"
        propertyNames(17) = "PostalOverrideCode"
        propertyNames(18) = "PostalErrorCode"
        propertyNames(19) = "CongressionalDistrict"
        propertyNames(20) = "SchoolDistrict"
        propertyNames(21) = "CommissionDistrict"
        propertyNames(22) = "WardDistrict"
        propertyNames(23) = "AssemblyDistrict"
        propertyNames(24) = "AddedBy"
        propertyNames(25) = "AddedOn"
        propertyNames(26) = "ChangedBy"
        propertyNames(27) = "ChangedOn"
        propertyNames(28) = "ConcurrencyId"
        propertyNames(29) = "CountryCode"
        propertyNames(30) = "ValidatedBy"
        propertyNames(31) = "ValidatedOn"
        propertyNames(32) = "FIPSCountyNumber"
        propertyNames(33) = "RDICode"
        propertyNames(34) = "USLotCode"
        propertyNames(35) = "USLotSequence"
        propertyNames(36) = "USLotHex"
        propertyNames(37) = "DPVStatusCode"
        propertyNames(38) = "DPVCMRACode"
        propertyNames(39) = "IsDefaultCountryCode"
        propertyNames(40) = "Latitude"
        propertyNames(41) = "Longitude"
        propertyNames(42) = "DPVFootnoteCode"
        propertyNames(43) = "DPVVacantFlag"
        propertyNames(44) = "DPVMailCanBeDeliveredFlag"
        propertyNames(45) = "FormattedCityStatePostal"
        propertyNames(46) = "SFDCFormattedAddress"
        ' BindableAttribute(True) is the filter passed to the lookup, so only properties it
        ' accepts as bindable are returned.
        attributes(0) = New BindableAttribute(True)
        ' Descriptors come from the type that GetAPITypeForInterface returns for ICustomerAddress
        ' rather than from GetType(CustomerAddress), read through App.TypeCache.
        properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAddress)), attributes)
        ' PropertyDescriptorCollection.Sort(names) returns a new collection with the named
        ' properties first, in array order, and the rest in default alphabetical order; for
        ' example, Address1 comes before any unlisted Country descriptor.
        Return properties.Sort(propertyNames)
    End Function

#End Region
End Class
End Namespace
