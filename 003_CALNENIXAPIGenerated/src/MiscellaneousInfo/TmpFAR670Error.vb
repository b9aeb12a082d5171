' A business object for one error row, keyed by order number, order line number and product id,
' with further values for subsystem, organization, invoice, bill-to and ship-to customers, error
' number and reporting job. Each property reads and writes its value through the base class's
' Getter and Setter, passing its own name as a string. The constructors only forward to the base
' class, to make a blank object, one tied to a collection with or without a data row, one from a
' schema, or one from serialized data. ContainerType names the collection class, and
' PropertyDescriptors lists the bindable properties in their column sequence.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Attributes
Imports System.ComponentModel
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Shared

Namespace MiscellaneousInfo

''' <summary>
''' Serializable works with the SerializationInfo constructor below, so serialized instances are
''' rebuilt through the base class.
''' </summary>
<Serializable>
<Description("Tmp FAR670 Error")>
Public Class TmpFAR670Error
    Inherits BusinessObject
	Implements ITmpFAR670Error

#Region " Constructors "
	Public Sub New()
		MyBase.New()
    End Sub

    ''' <summary>
    ''' Nothing is passed as the row, so the object belongs to the container but has no backing
    ''' DataRow yet.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

	Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

	''' <summary>
	''' The object reports TmpFAR670Errors as its container type, the collection class paired with
	''' this row type.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type Implements ITmpFAR670Error.ContainerType
        Get
			Return GetType(TmpFAR670Errors)
         End Get
    End Property

#Region " Getters/Setters "
	''' <summary>
	''' Sequences 1 to 3 are the key columns, and each is marked required, so these three values
	''' together identify a row.
	''' </summary>
	<Length([ReadOnly]:=True)>
	<Column(IsKey:=True, IsRequired:=True, Sequence:=1)>
	Public Overridable Property OrderNumber() As String Implements ITmpFAR670Error.OrderNumber
		Get
			' The string passed to Getter and Setter is the only link between this property and
			' its stored value, so renaming the property means changing both strings as well.
			Return Getter(Of String)("OrderNumber")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("OrderNumber", Value)
		End Set
	End Property
	
	<Column(IsKey:=True, IsRequired:=True, Sequence:=2)>
	Public Overridable Property OrderLineNumber() As Decimal Implements ITmpFAR670Error.OrderLineNumber
		Get
			Return Getter(Of Decimal)("OrderLineNumber")
		End Get
		Set(ByVal Value As Decimal)
			Setter(Of Decimal)("OrderLineNumber", Value)
		End Set
	End Property
	
	<Column(IsKey:=True, IsRequired:=True, Sequence:=3)>
	Public Overridable Property ProductId() As Long Implements ITmpFAR670Error.ProductId
		Get
			Return Getter(Of Long)("ProductId")
		End Get
		Set(ByVal Value As Long)
			Setter(Of Long)("ProductId", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=4)>
	Public Overridable Property Subsystem() As String Implements ITmpFAR670Error.Subsystem
		Get
			Return Getter(Of String)("Subsystem")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("Subsystem", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=5)>
	Public Overridable Property OrganizationId() As String Implements ITmpFAR670Error.OrganizationId
		Get
			Return Getter(Of String)("OrganizationId")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("OrganizationId", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=6)>
	Public Overridable Property OrganizationUnitId() As String Implements ITmpFAR670Error.OrganizationUnitId
		Get
			Return Getter(Of String)("OrganizationUnitId")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("OrganizationUnitId", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=7)>
	Public Overridable Property InvoiceNumber() As String Implements ITmpFAR670Error.InvoiceNumber
		Get
			Return Getter(Of String)("InvoiceNumber")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("InvoiceNumber", Value)
		End Set
	End Property
	
	<Column(Sequence:=8)>
	Public Overridable Property InvoiceDate() As Date Implements ITmpFAR670Error.InvoiceDate
		Get
			Return Getter(Of Date)("InvoiceDate")
		End Get
		Set(ByVal Value As Date)
			Setter(Of Date)("InvoiceDate", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=9)>
	Public Overridable Property BillMasterCustomerId() As String Implements ITmpFAR670Error.BillMasterCustomerId
		Get
			Return Getter(Of String)("BillMasterCustomerId")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("BillMasterCustomerId", Value)
		End Set
	End Property
	
	''' <summary>
	''' Sub customer ids are Integer, while the master customer ids next to them are String.
	''' </summary>
	<Column(Sequence:=10)>
	Public Overridable Property BillSubCustomerId() As Integer Implements ITmpFAR670Error.BillSubCustomerId
		Get
			Return Getter(Of Integer)("BillSubCustomerId")
		End Get
		Set(ByVal Value As Integer)
			Setter(Of Integer)("BillSubCustomerId", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=11)>
	Public Overridable Property ShipMasterCustomerId() As String Implements ITmpFAR670Error.ShipMasterCustomerId
		Get
			Return Getter(Of String)("ShipMasterCustomerId")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("ShipMasterCustomerId", Value)
		End Set
	End Property
	
	<Column(Sequence:=12)>
	Public Overridable Property ShipSubCustomerId() As Integer Implements ITmpFAR670Error.ShipSubCustomerId
		Get
			Return Getter(Of Integer)("ShipSubCustomerId")
		End Get
		Set(ByVal Value As Integer)
			Setter(Of Integer)("ShipSubCustomerId", Value)
		End Set
	End Property
	
	<Length([ReadOnly]:=True)>
	<Column(Sequence:=13)>
	Public Overridable Property ErrorNumber() As String Implements ITmpFAR670Error.ErrorNumber
		Get
			Return Getter(Of String)("ErrorNumber")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("ErrorNumber", Value)
		End Set
	End Property
	
	<Column(Sequence:=14)>
	Public Overridable Property ReportingJobId() As String Implements ITmpFAR670Error.ReportingJobId
		Get
			Return Getter(Of String)("ReportingJobId")
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("ReportingJobId", Value)
		End Set
	End Property
	
#End Region

	''' <summary>
	''' Builds the property list that data binding sees for this object.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim attributes As System.Attribute()
		Dim descriptors As PropertyDescriptorCollection
		' New String(13) makes 14 slots, indexes 0 to 13, one for each property; adding a property
		' means enlarging this array and giving its name a slot.
		Dim names As String() = New String(13) {}
		attributes = New System.Attribute(0) {}
		names(0) = "OrderNumber"
		names(1) = "OrderLineNumber"
		names(2) = "ProductId"
		names(3) = "Subsystem"
		names(4) = "OrganizationId"
		names(5) = "OrganizationUnitId"
		names(6) = "InvoiceNumber"
		names(7) = "InvoiceDate"
		names(8) = "BillMasterCustomerId"
		names(9) = "BillSubCustomerId"
		names(10) = "ShipMasterCustomerId"
		names(11) = "ShipSubCustomerId"
		names(12) = "ErrorNumber"
		names(13) = "ReportingJobId"
		' The single attribute filters the lookup so that only properties marked Bindable(True)
		' are returned.
		attributes(0) = New BindableAttribute(True)
		' Properties come from the type that GetAPITypeForInterface returns for ITmpFAR670Error,
		' not from GetType(TmpFAR670Error) directly.
		descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ITmpFAR670Error)), attributes)
		' Sort returns a new collection ordered by the names array, which follows Column Sequence
		' 1 to 14: OrderNumber comes first and ReportingJobId last.
		Return descriptors.Sort(names)
	End Function

End Class

End Namespace
