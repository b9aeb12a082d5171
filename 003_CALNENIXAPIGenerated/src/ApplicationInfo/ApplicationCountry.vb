Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo

Namespace ApplicationInfo

    ''' <summary>
    ''' ApplicationCountry generated object.  This object should never be modified.
    ''' </summary>
    <Description("Application Country"), Serializable()> _
    Public Class ApplicationCountry
        Inherits BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationCountry

#Region " Constructors "
        ''' <summary>
        ''' Creates an instance through the base constructor with no container or row.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Nothing is passed as the row, so the object starts without a data row to read from,
        ''' unlike the overload below.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing row inside its owning collection. Property getters and
        ''' setters then work through Getter and Setter on that row's fields.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(schema)
        End Sub

        ''' <summary>
        ''' This is the constructor shape that runtime deserialization calls when the base type
        ''' implements ISerializable. Removing it would break deserializing a serialized instance.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Factory Methods "

#End Region

#Region " Shared Members "
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names the collection type that holds this object. It must stay
                ' ApplicationCountries for the container to match.
                Return GetType(ApplicationCountries)
            End Get
        End Property
#End Region

#Region " Event Handlers "
#End Region

#Region " Constants "
#End Region

#Region " Private Members "
#End Region

#Region " Public Methods "

#End Region

#Region " Protected/Friend Methods "
#End Region

#Region " Private Methods "

#End Region

#Region " Finders "
#End Region

