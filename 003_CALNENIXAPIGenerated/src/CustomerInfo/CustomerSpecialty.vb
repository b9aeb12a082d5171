' Wraps one customer specialty record and exposes each stored field as a typed property that reads
' and writes through the base class's Getter and Setter by field name. The two code fields come in
' pairs: an ICode property and a String companion. The companion reads the same field in text form
' and, on write, turns text back into a code object before assigning it. The audit and concurrency
' fields have getters only. The shared PropertyDescriptors returns the bindable properties in a
' fixed order for data binding.
Option Compare Binary
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Reflection
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
'''<summary>
''' Customer Specialty
''' </summary>
''' <remarks>
''' Collaboration
''' </remarks>
<Serializable()> _
<Description("Customer Specialty")> _
Public Class CustomerSpecialty
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerSpecialty

#Region "Class Constructors"
	Public Sub New()
		MyBase.New
	End Sub
	
	Public Sub New(Container As IBusinessObjectCollection)
		' Passes Nothing as the row, so the object is tied to its container without data from an
		' existing DataRow.
		MyBase.New(Container, Nothing)
	End Sub
	
	Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
		' Used when loading: the base class receives the DataRow that holds this record's values.
		MyBase.New(Container, Row)
	End Sub
	
	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		' Needed because the class is marked Serializable; it hands the stored serialization state
		' to the matching base constructor.
		MyBase.New(info, context)
	End Sub
	
#End Region

    ''' <summary>
	''' Type of the collection that contains this BusinessObject
	''' </summary>
	Public overrides ReadOnly Property ContainerType As System.Type
		Get
            ' Ties each item to CustomerSpecialties as the collection type that holds it.
            Return GetType(CustomerSpecialties)
		End Get
	End Property
	
    ''' <summary>
    ''' The ID of the Customer
    ''' </summary>
    Public Overridable Property MasterCustomerId As System.String Implements ICustomerSpecialty.MasterCustomerId
		Get
			Return CType(Getter("MasterCustomerId"), System.String)
		End Get
		Set (Value As System.String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property
    ''' <summary>
    ''' The Sub ID of the Customer
    ''' </summary>
    Public Overridable Property SubCustomerId As System.Int32 Implements ICustomerSpecialty.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), System.Int32)
		End Get
		Set (Value As System.Int32)
			Setter("SubCustomerId", Value)
		End Set
	End Property
    ''' <summary>
    ''' The Customer Specialty
    ''' </summary>
    Public Overridable Property CustomerSpecialtyCode As ICode Implements ICustomerSpecialty.CustomerSpecialtyCode
		Get
			Return CType(Getter("CustomerSpecialtyCode"), ICode)
		End Get
		Set (Value As ICode)
			Setter("CustomerSpecialtyCode", Value)
		End Set
	End Property
	Public Property CustomerSpecialtyCodeString As System.String Implements ICustomerSpecialty.CustomerSpecialtyCodeString
		Get
			' Passing True to Getter and casting to String reads the CustomerSpecialtyCode field
			' in text form, while the ICode property above reads the same field without the flag.
			Return CType(Getter("CustomerSpecialtyCode", True), System.String)
		End Get
		Set (Value As System.String)
			' Looks Value up through the List reached from the current code object and assigns the
			' result through the typed property, so the write still goes through Setter; it relies
			' on CustomerSpecialtyCode already holding a code object.
			CustomerSpecialtyCode = CustomerSpecialtyCode.List(Value).ToCodeObject
		End Set
	End Property

#Region "Relationship/Cardinality properties"
    ''' <summary>
    ''' The Customer Specialty status code
    ''' </summary>
    Public Overridable Property SpecialtyStatusCode As ICode Implements ICustomerSpecialty.SpecialtyStatusCode
		Get
			Return CType(Getter("SpecialtyStatusCode"), ICode)
		End Get
		Set (Value As ICode)
			Setter("SpecialtyStatusCode", Value)
		End Set
	End Property
	Public Property SpecialtyStatusCodeString As System.String Implements ICustomerSpecialty.SpecialtyStatusCodeString
		Get
			Return CType(Getter("SpecialtyStatusCode", True), System.String)
		End Get
		Set (Value As System.String)
			' Same conversion as CustomerSpecialtyCodeString, applied to the status code, with the
			' same reliance on a current code object.
			SpecialtyStatusCode = SpecialtyStatusCode.List(Value).ToCodeObject
		End Set
	End Property
    ''' <summary>
    ''' The effective date of the specialty status
    ''' </summary>
    Public Overridable Property RecordedDate As System.DateTime Implements ICustomerSpecialty.RecordedDate
		Get
			Return CType(Getter("RecordedDate"), System.DateTime)
		End Get
		Set (Value As System.DateTime)
			Setter("RecordedDate", Value)
		End Set
	End Property
    ''' <summary>
    ''' Comments about the specialty
    ''' </summary>
    Public Overridable Property Comments As System.String Implements ICustomerSpecialty.Comments
		Get
			Return CType(Getter("Comments"), System.String)
		End Get
		Set (Value As System.String)
			Setter("Comments", Value)
		End Set
	End Property
    ''' <summary>
    ''' The Added By User
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As System.String Implements ICustomerSpecialty.AddedBy
		Get
			' No setter is declared for AddedBy, AddedOn, ChangedBy, ChangedOn or ConcurrencyId,
			' so callers can read these values but cannot assign them through this class.
			Return CType(Getter("AddedBy"), System.String)
		End Get
	End Property
    ''' <summary>
    ''' The Added On Date
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements ICustomerSpecialty.AddedOn
		Get
			Return CType(Getter("AddedOn"), System.DateTime)
		End Get
	End Property
    ''' <summary>
    ''' The Changed By User
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As System.String Implements ICustomerSpecialty.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), System.String)
		End Get
	End Property
    ''' <summary>
    ''' The Customer Specialty's Last Changed On Date
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements ICustomerSpecialty.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), System.DateTime)
		End Get
	End Property
    ''' <summary>
    ''' The record incremented version number used for detecting concurrency violations
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements ICustomerSpecialty.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), System.Int64)
		End Get
	End Property
#End region

	
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB array bounds are inclusive, so names(10) holds eleven names, one for each property
        ' set below; the two String companion properties are not among them.
        Dim names(10) As String
        Dim other(0) As System.Attribute
        names(0) = "MasterCustomerId"
        names(1) = "SubCustomerId"
        names(2) = "CustomerSpecialtyCode"
        names(3) = "SpecialtyStatusCode"
        names(4) = "RecordedDate"
        names(5) = "Comments"
        names(6) = "AddedBy"
        names(7) = "AddedOn"
        names(8) = "ChangedBy"
        names(9) = "ChangedOn"
        names(10) = "ConcurrencyId"
        ' Only properties carrying Bindable(True) are requested from the type cache.
        other(0) = New System.ComponentModel.BindableAttribute(True)
        ' Resolves the concrete type registered for ICustomerSpecialty rather than using this
        ' class directly, and Sort(names) then orders the descriptors to match the names array.
        Return (App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerSpecialty)), other).Sort(names))
    End Function	
End Class

End Namespace
