' Defines a business object for one fund raising procurement credit, holding the credited
' customer, address, contact details, percent, amount and audit data. Nearly every property reads
' and writes its value through the base class Getter and Setter under a string key, so the base
' class owns the stored state. The constructors pass a container, a DataRow, a schema or
' serialization data to the base class. ContainerType links the object to the
' FundRaisingProcurementCredits collection type, and the shared PropertyDescriptors function
' returns bindable property descriptors in a fixed order.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo

Namespace FundRaisingInfo
''' <summary>
''' FundRaisingProcurementCredit: Properties
''' </summary>
<Serializable()> _
<Description("Fund Raising Procurement Credit")> _
Public Class FundRaisingProcurementCredit
Inherits BusinessObject
Implements IFundRaisingProcurementCredit

	''' <summary>
	''' Backing field for CreditCustomerName, which bypasses Getter and Setter; nothing in this
	''' class assigns it, so it stays Nothing unless other code in the same assembly sets it.
	''' </summary>
	Friend _CreditCustomerName As String

#Region "Constructors"

	''' <summary>
	''' Create a new instance of FundRaisingProcurementCredit
	''' </summary>
	Public Sub New()
		' Builds the object with no container, row or schema.
		MyBase.New()
	End Sub

	''' <summary>
	''' Create a new instance of FundRaisingProcurementCredit
	''' </summary>
	''' <param name="Container">IBusinessObjectCollection implementation to which the object will belong</param>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Same as the container and row constructor, but passes Nothing for the DataRow.
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Create a new instance of FundRaisingProcurementCredit
	''' </summary>
	''' <param name="Container">IBusinessObjectCollection implementation to which the object will belong</param>
	''' <param name="Row">DataRow</param>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		' Ties the object to a container and to an existing DataRow in one step.
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Create a new instance of FundRaisingProcurementCredit
	''' </summary>
	''' <param name="Schema">Schema implementation of the object to be created</param>
	Public Sub New(ByVal Schema As ISchema)
		' Builds the object from a schema instead of a container.
		MyBase.New(Schema)
	End Sub

    ''' <summary>
    ''' Deserializing the FundRaisingProcurementCredit Object
    ''' </summary>
    ''' <param name="info">The serialization info</param>
    ''' <param name="context">The streaming context</param>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization constructor that forwards the stored serialization data to the base
        ' class.
        MyBase.New(info, context)
    End Sub

#End Region

	''' <summary>
	''' The type of this object's container class
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' The base class can learn which collection type holds objects of this class from
			' here.
			Return GetType(FundRaisingProcurementCredits)
		End Get
	End Property