#Region " Properties "

    ''' <summary>
    ''' Key Field. Max length 5. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Key Field. Max length 5. ")> Public Overridable Property CountryCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.CountryCode
        Get
            ' This is the key field. CType leaves a Nothing string as Nothing, so an unset code
            ' comes back as Nothing rather than an empty string.
            Return CType(Getter("CountryCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 60. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 60. This is a business property. ")> Public Overridable Property CountryDescription() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.CountryDescription
        Get
            Return CType(Getter("CountryDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CountryDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Required. Default value: 0. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Default value: 0. This is a business property. ")> Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ActiveFlag
        Get
            ' CType turns Nothing into False, so an unset flag reads as False.
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Required. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. This is a business property. ")> Public Overridable Property ValidateStateFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ValidateStateFlag
        Get
            Return CType(Getter("ValidateStateFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ValidateStateFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Required. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. This is a business property. ")> Public Overridable Property ValidatePostalCodeFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ValidatePostalCodeFlag
        Get
            Return CType(Getter("ValidatePostalCodeFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ValidatePostalCodeFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 20. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 20. This is a business property. ")> Public Overridable Property PhoneCountryCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.PhoneCountryCode
        Get
            Return CType(Getter("PhoneCountryCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PhoneCountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 30. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 30. This is a business property. ")> Public Overridable Property PhoneFormat() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.PhoneFormat
        Get
            Return CType(Getter("PhoneFormat"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PhoneFormat", Value)
        End Set
    End Property

    ''' <summary>
    ''' Required. Default value: 0. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Default value: 0. This is a business property. ")> Public Overridable Property EuCountryFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.EuCountryFlag
        Get
            Return CType(Getter("EuCountryFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("EuCountryFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 30. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 30. This is a business property. ")> Public Overridable Property VATPrefix() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.VATPrefix
        Get
            Return CType(Getter("VATPrefix"), String)
        End Get
        Set(ByVal Value As String)
            Setter("VATPrefix", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 5. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 5. This is a business property. ")> Public Overridable Property CurrencyCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.CurrencyCode
        Get
            Return CType(Getter("CurrencyCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CurrencyCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 60. This is a system property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 60. This is a system property. ")> Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.AddedBy
        Get
            ' The AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId properties have no
            ' setter here. Code using this class can only read them.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This is a system property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("This is a system property. ")> Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.AddedOn
        Get
            ' CType turns Nothing into Date.MinValue, the year 1 date, for an unset AddedOn or
            ' ChangedOn value.
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Max length 60. This is a system property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 60. This is a system property. ")> Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' This is a system property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("This is a system property. ")> Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' This is a system property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("This is a system property. ")> Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ConcurrencyId
        Get
            ' CType turns Nothing into 0.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' States collection 
    ''' </summary>
    ''' 
    <DescriptionAttribute("States collection ")> Public Overridable ReadOnly Property States() As CALNENIX.API.ApplicationInfo.IApplicationStates Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.States
        Get
            ' DirectCast does no conversion. Whatever Getter holds must already implement
            ' IApplicationStates or this throws InvalidCastException. A Nothing value passes
            ' through as Nothing. The same applies to the other collection properties.
            Return DirectCast(Getter("States"), CALNENIX.API.ApplicationInfo.IApplicationStates)
        End Get
    End Property

    ''' <summary>
    ''' Customer Addresses Collection 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Customer Addresses Collection ")> Public Overridable ReadOnly Property CustomerAddresses() As CALNENIX.API.CustomerInfo.ICustomerAddresses Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.CustomerAddresses
        Get
            Return DirectCast(Getter("CustomerAddresses"), CALNENIX.API.CustomerInfo.ICustomerAddresses)
        End Get
    End Property

    ''' <summary>
    ''' Product Warehouses 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Product Warehouses ")> Public Overridable ReadOnly Property ProductWarehouses() As CALNENIX.API.ProductInfo.IProductWarehouses Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ProductWarehouses
        Get
            Return DirectCast(Getter("ProductWarehouses"), CALNENIX.API.ProductInfo.IProductWarehouses)
        End Get
    End Property

    ''' <summary>
    ''' Phone Structures for this Country 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Phone Structures for this Country ")> Public Overridable ReadOnly Property PhoneStructures() As CALNENIX.API.CustomerInfo.ICustomerPhoneStructures Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.PhoneStructures
        Get
            Return DirectCast(Getter("PhoneStructures"), CALNENIX.API.CustomerInfo.ICustomerPhoneStructures)
        End Get
    End Property

    ''' <summary>
    ''' Required. Max length 20. Default value: ADDRESS. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 20. Default value: ADDRESS. This is a business property. ")> Public Overridable Property AddressInterface() As Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.AddressInterface
        Get
            ' DirectCast requires the stored value to implement Core.ICode. The String twin below
            ' reads and writes the same "AddressInterface" field.
            Return DirectCast(Getter("AddressInterface"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("AddressInterface", Value)
        End Set
    End Property
    ''' <summary>
    ''' Required. Max length 20. Default value: ADDRESS. This is a business property.
    ''' Uses the description instead of the code.
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 20. Default value: ADDRESS. This is a business property.Uses the description instead of the code.")>
    Public Property AddressInterfaceString() As String
        Get
            ' Per the summary, the True argument returns the description form of the code rather
            ' than the code itself.
            Return Getter("AddressInterface", True)
        End Get
        Set(ByVal Value As String)
            ' The lookup starts from the code object the property holds now: its List is indexed
            ' by Value, and the match is turned back into a code object. The property must
            ' therefore hold a code object before this setter runs. The result is assigned through
            ' the typed property, so it reaches the same Setter call as a direct ICode assignment.
            AddressInterface = AddressInterface.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Address Structure. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Address Structure. ")> Public Overridable ReadOnly Property AddressStructures() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.AddressStructures
        Get
            Return DirectCast(Getter("AddressStructures"), CALNENIX.API.CustomerInfo.ICustomerAddressStructures)
        End Get
    End Property

    ''' <summary>
    ''' Required. Max length 10. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 10. This is a business property. ")> Public Overridable Property ContinentCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ContinentCode
        Get
            Return CType(Getter("ContinentCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ContinentCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 10. System property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 10. System property. ")> Public Overridable Property ContinentDescription() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ContinentDescription
        Get
            Return CType(Getter("ContinentDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ContinentDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Required. Max length 3. Default value: ENG. This is a business property. Find ISO 639-2 codes at http://www.loc.gov/standards/iso639-2/. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 3. Default value: ENG. This is a business property. Find ISO 639-2 codes at http://www.loc.gov/standards/iso639-2/. ")> Public Overridable Property PrimaryLanguage() As Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.PrimaryLanguage
        Get
            Return DirectCast(Getter("PrimaryLanguage"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("PrimaryLanguage", Value)
        End Set
    End Property
    ''' <summary>
    ''' Required. Max length 3. Default value: ENG. This is a business property. Find ISO 639-2 codes at http://www.loc.gov/standards/iso639-2/.
    ''' Uses the description instead of the code.
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 3. Default value: ENG. This is a business property. Find ISO 639-2 codes at http://www.loc.gov/standards/iso639-2/.Uses the description instead of the code.")>
    Public Property PrimaryLanguageString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.PrimaryLanguageString
        Get
            ' Per the summary, the True argument returns the description form of PrimaryLanguage
            ' rather than its code.
            Return Getter("PrimaryLanguage", True)
        End Get
        Set(ByVal Value As String)
            ' Same pattern as AddressInterfaceString: the current PrimaryLanguage object supplies
            ' the list used to resolve Value. Assigning the result goes back through the typed
            ' property and its Setter.
            PrimaryLanguage = PrimaryLanguage.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Max length 2.. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 2.. This is a business property. ")> Public Overridable Property ISO2CountryCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.ISO2CountryCode
        Get
            Return CType(Getter("ISO2CountryCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ISO2CountryCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Required. Max length 20. Default value: ADDRESS. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 20. Default value: ADDRESS. This is a business property. ")> Public Overridable Property AuditContinentCode() As Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.AuditContinentCode
        Get
            Return DirectCast(Getter("AuditContinentCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("AuditContinentCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Required. Max length 20. Default value: ADDRESS. This is a business property.
    ''' Uses the description instead of the code.
    ''' </summary>
    ''' 
    <DescriptionAttribute("Required. Max length 20. Default value: ADDRESS. This is a business property.Uses the description instead of the code.")>
    Public Property AuditContinentCodeString() As String
        Get
            ' The True argument returns the description form of AuditContinentCode.
            Return Getter("AuditContinentCode", True)
        End Get
        Set(ByVal Value As String)
            ' The current AuditContinentCode object supplies the list used to resolve Value, so it
            ' must be set before this runs.
            AuditContinentCode = AuditContinentCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Default value: 0. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Default value: 0. This is a business property. ")> Public Overridable Property DisplayOrder() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.DisplayOrder
        Get
            ' CType turns Nothing into 0.
            Return CType(Getter("DisplayOrder"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("DisplayOrder", Value)
        End Set
    End Property

    ''' <summary>
    ''' Max length 10. This is a business property. 
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 10. This is a business property. ")> Public Overridable Property WorldBankRegionCode() As Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.WorldBankRegionCode
        Get
            Return DirectCast(Getter("WorldBankRegionCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("WorldBankRegionCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Max length 10. This is a business property.
    ''' Uses the description instead of the code.
    ''' </summary>
    ''' 
    <DescriptionAttribute("Max length 10. This is a business property.Uses the description instead of the code.")>
    Public Property WorldBankRegionCodeString() As String
        Get
            ' The True argument returns the description form of WorldBankRegionCode.
            Return Getter("WorldBankRegionCode", True)
        End Get
        Set(ByVal Value As String)
            ' The current WorldBankRegionCode object supplies the list used to resolve Value, so
            ' it must be set before this runs.
            WorldBankRegionCode = WorldBankRegionCode.List(Value).ToCodeObject
        End Set
    End Property


#End Region 'Properties

#Region " Includes "
#End Region

    Public Overridable Function GetPhoneStructures() As CALNENIX.API.CustomerInfo.ICustomerPhoneStructures Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.GetPhoneStructures
        Throw New NotImplementedException(" GetPhoneStructures is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetFormattedAddressStructure() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.GetFormattedAddressStructure
        Throw New NotImplementedException(" GetFormattedAddressStructure is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetFormattedPhoneStructure() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCountry.GetFormattedPhoneStructure
        Throw New NotImplementedException(" GetFormattedPhoneStructure is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Lists the properties of this record that can be bound, in a fixed order. The name array
    ''' covers only the scalar and code fields. It leaves out the collection properties and the
    ''' String twins of the code properties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' This order is what consumers see. PropertyDescriptorCollection.Sort places the named
        ' properties first in this order, then the rest in its default, usually alphabetical,
        ' order. A new bindable property not added here lands after these 23, for example after
        ' WorldBankRegionCode.
        Dim properties As String() = {"CountryCode", _
                                    "CountryDescription", _
                                    "ActiveFlag", _
                                    "ValidateStateFlag", _
                                    "ValidatePostalCodeFlag", _
                                    "PhoneCountryCode", _
                                    "PhoneFormat", _
                                    "EuCountryFlag", _
                                    "VATPrefix", _
                                    "CurrencyCode", _
                                    "AddedBy", _
                                    "AddedOn", _
                                    "ChangedBy", _
                                    "ChangedOn", _
                                    "ConcurrencyId", _
                                    "AddressInterface", _
                                    "ContinentCode", _
                                    "ContinentDescription", _
                                    "PrimaryLanguage", _
                                    "ISO2CountryCode", _
                                    "AuditContinentCode", _
                                    "DisplayOrder", _
                                    "WorldBankRegionCode"}
        ' Properties are read from the type the application maps to IApplicationCountry, not from
        ' GetType(ApplicationCountry). Only properties that match BindableAttribute(True) are
        ' returned.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationCountry)), New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(properties)
    End Function

    End Class 'ApplicationCountry

End Namespace
