' Exposes one level-2 credit card record as typed properties over BusinessObject's named field
' store. Each getter reads its field through Getter under the property's own name and converts it
' with CStr, CDec, CLng or CDate. Each setter passes the value to Setter under that same name. The
' audit and ConcurrencyId fields have getters only, so code using this type cannot assign them.
' ContainerType ties the record to CreditCardLevel2InfoList, and the shared PropertyDescriptors
' returns the bindable properties in a fixed display order.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.CreditCardInfo

Namespace CreditCardInfo

<Serializable()> _
<Description("CreditCard Level2 Info")> _
Partial Public Class CreditCardLevel2Info
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info
#Region "Constructors / Deconstructors"
	''' <summary>
	''' Every constructor only forwards its arguments to the matching BusinessObject constructor and
	''' adds no state of its own.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

    ''' <summary>
    ''' Lets deserialization of this Serializable type rebuild the record through the base class's
    ''' matching constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

	''' <summary>
	''' Returns a fixed type rather than anything taken from the container given to a constructor.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(CreditCardLevel2InfoList)
		End Get
	End Property

#Region "Properties"
	''' <summary>
	''' The field name passed to Getter and Setter must match the property name. A getter's
	''' conversion throws if the stored value cannot become the property type, for example a
	''' non-numeric string reaching CDec.
	''' </summary>
	Public Overridable Property CustomerReferenceId() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.CustomerReferenceId
		Get
			Return CStr(Getter("CustomerReferenceId"))
		End Get
		Set(ByVal Value As String)
			Setter("CustomerReferenceId", Value)
		End Set
	End Property

	Public Overridable Property TaxAmount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.TaxAmount
		Get
			Return CDec(Getter("TaxAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("TaxAmount", Value)
		End Set
	End Property

	Public Overridable Property ReceiptNumber() As Long Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.ReceiptNumber
		Get
			Return CLng(Getter("ReceiptNumber"))
		End Get
		Set(ByVal Value As Long)
			Setter("ReceiptNumber", Value)
		End Set
	End Property

	Public Overridable Property FreightAmount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.FreightAmount
		Get
			Return CDec(Getter("FreightAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("FreightAmount", Value)
		End Set
	End Property

	Public Overridable Property DiscountAmount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.DiscountAmount
		Get
			Return CDec(Getter("DiscountAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("DiscountAmount", Value)
		End Set
	End Property

	Public Overridable Property DutyAmount() As Decimal Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.DutyAmount
		Get
			Return CDec(Getter("DutyAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("DutyAmount", Value)
		End Set
	End Property

	Public Overridable Property OrderNumber() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.OrderNumber
		Get
			Return CStr(Getter("OrderNumber"))
		End Get
		Set(ByVal Value As String)
			Setter("OrderNumber", Value)
		End Set
	End Property

	Public Overridable Property OrderDate() As Date Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.OrderDate
		Get
			Return CDate(Getter("OrderDate"))
		End Get
		Set(ByVal Value As Date)
			Setter("OrderDate", Value)
		End Set
	End Property

	Public Overridable Property ShipPostalCode() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.ShipPostalCode
		Get
			Return CStr(Getter("ShipPostalCode"))
		End Get
		Set(ByVal Value As String)
			Setter("ShipPostalCode", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so their values
	''' change only through the base class and never through this type.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	Public Overridable Property CreditCardReqAnswerId() As Long Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.CreditCardReqAnswerId
		Get
			Return CLng(Getter("CreditCardReqAnswerId"))
		End Get
		Set(ByVal Value As Long)
			Setter("CreditCardReqAnswerId", Value)
		End Set
	End Property

	Public Overridable Property CardAcceptorTaxId() As String Implements CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info.CardAcceptorTaxId
		Get
			Return CStr(Getter("CardAcceptorTaxId"))
		End Get
		Set(ByVal Value As String)
			Setter("CardAcceptorTaxId", Value)
		End Set
	End Property

#End Region

	''' <summary>
	''' Shadows hides the base class's shared PropertyDescriptors, so a call made through this class
	''' gets this ordered list.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		' Upper bound 15 gives 16 slots, indexes 0 to 15, one per property. Adding a property
		' needs both a larger bound and a new token, because writing index 16 into this array
		' throws.
		Dim sSortOrderTokens(15) As String
		Dim attrs(0) As Attribute
		sSortOrderTokens(0) = "CustomerReferenceId"
		sSortOrderTokens(1) = "TaxAmount"
		sSortOrderTokens(2) = "ReceiptNumber"
		sSortOrderTokens(3) = "FreightAmount"
		sSortOrderTokens(4) = "DiscountAmount"
		sSortOrderTokens(5) = "DutyAmount"
		sSortOrderTokens(6) = "OrderNumber"
		sSortOrderTokens(7) = "OrderDate"
		sSortOrderTokens(8) = "ShipPostalCode"
		sSortOrderTokens(9) = "AddedBy"
		sSortOrderTokens(10) = "AddedOn"
		sSortOrderTokens(11) = "ChangedBy"
		sSortOrderTokens(12) = "ChangedOn"
		sSortOrderTokens(13) = "ConcurrencyId"
		sSortOrderTokens(14) = "CreditCardReqAnswerId"
		sSortOrderTokens(15) = "CardAcceptorTaxId"

		' Passed to GetProperties as the attribute filter that a property must match.
		attrs(0) = New BindableAttribute(True)

        ' The described type is the one App maps to ICreditCardLevel2Info, not necessarily this
        ' class. Sort puts the named properties first in token order, e.g. CustomerReferenceId,
        ' then TaxAmount, and places any others after them.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICreditCardLevel2Info)), attrs).Sort(sSortOrderTokens)
	End Function

End Class
End Namespace
