' Represents one link between an abstract submission and a product as a business object whose
' column values live in the base class and are read and written by property name through Getter
' and Setter. The key and descriptive properties can be written; the audit fields, the concurrency
' id and the related objects can only be read here. The related submission, product, product files
' and related customers come back from Getter under their own names and are cast to their
' interfaces. AbstractTitle is the exception: it comes from a plain field rather than the Getter
' store. PropertyDescriptors gives data-binding code the bindable properties in a fixed column
' order.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System
Imports System.ComponentModel

Namespace AbstractInfo
<Serializable()> _
<Description("Abstract Submission Product Link")> _
Public Class AbstractSubmissionProductLink
	Inherits BusinessObject
	Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink

    ''' <summary>
    ''' Backs AbstractTitle outside the Getter/Setter store, so Setter never writes it. Friend
    ''' access lets code elsewhere in the assembly assign it, and it reads as empty until that
    ''' happens.
    ''' </summary>
    Friend _AbstractTitle As String = String.Empty

#Region " Constructors "

    Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing for the row, so the item is attached to its container without any
		' existing data row.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor that goes with the Serializable attribute; the base class
	''' restores the state from info.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

	''' <summary>
	''' Returns a reference to the class of the Container for this object
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Names the plural collection class that holds these link objects.
			Return GetType(AbstractSubmissionProductLinks)
		End Get
	End Property

#Region " Properties "

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable Property AbstractSubmissionId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.AbstractSubmissionId
		Get
			' The stored value comes back as Object and is converted here, so CLng throws if it
			' cannot be turned into a Long.
			Return CLng(Getter("AbstractSubmissionId"))
		End Get
		Set(ByVal Value As Long)
			Setter("AbstractSubmissionId", Value)
		End Set
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable Property ProductId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ProductId
		Get
			Return CLng(Getter("ProductId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable Property ParentProduct() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ParentProduct
		Get
			Return CStr(Getter("ParentProduct"))
		End Get
		Set(ByVal Value As String)
			Setter("ParentProduct", Value)
		End Set
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable Property ProductCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ProductCode
		Get
			Return CStr(Getter("ProductCode"))
		End Get
		Set(ByVal Value As String)
			Setter("ProductCode", Value)
		End Set
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable Property Subsystem() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.Subsystem
		Get
			Return CStr(Getter("Subsystem"))
		End Get
		Set(ByVal Value As String)
			Setter("Subsystem", Value)
		End Set
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	<BusinessObjectProperty(), Bindable(True)> _
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	<BusinessObjectProperty()> _
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	<BusinessObjectProperty()> _
	Public Overridable ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.AbstractSubmissionInfo
		Get
			' DirectCast passes Nothing through unchanged but throws if Getter returns an object
			' that does not implement IAbstractSubmission; the three related-object properties
			' below follow the same rule.
			Return DirectCast(Getter("AbstractSubmissionInfo"), CALNENIX.API.AbstractInfo.IAbstractSubmission)
		End Get
	End Property

	<BusinessObjectProperty()> _
	Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ProductInfo
		Get
			Return DirectCast(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
		End Get
	End Property

	<BusinessObjectProperty()> _
	Public Overridable ReadOnly Property ProductFiles() As CALNENIX.API.ProductInfo.IProductFiles Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ProductFiles
		Get
			Return DirectCast(Getter("ProductFiles"), CALNENIX.API.ProductInfo.IProductFiles)
		End Get
	End Property

	<BusinessObjectProperty()> _
	Public Overridable ReadOnly Property ProductRelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.ProductRelatedCustomers
		Get
			Return DirectCast(Getter("ProductRelatedCustomers"), CALNENIX.API.ProductInfo.IProductRelatedCustomers)
		End Get
	End Property

	''' <summary>
	''' Has no BusinessObjectProperty attribute and does not go through Getter, unlike every other
	''' property here.
	''' </summary>
	Public Overridable ReadOnly Property AbstractTitle() As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink.AbstractTitle
		Get
			Return _AbstractTitle
		End Get
	End Property
#End Region

#Region " PropertyDescriptors "

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		' Resolves the concrete API type mapped to the interface, keeps only the properties marked
		' Bindable(True), and then sorts them. PropertyDescriptorCollection.Sort puts the listed
		' names first in the given order, and any other properties follow alphabetically.
		Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink)), _
				New Attribute() {New BindableAttribute(True)}).Sort( _
					{ _
                        "AbstractSubmissionId", _
                        "ProductId", _
                        "ParentProduct", _
                        "ProductCode", _
                        "Subsystem", _
                        "AddedOn", _
                        "AddedBy", _
                        "ChangedOn", _
                        "ChangedBy", _
                        "ConcurrencyId" _
					} _
				)
	End Function
#End Region

End Class

End Namespace
