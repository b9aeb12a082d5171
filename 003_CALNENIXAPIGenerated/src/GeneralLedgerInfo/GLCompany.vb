' Exposes one GL company record as a typed business object. Each scalar and related-list property
' reads its value from the BusinessObject base through Getter by property name and casts it to the
' declared type. The few writable properties store values back through Setter under the same name.
' Two members instead return Friend fields that other code in the assembly fills. ContainerType
' names GLCompanies as the collection type, and the shared PropertyDescriptors returns a bindable,
' ordered property list for data binding.
Option Strict On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.FinancialTransLog
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Plugins.Interfaces
Imports System.ComponentModel

Namespace GeneralLedgerInfo

<Serializable()> _
<Description("GL Company")> _
Public Class GLCompany
    Inherits BusinessObject
    Implements IGLCompany

    ''' <summary>
    ''' Backing field for FGLCompanies; it is read directly instead of through Getter, so it stays
    ''' Nothing until code in this assembly assigns it.
    ''' </summary>
    Friend _FGLCompanies As ICodeList
    ''' <summary>
    ''' Backing field for IsAccountExistsForCompany; like _FGLCompanies it bypasses Getter, and it
    ''' is False until assigned.
    ''' </summary>
    Friend _IsAccountExistsForCompany As Boolean


#Region " Constructors "
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object starts without a DataRow; the overload below takes
	''' an existing row instead.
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
    ''' Serialization constructor; it hands the SerializationInfo and context straight to the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region


#Region " Properties "


    ''' <summary>
    ''' Reports GLCompanies as the collection type that holds this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(GLCompanies)
        End Get
    End Property

	''' <summary>
	''' Getter and Setter are keyed by the same string, so each property's name literal must match
	''' in both accessors, or reads and writes go to different values.
	''' </summary>
	Public Overridable Property OrganizationId() As String Implements IGLCompany.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property CompanyNumber() As String Implements IGLCompany.CompanyNumber
		Get
			Return CType(Getter("CompanyNumber"), String)
		End Get
		Set(ByVal Value As String)
			Setter("CompanyNumber", Value)
		End Set
	End Property

	Public Overridable Property CompanyName() As String Implements IGLCompany.CompanyName
		Get
			Return CType(Getter("CompanyName"), String)
		End Get
		Set(ByVal Value As String)
			Setter("CompanyName", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements IGLCompany.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	''' <summary>
	''' The audit and concurrency properties have no Set accessor, so callers can read but not
	''' assign them through this class.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IGLCompany.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements IGLCompany.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements IGLCompany.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements IGLCompany.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IGLCompany.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

    ''' <summary>
    ''' Related collections are also fetched through Getter by name and cast to their list
    ''' interface; a stored value that does not implement that interface makes CType throw
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property AccountMasters() As IGLAccountMasters Implements IGLCompany.AccountMasters
        Get
            Return CType(Getter("AccountMasters"), IGLAccountMasters)
        End Get
    End Property
    Public Overridable ReadOnly Property IntercompanyAccounts() As IGLIntercompanyAccounts Implements IGLCompany.IntercompanyAccounts
        Get
            Return CType(Getter("IntercompanyAccounts"), IGLIntercompanyAccounts)
        End Get
    End Property
    Public Overridable ReadOnly Property OrderSalesTaxes() As IOrderSalesTaxes Implements IGLCompany.OrderSalesTaxes
        Get
            Return CType(Getter("OrderSalesTaxes"), IOrderSalesTaxes)
        End Get
    End Property
    Public Overridable ReadOnly Property OrderVATTaxes() As IOrderVATTaxes Implements IGLCompany.OrderVATTaxes
        Get
            Return CType(Getter("OrderVATTaxes"), IOrderVATTaxes)
        End Get
    End Property
    Public Overridable ReadOnly Property ApplicationEftInfoList() As IApplicationEftInfoList Implements IGLCompany.ApplicationEftInfoList
        Get
            Return CType(Getter("ApplicationEftInfoList"), IApplicationEftInfoList)
        End Get
    End Property
    Public Overridable ReadOnly Property OrganizationInfo() As IApplicationOrganization Implements IGLCompany.OrganizationInfo
        Get
            Return CType(Getter("OrganizationInfo"), IApplicationOrganization)
        End Get
    End Property
    Public Overridable ReadOnly Property OrganizationUnitInfo() As IApplicationOrganizationUnit Implements IGLCompany.OrganizationUnitInfo
        Get
            Return CType(Getter("OrganizationUnitInfo"), IApplicationOrganizationUnit)
        End Get
    End Property
    Public Overridable ReadOnly Property FGLCompanies() As ICodeList Implements IGLCompany.FGLCompanies
        Get
            Return _FGLCompanies
        End Get
    End Property
    ''' <summary>
    ''' Unlike IsAccountExistsForCompany below, this list comes through Getter rather than a field.
    ''' </summary>
    Public Overridable ReadOnly Property AccountsForCompany() As IGLAccountMasters Implements IGLCompany.AccountsForCompany
        Get
            Return CType(Getter("AccountsForCompany"), IGLAccountMasters)
        End Get
    End Property
    Public Overridable ReadOnly Property IsAccountExistsForCompany() As Boolean Implements IGLCompany.IsAccountExistsForCompany
        Get
            Return _IsAccountExistsForCompany
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns the properties of the type App maps IGLCompany to, keeping only those marked
    ''' Bindable(True). Sort puts the nine named properties first in the order given, so
    ''' OrganizationId comes before CompanyNumber, and places the rest after them alphabetically.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IGLCompany)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {"OrganizationId", "CompanyNumber", "CompanyName", "OrganizationUnitId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"})
    End Function

End Class

End Namespace
