' Holds one premium attached to a fund-raising appeal as a business object whose stored values are
' all read and written through the inherited Getter and Setter, keyed by field-name strings. The
' only exception is the product short name, which lives in its own field. Each typed property
' converts the Object from Getter to its declared type. The two String code properties read the
' same fields as their ICode counterparts, and assigning one resolves the text back into a code
' object. A shared helper gives data binding the bindable properties in a fixed order.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core

Namespace FundRaisingInfo
	''' <summary>
	''' Represents a FundRaisingAppealPremium object, exposing properties and methods applicable to a FundRaising Appeal Premium
	''' </summary>
	<Serializable(),  _
	 Description("FundRaising Appeal Premium")>  _
	Public Class FundRaisingAppealPremium
		Inherits BusinessObject
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium
		
		''' <summary>
		''' Backs the read-only ProductShortName outside the Getter/Setter store, so only code in
		''' the same assembly can fill it. It starts as String.Empty, so the property reads as an
		''' empty string until then.
		''' </summary>
		Friend _ProductShortName As String = String.Empty

		
        ''' <summary>
		''' Default constructor.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Constructor specifying the Container object
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the object starts attached to a container but with no
			' source data row.
			MyBase.New(Container, Nothing)
		End Sub
		
		''' <summary>
		''' Constructor specifying both the Container and the source Data Row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub
		
		''' <summary>
		''' Hands the schema straight to the base class; unlike the container overloads, no
		''' container or row is given.
		''' </summary>
		Public Sub New(ByVal Schema as ISchema)
			MyBase.New(Schema)
		End Sub
		
		''' <summary>
		''' Constructor supporting de-serialization of the business object.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' .NET serialization calls this signature when a type controls its own serialization;
			' restoring state is left entirely to the base class.
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Specifies the Type of the collection that can contain FundRaisingAppealPremium objects
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
            ' Ties this object to the FundRaisingAppealPremiums collection type, so the base class
            ' knows which container may hold it.
            Return GetType(FundRaisingAppealPremiums)
		End Get
		End Property

		''' <summary>
		''' Organization
		''' </summary>
		Public Overridable Property OrganizationId() As String _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set
			' Setter must get exactly the same field-name string as Getter above, or reads and
			' writes go to different fields.
			Setter("OrganizationId", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Service Unit
		''' </summary>
		Public Overridable Property OrganizationUnitId() As String _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set
			Setter("OrganizationUnitId", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Appeal Code
		''' </summary>
		Public Overridable Property Appeal() As String _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.Appeal
		Get
			Return CType(Getter("Appeal"), String)
		End Get
		Set
			Setter("Appeal", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Product Id
		''' </summary>
		Public Overridable Property ProductId() As Long _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.ProductId
		Get
			' If Getter returns Nothing, CType yields 0 for a Long, so an unset ProductId reads as
			' 0 rather than raising an error.
			Return CType(Getter("ProductId"), Long)
		End Get
		Set
			Setter("ProductId", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Quantity
		''' </summary>
		Public Overridable Property Quantity() As Long _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.Quantity
		Get
			' As with ProductId, a Nothing value converts to 0 here.
			Return CType(Getter("Quantity"), Long)
		End Get
		Set
			Setter("Quantity", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Qualifying Amount
		''' </summary>
		Public Overridable Property QualifyingAmount() As Decimal _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.QualifyingAmount
		Get
			' CType of Nothing to Decimal gives 0D, so an unset qualifying amount reads as zero.
			Return CType(Getter("QualifyingAmount"), Decimal)
		End Get
		Set
			Setter("QualifyingAmount", Value)
		End Set
		End Property
		 
		''' <summary>
		''' AddToOrder
		''' </summary>
		Public Overridable Property AddToOrderFlag() As Boolean _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.AddToOrderFlag
		Get
			' CType of Nothing to Boolean gives False, so an unset flag reads as not added.
			Return CType(Getter("AddToOrderFlag"), Boolean)
		End Get
		Set
			Setter("AddToOrderFlag", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Added By
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.AddedBy
		Get
			' The audit properties have no Set block, so users of this class can only read them.
			Return CType(Getter("AddedBy"), String)
		End Get
		End Property
		 
		''' <summary>
		''' Added On
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As Date _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.AddedOn
		Get
			' CType of Nothing to Date gives Date.MinValue, midnight on 1 January of year 1, not
			' an error.
			Return CType(Getter("AddedOn"), Date)
		End Get
		End Property
		 
		''' <summary>
		''' Changed By
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy() As String _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
		End Property
		 
		''' <summary>
		''' Changed On
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn() As Date _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
		End Property
		 
		''' <summary>
		''' Concurrency Id
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
		End Property
		 
		''' <summary>
		''' Product
		''' </summary>
		Public Overridable ReadOnly Property ProductInfo() As API.ProductInfo.IProduct _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.ProductInfo
		Get
			' Converting Nothing to an interface type yields Nothing. A stored object that does
			' not implement IProduct raises InvalidCastException.
			Return CType(Getter("ProductInfo"), API.ProductInfo.IProduct)
		End Get
		End Property
		 
		''' <summary>
		''' Rate Code Info
		''' </summary>
		Public Overridable ReadOnly Property RateCodeInfo() As API.ProductInfo.IProductRateCode _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.RateCodeInfo
		Get
			Return CType(Getter("RateCodeInfo"), API.ProductInfo.IProductRateCode)
		End Get
		End Property
		 
		''' <summary>
		''' Product Short Name
		''' </summary>
		Public Overridable ReadOnly Property ProductShortName() As String _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.ProductShortName
		Get
			' This value comes from the field, not Getter, so Setter never changes it.
			Return _ProductShortName
		End Get
		End Property
		 
		''' <summary>
		''' Rate Structure
		''' </summary>
		Public Overridable Property RateStructure() As ICode _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.RateStructure
		Get
			Return CType(Getter("RateStructure"), ICode)
		End Get
		Set
			Setter("RateStructure", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Rate Structure
		''' </summary>
		Public Property RateStructureString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.RateStructureString
		Get
			' Reads the same field as RateStructure, but through the two-argument Getter overload,
			' and converts the result with CStr.
			Return CStr(Getter("RateStructure", True))
		End Get
		Set
			' Calls List on the current RateStructure object and converts the match with
			' ToCodeObject, so RateStructure must already be set. The result is assigned through
			' the Overridable RateStructure property, so overrides of its setter still run.
			Me.RateStructure = RateStructure.List(Value).ToCodeObject()
		End Set
		End Property
		''' <summary>
		''' Rate code
		''' </summary>
		Public Overridable Property RateCode() As ICode _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.RateCode
		Get
			Return CType(Getter("RateCode"), ICode)
		End Get
		Set
			Setter("RateCode", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Rate code
		''' </summary>
		Public Property RateCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.RateCodeString
		Get
			Return CStr(Getter("RateCode", True))
		End Get
		Set
			' Same pattern as RateStructureString: List is called on the current RateCode, so it
			' must already be set.
			Me.RateCode = RateCode.List(Value).ToCodeObject()
		End Set
		End Property
		''' <summary>
		''' Fair Market Value
		''' </summary>
		Public Overridable Property FairMarketValue() As Decimal _
 						Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium.FairMarketValue
		Get
			Return CType(Getter("FairMarketValue"), Decimal)
		End Get
		Set
			Setter("FairMarketValue", Value)
		End Set
		End Property
		 
		''' <summary>
		''' Provides access to editable bindable property descriptors for the class
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Maps the interface to its registered API type and keeps only properties marked
			' Bindable(True). It then orders them by the name array; names missing from it, such
			' as ProductShortName or RateCodeString, are placed after the listed ones in
			' alphabetical order.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium)), New System.Attribute() {New BindableAttribute(True)}).Sort(New String() {"OrganizationId", "OrganizationUnitId", "Appeal", "ProductId", "Quantity", "QualifyingAmount", "AddToOrderFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "RateStructure", "RateCode", "FairMarketValue"})
		End Function

	End Class
End Namespace
