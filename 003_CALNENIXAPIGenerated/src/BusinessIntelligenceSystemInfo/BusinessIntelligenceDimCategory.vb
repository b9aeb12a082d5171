Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Data
Imports System.Reflection
Imports CALNENIX.API
Imports CALNENIX
Imports System.ComponentModel.TypeConverter
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace BusinessIntelligenceSystemInfo
	''' <summary>
	''' One row of BIS_DIM_CATEGORY. The string keys passed to Getter and Setter must match the
	''' property names defined in BusinessIntelligenceDimCategories.InitializeSchema.
	''' </summary>
	<Serializable(), Description("Business Intelligence System Dim Category")> _
	Public Class BusinessIntelligenceDimCategory
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory

#Region " Constructors "
		''' <summary>
		''' Creates a new instance.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance in the specified container.
		''' </summary>
		''' <param name="container">The Container object where this item will be stored</param>
		Public Sub New(ByVal container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the new item is placed in the container without values
			' filled from a DataRow.
			MyBase.New(container, Nothing)
		End Sub

		''' <summary>
		''' Creates a new instance in the specified container
		''' </summary>
		''' <param name="container">The Container object where this item will be stored</param>
		''' <param name="row">The DataRow object from which to fill values into this item</param>
		Public Sub New(ByVal container As IBusinessObjectCollection, _
			ByVal row As DataRow)
			MyBase.New(container, row)
		End Sub

		''' <summary>
		''' Creates a new instance of the specified structural schema.
		''' </summary>
		''' <param name="schema">The schema defining the structure of this instance of BusinessIntelligenceDimCategory</param>
		Public Sub New(ByVal schema As CALNENIX.API.Core.ISchema)
			MyBase.New(schema)
		End Sub

		''' <summary>
		''' Creates a new instance  from serialized data 
		''' </summary>
		''' <param name="info">The serialization data</param>
		''' <param name="context">The serialization context</param>
		''' <remarks>This constructor is called during deserialization to return the specified object 
		''' </remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Public Properties "

		''' <summary>
		''' The type of the collection that holds this object
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' The collection named here is the one that builds this item's schema, so it must
				' stay in step with that class.
				Return GetType(BusinessIntelligenceDimCategories)
			End Get
		End Property

		''' <summary>
		''' Category Key
		''' </summary>
		<DescriptionAttribute("Category Key")> _
		Public Overridable Shadows ReadOnly Property CategoryKey() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.CategoryKey
			Get
				' The key has no setter and is marked ReadOnly in the schema, so callers cannot
				' change a row's identity through this property.
				Return CLng(Getter("CategoryKey"))
			End Get
		End Property

		''' <summary>
		''' Category
		''' </summary>
		<DescriptionAttribute("Category")> _
		Public Overridable Shadows Property Category() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.Category
			Get
				Return CStr(Getter("Category"))
			End Get
			Set(ByVal value As String)
				Setter("Category", value)
			End Set
		End Property

		''' <summary>
		''' Category Name
		''' </summary>
		<DescriptionAttribute("Category Name")> _
		Public Overridable Shadows Property CategoryName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.CategoryName
			Get
				Return CStr(Getter("CategoryName"))
			End Get
			Set(ByVal value As String)
				Setter("CategoryName", value)
			End Set
		End Property

		''' <summary>
		''' Category Type
		''' </summary>
		<DescriptionAttribute("Category Type")> _
		Public Overridable Shadows Property CategoryType() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.CategoryType
			Get
				Return CStr(Getter("CategoryType"))
			End Get
			Set(ByVal value As String)
				Setter("CategoryType", value)
			End Set
		End Property

		''' <summary>
		''' Added By
		''' </summary>
		<DescriptionAttribute("Added By")> _
		Public Overridable Shadows ReadOnly Property AddedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		''' <summary>
		''' Added On
		''' </summary>
		<DescriptionAttribute("Added On")> _
		Public Overridable Shadows ReadOnly Property AddedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		''' <summary>
		''' Changed By
		''' </summary>
		<DescriptionAttribute("Changed By")> _
		Public Overridable Shadows ReadOnly Property ChangedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		''' <summary>
		''' Changed On
		''' </summary>
		<DescriptionAttribute("Changed On")> _
		Public Overridable Shadows ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' Concurrency Id
		''' </summary>
		<DescriptionAttribute("Concurrency Id")> _
		Public Overridable Shadows ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property


#End Region

#Region " Shared Property Descriptors "
		''' <summary>
		''' Descriptors come back in the order of propertyArray: the key first, then the data
		''' fields, then the audit fields. Names must match the properties of the resolved type.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim propertyArray As String() = { _
				"CategoryKey", _
				"Category", _
				"CategoryName", _
				"CategoryType", _
				"AddedBy", _
				"AddedOn", _
				"ChangedBy", _
				"ChangedOn", _
				"ConcurrencyId"}
			Dim attributeArray As Attribute() = New Attribute() {New BindableAttribute(True)}
			' The type registered for the interface is used, not this class, so the descriptors
			' describe whichever concrete type the application maps to the interface.
			Dim intfType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory))
			Return CALNENIX.Global.App.TypeCache.GetProperties(intfType, attributeArray).Sort(propertyArray)
		End Function
#End Region

	End Class

End Namespace
