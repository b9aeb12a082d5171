' Exposes one row of the web product search view as a business object whose data columns can only
' be read. Each data property reads its column through the inherited Getter, using the property
' name. CategoryList and KeywordList live in plain fields and can be written. Code-typed columns
' come in two forms: an ICode property, and a String property that calls Getter with True for the
' same column. Rows belong to CalmedorWebSearchproductViewList, which ContainerType names, and
' whose schema maps these property names to columns. PropertyDescriptors gives data-binding code
' the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace WebInfo
''' <summary>
''' Do not modify this class directly; modify the class in the extensions section; This class is regenerated.
''' This view supports the web product search the data is only designed to be read. 
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Calmedor Web Searchproduct View")>
Public Class CalmedorWebSearchproductView
	Inherits BusinessObject
	Implements ICalmedorWebSearchproductView

	''' <summary>
	''' Holds CategoryList outside the data row, so setting it changes no column value; the list
	''' schema gives this property no column name.
	''' </summary>
	Friend _CategoryList As String = String.Empty
	Friend _KeywordList As String = String.Empty

	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType As System.Type
		Get
			Return GetType(CalmedorWebSearchproductViewList)
		End Get
	End Property

	''' <summary>
	''' ProductId is the first key part in the list schema; Getter's result is converted to Int64 on
	''' return.
	''' </summary>
	Public Overridable ReadOnly Property ProductId As Int64 Implements ICalmedorWebSearchproductView.ProductId
		Get
			Return Getter("ProductId")
		End Get
	End Property
	Public Overridable ReadOnly Property ProductCode As String Implements ICalmedorWebSearchproductView.ProductCode
		Get
			Return Getter("ProductCode")
		End Get
	End Property
	Public Overridable ReadOnly Property ParentProduct As String Implements ICalmedorWebSearchproductView.ParentProduct
		Get
			Return Getter("ParentProduct")
		End Get
	End Property
	Public Overridable ReadOnly Property Subsystem As String Implements ICalmedorWebSearchproductView.Subsystem
		Get
			Return Getter("Subsystem")
		End Get
	End Property
	Public Overridable ReadOnly Property ProductClassCode As ICode Implements ICalmedorWebSearchproductView.ProductClassCode
		Get
			Return Getter("ProductClassCode")
		End Get
	End Property
	Public ReadOnly Property ProductClassCodeString As String
		Get
			' Reads the same ProductClassCode column but passes True to Getter and returns the
			' result as a String, for callers that need the code as text rather than an ICode.
			Return Getter("ProductClassCode", True)
		End Get
	End Property
	Public Overridable ReadOnly Property ProductTypeCode As ICode Implements ICalmedorWebSearchproductView.ProductTypeCode
		Get
			Return Getter("ProductTypeCode")
		End Get
	End Property
	Public ReadOnly Property ProductTypeCodeString As String
		Get
			Return Getter("ProductTypeCode", True)
		End Get
	End Property
	Public Overridable ReadOnly Property ShortName As String Implements ICalmedorWebSearchproductView.ShortName
		Get
			Return Getter("ShortName")
		End Get
	End Property
	Public Overridable ReadOnly Property LongName As String Implements ICalmedorWebSearchproductView.LongName
		Get
			Return Getter("LongName")
		End Get
	End Property
	Public Overridable ReadOnly Property AvailableDate As Date Implements ICalmedorWebSearchproductView.AvailableDate
		Get
			Return Getter("AvailableDate")
		End Get
	End Property
	Public Overridable ReadOnly Property WebShortDescription As String Implements ICalmedorWebSearchproductView.WebShortDescription
		Get
			Return Getter("WebShortDescription")
		End Get
	End Property
	Public Overridable ReadOnly Property LanguageShort As String Implements ICalmedorWebSearchproductView.LanguageShort
		Get
			Return Getter("LanguageShort")
		End Get
	End Property
	Public Overridable ReadOnly Property Category As ICode Implements ICalmedorWebSearchproductView.Category
		Get
			Return Getter("Category")
		End Get
	End Property
	Public ReadOnly Property CategoryString As String
		Get
			Return Getter("Category", True)
		End Get
	End Property
	Public Overridable ReadOnly Property Keyword As String Implements ICalmedorWebSearchproductView.Keyword
		Get
			Return Getter("Keyword")
		End Get
	End Property
	''' <summary>
	''' Settable, unlike the column properties; the list schema describes it as a comma-separated
	''' category list.
	''' </summary>
	Public Overridable Property CategoryList As String Implements ICalmedorWebSearchproductView.CategoryList
		Get
			Return _CategoryList
		End Get
		Set(Value As String)
			_CategoryList = Value
		End Set
	End Property
	Public Overridable Property KeywordList As String Implements ICalmedorWebSearchproductView.KeywordList
		Get
			Return _KeywordList
		End Get
		Set(Value As String)
			_KeywordList = Value
		End Set
	End Property

	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Fixes the display order; CategoryList and KeywordList are not named here, so Sort places
		' them after the listed properties.
		Dim PropertyNames As String() = {
				"ProductId",
				"ProductCode",
				"ParentProduct",
				"Subsystem",
				"ProductClassCode",
				"ProductTypeCode",
				"ShortName",
				"LongName",
				"AvailableDate",
				"WebShortDescription",
				"LanguageShort",
				"Category",
				"Keyword"}
		Dim Attributes As Attribute() = {New BindableAttribute(True)}
		' Looks up whatever concrete type is registered for the interface, so that type's
		' properties are the ones described; only properties marked Bindable(True) are kept.
		Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICalmedorWebSearchproductView)), Attributes)
		Return Props.Sort(PropertyNames)
	End Function


End Class
End Namespace
