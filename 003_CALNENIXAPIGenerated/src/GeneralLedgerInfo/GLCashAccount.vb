Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo

''' <summary>
''' Represents individual GL Cash Account objects.
''' </summary>
<Serializable(), Description("GL Cash Account")> _
Public Class GLCashAccount
	Inherits BusinessObject
	Implements IGLCashAccount

#Region " Properties"
	
#Region " Interface Implementation "


#Region " OrganizationId "
	Public Overridable Property OrganizationId() As String Implements IGLCashAccount.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set
			Setter("OrganizationId", Value)
		End Set
	End Property
#End Region

#Region " OrganizationUnitId "
	Public Overridable Property OrganizationUnitId() As String Implements IGLCashAccount.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set
			Setter("OrganizationUnitId", Value)
		End Set
	End Property
#End Region

#Region " DefaultFlag "
	Public Overridable Property DefaultFlag() As Boolean Implements IGLCashAccount.DefaultFlag
		Get
			' If Getter returns Nothing, this yields False rather than throwing.
			Return CType(Getter("DefaultFlag"), Boolean)
		End Get
		Set
			Setter("DefaultFlag", Value)
		End Set
	End Property
#End Region

#Region " DefaultForWebFlag "
	Public Overridable Property DefaultForWebFlag() As Boolean Implements IGLCashAccount.DefaultForWebFlag
		Get
			Return CType(Getter("DefaultForWebFlag"), Boolean)
		End Get
		Set
			Setter("DefaultForWebFlag", Value)
		End Set
	End Property
#End Region

#Region " MerchantId "
	Public Overridable Property MerchantId() As String Implements IGLCashAccount.MerchantId
		Get
			Return CType(Getter("MerchantId"), String)
		End Get
		Set
			Setter("MerchantId", Value)
		End Set
	End Property
#End Region

#End Region

#Region " Common Properties"

#Region " AddedBy "
		''' <summary>
		''' Added By user name
		''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IGLCashAccount.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property
#End Region

#Region " AddedOn "
		''' <summary>
		''' Date/Time Added
		''' </summary>
	Public Overridable ReadOnly Property AddedOn() As Date Implements IGLCashAccount.AddedOn
		Get
			' If Getter returns Nothing, this yields Date.MinValue (1/1/0001) rather than
			' throwing.
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property
#End Region

#Region " ChangedBy "
		''' <summary>
		''' Changed By user name
		''' </summary>
	Public Overridable ReadOnly Property ChangedBy() As String Implements IGLCashAccount.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property
#End Region

#Region " ChangedOn "
		''' <summary>
		''' Date and Time Last Changed
		''' </summary>
	Public Overridable ReadOnly Property ChangedOn() As Date Implements IGLCashAccount.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property
#End Region

#Region " ConcurrencyId "
		''' <summary>
		''' Internal Value used to check concurrency
		''' </summary>
		''' <remarks>Long</remarks>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IGLCashAccount.ConcurrencyId
		Get
			' If Getter returns Nothing, this yields 0.
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property
#End Region

#Region " ApplicationEftInfoList "

	''' <summary>
'''  ApplicationEftInfo (FAEFT_INFORMATION) Collection
'''  Collection of ApplicationEftInfo business objects
	''' </summary>
	Public Overridable ReadOnly Property ApplicationEftInfoList() As API.ApplicationInfo.IApplicationEftInfoList Implements IGLCashAccount.ApplicationEftInfoList
		Get
			Return CType(Getter("ApplicationEftInfoList"), API.ApplicationInfo.IApplicationEftInfoList)
		End Get
	End Property

#End Region


#Region " Custom Properties "

#Region " CashAccountReceiptTypeCurrencyCode "
	''' <summary>
	''' This value is kept in a field, outside Getter and Setter. The property has no setter, so
	''' only code in this assembly can change it. It starts empty, not Nothing.
	''' </summary>
	Friend _CashAccountReceiptTypeCurrencyCode As String = String.Empty
	Public Overridable ReadOnly Property CashAccountReceiptTypeCurrencyCode() As String Implements IGLCashAccount.CashAccountReceiptTypeCurrencyCode
		Get
			Return _CashAccountReceiptTypeCurrencyCode
		End Get
	End Property
#End Region

#Region " CompanyNumber "
	Public Overridable Property CompanyNumber() As ICode  Implements IGLCashAccount.CompanyNumber
		Get
			Return CType(Getter("CompanyNumber"), ICode)
		End Get
		Set
			Setter("CompanyNumber", Value)
		End Set
	End Property
	Public Property CompanyNumberString() As String
		Get
			' This reads the same stored CompanyNumber property, but as a String instead of an
			' ICode.
			Return CType(Getter("CompanyNumber", True), String)
		End Get
		Set
			' CompanyNumber must already hold a code object, because the new value is looked up in
			' that object's list; if CompanyNumber is Nothing, this line throws
			' NullReferenceException.
			Me.CompanyNumber = CType(Me.CompanyNumber.List(Value), Code)
		End Set
	End Property
#End Region

