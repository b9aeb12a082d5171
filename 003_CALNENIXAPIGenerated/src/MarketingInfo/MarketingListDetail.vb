' Wraps one marketing list detail entry as a business object whose values sit in named slots of
' the inherited store. Each typed property reads through Getter and writes through Setter, using
' its own name as the key, and casts the result with CType. Audit and concurrency values are
' read-only here, so they change only through whatever fills the store. The customer or prospect
' name and address live in plain fields outside that store, so display code can set them directly.
' PropertyDescriptors gives data-binding code the bindable properties of the mapped type in a
' fixed column order.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MarketingInfo

Namespace MarketingInfo

''' <summary>
''' The Description text is what component-model tools such as designers and property grids read for
''' this class.
''' </summary>
<Serializable(), System.ComponentModel.Description("Marketing List Detail")> _
 Public Class MarketingListDetail
	Inherits API.Core.BusinessObject
	Implements API.MarketingInfo.IMarketingListDetail


	#Region " Constructors "
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Passes Nothing for the row, so the entry belongs to Container but starts without a supplied
	''' DataRow.
	''' </summary>
	Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	''' <summary>
	''' Hands an existing row to the base class along with the collection that owns the entry.
	''' </summary>
	Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As API.Core.ISchema)
		MyBase.New(Schema)
	End Sub
    ''' <summary>
    ''' Deserialization constructor of the ISerializable pattern; it must keep this exact signature
    ''' so the formatter can find it.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

    ''' <summary>
    ''' Overrides the base member so the collection type tied to this entry is MarketingListDetails.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(API.Generated.MarketingInfo.MarketingListDetails)
        End Get
    End Property

    ''' <summary>
    ''' The key string must match the property name. Renaming one without the other separates the
    ''' property from its stored value and from its entry in PropertyDescriptors. If Getter yields
    ''' Nothing, CType returns 0 here rather than failing.
    ''' </summary>
    Public Overridable Property MarketingListDetailId() As Int64 Implements API.MarketingInfo.IMarketingListDetail.MarketingListDetailId
        Get
            Return CType(Getter("MarketingListDetailId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("MarketingListDetailId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements API.MarketingInfo.IMarketingListDetail.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements API.MarketingInfo.IMarketingListDetail.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property ProspectId() As String Implements API.MarketingInfo.IMarketingListDetail.ProspectId
        Get
            Return CType(Getter("ProspectId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ProspectId", Value)
        End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements API.MarketingInfo.IMarketingListDetail.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements API.MarketingInfo.IMarketingListDetail.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Flags are cast the same way, so a value of Nothing reads as False.
    ''' </summary>
    Public Overridable Property UnlimitedUseFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.UnlimitedUseFlag
        Get
            Return CType(Getter("UnlimitedUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("UnlimitedUseFlag", Value)
        End Set
    End Property

    Public Overridable Property MailUseFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.MailUseFlag
        Get
            Return CType(Getter("MailUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("MailUseFlag", Value)
        End Set
    End Property

    Public Overridable Property MailUseNumber() As Integer Implements API.MarketingInfo.IMarketingListDetail.MailUseNumber
        Get
            Return CType(Getter("MailUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("MailUseNumber", Value)
        End Set
    End Property

    Public Overridable Property PhoneUseFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.PhoneUseFlag
        Get
            Return CType(Getter("PhoneUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("PhoneUseFlag", Value)
        End Set
    End Property

    Public Overridable Property PhoneUseNumber() As Integer Implements API.MarketingInfo.IMarketingListDetail.PhoneUseNumber
        Get
            Return CType(Getter("PhoneUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("PhoneUseNumber", Value)
        End Set
    End Property

    Public Overridable Property FaxUseFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.FaxUseFlag
        Get
            Return CType(Getter("FaxUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("FaxUseFlag", Value)
        End Set
    End Property

    Public Overridable Property FaxUseNumber() As Integer Implements API.MarketingInfo.IMarketingListDetail.FaxUseNumber
        Get
            Return CType(Getter("FaxUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("FaxUseNumber", Value)
        End Set
    End Property

    Public Overridable Property EmailUseFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.EmailUseFlag
        Get
            Return CType(Getter("EmailUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("EmailUseFlag", Value)
        End Set
    End Property

    Public Overridable Property EmailUseNumber() As Integer Implements API.MarketingInfo.IMarketingListDetail.EmailUseNumber
        Get
            Return CType(Getter("EmailUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("EmailUseNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Combined use follows the same flag-and-number pair as mail, phone, fax and email; no code in
    ''' this class keeps a flag consistent with its number.
    ''' </summary>
    Public Overridable Property CombinedUseFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.CombinedUseFlag
        Get
            Return CType(Getter("CombinedUseFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("CombinedUseFlag", Value)
        End Set
    End Property

    Public Overridable Property CombinedUseNumber() As Integer Implements API.MarketingInfo.IMarketingListDetail.CombinedUseNumber
        Get
            Return CType(Getter("CombinedUseNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("CombinedUseNumber", Value)
        End Set
    End Property

    Public Overridable Property ListServDeleteFlag() As Boolean Implements API.MarketingInfo.IMarketingListDetail.ListServDeleteFlag
        Get
            Return CType(Getter("ListServDeleteFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ListServDeleteFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Audit properties have no Set, so callers cannot change them through this class or its
    ''' interface.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.MarketingInfo.IMarketingListDetail.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements API.MarketingInfo.IMarketingListDetail.AddedOn
		Get
            ' If Getter yields Nothing, CType to DateTime gives DateTime.MinValue, so an entry
            ' without this value reports that date instead of throwing.
            Return CType(Getter("AddedOn"), DateTime)
        End Get
	End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements API.MarketingInfo.IMarketingListDetail.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements API.MarketingInfo.IMarketingListDetail.ChangedOn
		Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
	End Property

    ''' <summary>
    ''' ConcurrencyId is read-only for the same reason and still appears among the bindable columns
    ''' below.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements API.MarketingInfo.IMarketingListDetail.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
	End Property

    Public Overridable Property ListCode() As String Implements API.MarketingInfo.IMarketingListDetail.ListCode
        Get
            Return CType(Getter("ListCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ListCode", Value)
        End Set
    End Property

    ' This saves some undue dependence on parent objects and allows direct access to data in display.
    Friend _CustomerProspectName As String
    ''' <summary>
    ''' Reads and writes only the Friend field, never the base store, so Setter does not track the
    ''' value. It starts as Nothing until code in the assembly or a caller sets it.
    ''' </summary>
    Public Overridable Property CustomerProspectName() As String Implements API.MarketingInfo.IMarketingListDetail.CustomerProspectName
        Get
            Return _CustomerProspectName
        End Get
        Set(ByVal Value As String)
            _CustomerProspectName = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the name field, this one starts as String.Empty, so an unset address reads as an
    ''' empty string while an unset name reads as Nothing.
    ''' </summary>
    Friend _CustomerProspectAddress As String = String.Empty
    Public Overridable Property CustomerProspectAddress() As String Implements API.MarketingInfo.IMarketingListDetail.CustomerProspectAddress
        Get
            Return _CustomerProspectAddress
        End Get
        Set(ByVal Value As String)
            _CustomerProspectAddress = Value
        End Set
    End Property

	#Region " Relationship Properties "
	''' <summary>
	''' Relationship properties are read-only and cast whatever Getter returns for the key to the
	''' related interface. Nothing passes through as Nothing, and an object of an incompatible type
	''' throws InvalidCastException.
	''' </summary>
	Public Overridable ReadOnly Property CustomerInfo() As API.CustomerInfo.ICustomer Implements API.MarketingInfo.IMarketingListDetail.CustomerInfo
		Get
            Return CType(Getter("CustomerInfo"), API.CustomerInfo.ICustomer)
        End Get
	End Property
	Public Overridable ReadOnly Property ProspectInfo() As API.MarketingInfo.IMarketingProspect Implements API.MarketingInfo.IMarketingListDetail.ProspectInfo
		Get
            Return CType(Getter("ProspectInfo"), API.MarketingInfo.IMarketingProspect)
        End Get
	End Property
	Public Overridable ReadOnly Property MarketingListInfo() As API.MarketingInfo.IMarketingListMaster Implements API.MarketingInfo.IMarketingListDetail.MarketingListInfo
		Get
            Return CType(Getter("MarketingListInfo"), API.MarketingInfo.IMarketingListMaster)
        End Get
	End Property
	#End Region

	#Region " Code Type Object Properties "


    ''' <summary>
    ''' The code object is stored under OriginalSourceCode; the String property below is a second
    ''' view of the same key.
    ''' </summary>
    Public Overridable Property OriginalSourceCode() As Core.ICode Implements API.MarketingInfo.IMarketingListDetail.OriginalSourceCode
        Get
            Return CType(Getter("OriginalSourceCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("OriginalSourceCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' OriginalSourceCode is a String method for binding Code Object to ComboBox
    ''' </summary>
    Public Property OriginalSourceCodeString() As String
        Get
            ' Calls the two-argument Getter overload with True for this key and returns the result
            ' as a String for the combo box.
            Return Getter("OriginalSourceCode", True)
        End Get
        Set(ByVal Value As String)
            ' Looks up Value in the list reached from the current code object and stores the
            ' matching code object through the typed property, so the change still passes through
            ' Setter. OriginalSourceCode must already hold an object, because member access on
            ' Nothing throws NullReferenceException.
            OriginalSourceCode = OriginalSourceCode.List(Value).ToCodeObject
        End Set
    End Property


    ''' <summary>
    ''' OriginalListCode and CustomerTypeCode are plain strings, not code objects, so they have no
    ''' String companion like OriginalSourceCodeString.
    ''' </summary>
    Public Overridable Property OriginalListCode() As String Implements API.MarketingInfo.IMarketingListDetail.OriginalListCode
        Get
            Return CType(Getter("OriginalListCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OriginalListCode", Value)
        End Set
    End Property

    Public Overridable Property CustomerTypeCode() As String Implements API.MarketingInfo.IMarketingListDetail.CustomerTypeCode
        Get
            Return CType(Getter("CustomerTypeCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CustomerTypeCode", Value)
        End Set
    End Property



#End Region

	#Region " PropertyDescriptors "
	''' <summary>
	''' Returns the bindable descriptors of the type App maps IMarketingListDetail to, ordered so
	''' the stored columns named below come first.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' In VB an array bound is the highest index, so a PropertyCount of 26 declares 27 slots, 0
		' through 26, and every slot is filled below. Adding a name means raising this constant
		' too.
		Const PropertyCount As Int32 = 26
		Dim PropertyNames(PropertyCount) As String
		' This order is the display order after sorting. CustomerProspectName,
		' CustomerProspectAddress, OriginalSourceCodeString and the relationship properties are
		' not listed, so any of them the cache returns comes after these names.
		PropertyNames(00) = "MarketingListDetailId"
		PropertyNames(01) = "OrganizationId"
		PropertyNames(02) = "OrganizationUnitId"
		PropertyNames(03) = "ProspectId"
		PropertyNames(04) = "MasterCustomerId"
		PropertyNames(05) = "SubCustomerId"
		PropertyNames(06) = "UnlimitedUseFlag"
		PropertyNames(07) = "MailUseFlag"
		PropertyNames(08) = "MailUseNumber"
		PropertyNames(09) = "PhoneUseFlag"
		PropertyNames(10) = "PhoneUseNumber"
		PropertyNames(11) = "FaxUseFlag"
		PropertyNames(12) = "FaxUseNumber"
		PropertyNames(13) = "EmailUseFlag"
		PropertyNames(14) = "EmailUseNumber"
		PropertyNames(15) = "CombinedUseFlag"
		PropertyNames(16) = "CombinedUseNumber"
		PropertyNames(17) = "ListServDeleteFlag"
		PropertyNames(18) = "AddedBy"
		PropertyNames(19) = "AddedOn"
		PropertyNames(20) = "ChangedBy"
		PropertyNames(21) = "ChangedOn"
		PropertyNames(22) = "ConcurrencyId"
		PropertyNames(23) = "ListCode"
        PropertyNames(24) = "OriginalSourceCode"
        PropertyNames(25) = "OriginalListCode"
        PropertyNames(26) = "CustomerTypeCode"

        ' A one-element array passed as the attribute filter, asking for properties marked
        ' Bindable(True).
        Dim Attributes(0) As Attribute
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' The type comes from App.GetAPITypeForInterface, not GetType(MarketingListDetail), so
        ' whichever class App maps to the interface supplies the descriptors.
        Dim Result As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.MarketingInfo.IMarketingListDetail)), Attributes)
		' Sort returns a new collection. Names found in PropertyNames appear in that order, the
		' remaining descriptors follow alphabetically, and names with no matching descriptor are
		' ignored.
		Return Result.Sort(PropertyNames)
	End Function
	#End Region

End Class
End Namespace