#Region "Properties"


	''' <summary>
	''' FundRaisingProcurementId
	''' </summary>
	Public Overridable Property FundRaisingProcurementId() As Long Implements IFundRaisingProcurementCredit.FundRaisingProcurementId
		Get
			' The key string must match the name the base class stores the value under. If Getter
			' returns Nothing, CType gives 0 for a Long.
			Return CType(Getter("FundRaisingProcurementId"), Long)
		End Get
		Set(ByVal Value as Long)
			Setter("FundRaisingProcurementId", Value)
		End Set
	End Property

	''' <summary>
	''' MasterCustomerId
	''' </summary>
	Public Overridable Property MasterCustomerId() As String Implements IFundRaisingProcurementCredit.MasterCustomerId
		Get
			' A Nothing result stays Nothing for a String.
			Return CType(Getter("MasterCustomerId"), String)
		End Get
		Set(ByVal Value as String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' SubCustomerId
	''' </summary>
	Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingProcurementCredit.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
		Set(ByVal Value as Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' CustomerAddressId
	''' </summary>
	Public Overridable Property CustomerAddressId() As Long Implements IFundRaisingProcurementCredit.CustomerAddressId
		Get
			' Same pattern as the other Long identifiers: Nothing converts to 0.
			Return CType(Getter("CustomerAddressId"), Long)
		End Get
		Set(ByVal Value as Long)
			Setter("CustomerAddressId", Value)
		End Set
	End Property

	''' <summary>
	''' CustomerAddressTypeCode
	''' </summary>
	Public Overridable Property CustomerAddressTypeCode() As ICode Implements IFundRaisingProcurementCredit.CustomerAddressTypeCode
		Get
			' Returns the code as an ICode object, while CustomerAddressTypeCodeString returns it
			' as text.
			Return CType(Getter("CustomerAddressTypeCode"), ICode)
		End Get
		Set(ByVal Value as ICode)
			Setter("CustomerAddressTypeCode", Value)
		End Set
	End Property

	''' <summary>
	''' CustomerAddressTypeCode
	''' </summary>
	<Browsable(False)> _
	Public Property CustomerAddressTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit.CustomerAddressTypeCodeString
		Get
			' Reads the same key with the extra True flag and converts the result with CStr, so
			' this gives the text form of the code stored under CustomerAddressTypeCode.
			Return CStr(Getter("CustomerAddressTypeCode", True))
		End Get
		Set(ByVal Value As String)
			' Resolves Value against the List of the current CustomerAddressTypeCode and assigns
			' the result through that property, so the usual Setter path runs. The current code
			' must not be Nothing, because its List is needed for the lookup.
			Me.CustomerAddressTypeCode = CustomerAddressTypeCode.List(Value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' ContactPhone
	''' </summary>
	Public Overridable Property ContactPhone() As String Implements IFundRaisingProcurementCredit.ContactPhone
		Get
			Return CType(Getter("ContactPhone"), String)
		End Get
		Set(ByVal Value as String)
			Setter("ContactPhone", Value)
		End Set
	End Property

	''' <summary>
	''' ContactEmail
	''' </summary>
	Public Overridable Property ContactEmail() As String Implements IFundRaisingProcurementCredit.ContactEmail
		Get
			Return CType(Getter("ContactEmail"), String)
		End Get
		Set(ByVal Value as String)
			Setter("ContactEmail", Value)
		End Set
	End Property

	''' <summary>
	''' CreditPercent
	''' </summary>
	Public Overridable Property CreditPercent() As Decimal Implements IFundRaisingProcurementCredit.CreditPercent
		Get
			' No range check is made here; any Decimal passes straight to Setter, and a Nothing
			' result reads back as 0.
			Return CType(Getter("CreditPercent"), Decimal)
		End Get
		Set(ByVal Value as Decimal)
			Setter("CreditPercent", Value)
		End Set
	End Property

	''' <summary>
	''' CreditAmount
	''' </summary>
	Public Overridable Property CreditAmount() As Decimal Implements IFundRaisingProcurementCredit.CreditAmount
		Get
			' Stored separately from CreditPercent; neither property computes the other in this
			' class.
			Return CType(Getter("CreditAmount"), Decimal)
		End Get
		Set(ByVal Value as Decimal)
			Setter("CreditAmount", Value)
		End Set
	End Property

	''' <summary>
	''' AnonymousFlag
	''' </summary>
	Public Overridable Property AnonymousFlag() As Boolean Implements IFundRaisingProcurementCredit.AnonymousFlag
		Get
			' A Nothing result converts to False.
			Return CType(Getter("AnonymousFlag"), Boolean)
		End Get
		Set(ByVal Value as Boolean)
			Setter("AnonymousFlag", Value)
		End Set
	End Property

	''' <summary>
	''' FundRaisingCreditId
	''' </summary>
	Public Overridable Property FundRaisingCreditId() As Long Implements IFundRaisingProcurementCredit.FundRaisingCreditId
		Get
			Return CType(Getter("FundRaisingCreditId"), Long)
		End Get
		Set(ByVal Value as Long)
			Setter("FundRaisingCreditId", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingProcurementCredit.AddedBy
		Get
			' The audit properties have no setter, so callers cannot change them through this
			' class.
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	''' <summary>
	''' AddedOn
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFundRaisingProcurementCredit.AddedOn
		Get
			' A Nothing result converts to DateTime.MinValue.
			Return CType(Getter("AddedOn"), DateTime)
		End Get
	End Property

	''' <summary>
	''' ChangedBy
	''' </summary>
	Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingProcurementCredit.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	''' <summary>
	''' ChangedOn
	''' </summary>
	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFundRaisingProcurementCredit.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), DateTime)
		End Get
	End Property

	''' <summary>
	''' ConcurrencyId
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingProcurementCredit.ConcurrencyId
		Get
			' Read-only like the audit fields.
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	''' <summary>
	''' CreditCustomerInfo
	''' </summary>
	Public Overridable ReadOnly Property CreditCustomerInfo() As ICustomer Implements IFundRaisingProcurementCredit.CreditCustomerInfo
		Get
			' Read through Getter under its own key and cast to ICustomer; no setter is offered.
			Return CType(Getter("CreditCustomerInfo"), ICustomer)
		End Get
	End Property

	''' <summary>
	''' CreditCustomerAddressInfo
	''' </summary>
	Public Overridable ReadOnly Property CreditCustomerAddressInfo() As ICustomerAddressDetail Implements IFundRaisingProcurementCredit.CreditCustomerAddressInfo
		Get
			' Cast to ICustomerAddressDetail; an object of another type makes the CType call
			' throw.
			Return CType(Getter("CreditCustomerAddressInfo"), ICustomerAddressDetail)
		End Get
	End Property

	''' <summary>
	''' CreditCustomerName
	''' </summary>
	Public Overridable ReadOnly Property CreditCustomerName() As String Implements IFundRaisingProcurementCredit.CreditCustomerName
		Get
            ' Returns the Friend field instead of calling Getter, so this value is not kept in the
            ' base class store.
            Return(_CreditCustomerName)
		End Get
	End Property

#End Region


    ''' <summary>
    ''' Shadows the base function, so a call through this type uses this order and filter.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        
        ' Fixes the order of the leading descriptors. CustomerAddressTypeCodeString,
        ' CreditCustomerInfo, CreditCustomerAddressInfo and CreditCustomerName are not listed, so
        ' if they pass the filter, PropertyDescriptorCollection.Sort places them after these
        ' sixteen.
        Dim BrowsableProperties() As String = { _ 
                                                 "FundRaisingProcurementId" _
                                                ,"MasterCustomerId" _
                                                ,"SubCustomerId" _
                                                ,"CustomerAddressId" _
                                                ,"CustomerAddressTypeCode" _
                                                ,"ContactPhone" _
                                                ,"ContactEmail" _
                                                ,"CreditPercent" _
                                                ,"CreditAmount" _
                                                ,"AnonymousFlag" _
                                                ,"FundRaisingCreditId" _
                                                ,"AddedBy" _
                                                ,"AddedOn" _
                                                ,"ChangedBy" _
                                                ,"ChangedOn" _
                                                ,"ConcurrencyId" _
                                              }

        ' A one-element attribute array used as the filter passed to GetProperties.
        Dim BrowsableAttributes(0) As Attribute
        BrowsableAttributes(0) = New BindableAttribute(True)
        
        ' Descriptors come from the type that App maps to IFundRaisingProcurementCredit, not
        ' directly from this class.
        Dim Pdc As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingProcurementCredit)), BrowsableAttributes)

	    ' Sort returns a new collection in which the named properties come first, in the order of
	    ' BrowsableProperties.
	    return Pdc.Sort(BrowsableProperties)

    End Function


End Class
End Namespace