#Region " DebitAccount "
	Public Overridable Property DebitAccount() As ICode  Implements IGLCashAccount.DebitAccount
		Get
			Return CType(Getter("DebitAccount"), ICode)
		End Get
		Set
			Setter("DebitAccount", Value)
		End Set
	End Property
	Public Property DebitAccountString() As String
		Get
			Return CType(Getter("DebitAccount", True), String)
		End Get
		Set
			' The same rule as CompanyNumberString applies: DebitAccount must not be Nothing
			' before this lookup.
			Me.DebitAccount = CType(Me.DebitAccount.List(Value), Code)
		End Set
	End Property
#End Region

#Region " DebitAccountInfo "
	Public Overridable ReadOnly Property DebitAccountInfo() As IGLAccountMaster Implements IGLCashAccount.DebitAccountInfo
		Get
			Return CType(Getter("DebitAccountInfo"), IGLAccountMaster)
		End Get
	End Property
#End Region

#Region " CurrencyCode "
	Public Overridable Property CurrencyCode() As ICode Implements IGLCashAccount.CurrencyCode
		Get
			Return CType(Getter("CurrencyCode"), ICode)
		End Get
		Set
			Setter("CurrencyCode", Value)
		End Set
	End Property
	Public Property CurrencyCodeString() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccount.CurrencyCodeString
		Get
			Return CType(Getter("CurrencyCode", True), String)
		End Get
		Set
			' CurrencyCode must not be Nothing here, for the same reason as CompanyNumberString.
			Me.CurrencyCode = CType(Me.CurrencyCode.List(Value), Code)
		End Set
	End Property
#End Region

#Region " ReceiptTypeInfo "
	Public Overridable ReadOnly Property ReceiptTypeInfo() As API.AccountingInfo.IARReceiptType Implements IGLCashAccount.ReceiptTypeInfo
		Get
			Return CType(Getter("ReceiptTypeInfo"), API.AccountingInfo.IARReceiptType)
		End Get
	End Property
#End Region

#Region " ReceiptTypeCode "
	Public Overridable Property ReceiptTypeCode() As ICode  Implements IGLCashAccount.ReceiptTypeCode
		Get
			Return CType(Getter("ReceiptTypeCode"), ICode)
		End Get
		Set
			Setter("ReceiptTypeCode", Value)
		End Set
	End Property
	Public Property ReceiptTypeCodeString() As String
		Get
			Return CType(Getter("ReceiptTypeCode", True), String)
		End Get
		Set
			' ReceiptTypeCode must not be Nothing here, for the same reason as
			' CompanyNumberString.
			Me.ReceiptTypeCode = CType(Me.ReceiptTypeCode.List(Value), Code)
		End Set
	End Property
#End Region

#Region " Vendor "
	''' <summary>
	''' Like the receipt-type currency code, this bypasses Getter and Setter and starts empty.
	''' </summary>
	Friend _Vendor As String = String.Empty				' Used to pass and return the vendor ID and Name information

	Public Overridable Property Vendor() As String Implements IGLCashAccount.Vendor
		Get
			Return _Vendor
		End Get
		Set
			_Vendor = Value
		End Set
	End Property
#End Region

#End Region

#Region " Code Objects "
#End Region
	
#End Region

#End Region

#Region " Framework Private "

#End Region

#Region " Constructors "

	''' <summary>
	''' Constructs a new BusinessObject object.
	''' </summary>
	Public Sub New()
		MyBase.New()
		
	End Sub

    ''' <summary>
    ''' Constructs a new BusinessObject object.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        ' This is the same as the two-argument constructor with a Nothing row.
        MyBase.New(Container, Nothing)
        
    End Sub

    ''' <summary>
    ''' Constructs a new BusinessObject object.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
        
    End Sub

	''' <summary>
	''' Constructs a new BusinessObject object based off a schema
	''' </summary>
	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
		
	End Sub

	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
		
	End Sub

#End Region

#Region " Framework Overrides "

	''' <summary>
	''' This names GLCashAccounts as the collection type that holds these objects.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(GLCashAccounts)
		End Get
	End Property

#End Region

#Region " Methods"

#Region " Business Methods "
	''' <summary>
	''' This shadows the base shared method, so callers get this list only when they call it through
	''' GLCashAccount. Only properties marked Bindable(True) are returned.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim al As New List(Of String)
		Dim attr As System.Attribute() = New System.Attribute(0) {}
		attr(0) = New BindableAttribute(True)

		' This order is the order callers see the returned properties in, so reordering these
		' names reorders the result.
		al.Add("OrganizationId")
		al.Add("OrganizationUnitId")
		al.Add("DefaultFlag")
		al.Add("DefaultForWebFlag")
		al.Add("MerchantId")	' 1st Extended Property
		al.Add("AddedBy")
		al.Add("AddedOn")
		al.Add("ChangedBy")
		al.Add("ChangedOn")
		al.Add("ConcurrencyId")
		al.Add("CompanyNumber")
		al.Add("DebitAccount")
		al.Add("CurrencyCode")
		al.Add("ReceiptTypeCode")

		' Sort puts the names in al first, in that order, and the remaining properties after them
		' in the collection's default, usually alphabetical, order. So Vendor or the String
		' helpers, if bindable, come last.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IGLCashAccount)), attr).Sort(al.ToArray)
	End Function

#End Region
	
#End Region

End Class
End Namespace
