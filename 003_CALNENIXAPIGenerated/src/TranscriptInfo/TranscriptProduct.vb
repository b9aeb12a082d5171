' Exposes one product's transcript settings as a serializable business object whose typed
' properties are casts over the base class's name-keyed Getter and Setter. The constructors pass
' their arguments straight to the base class, covering creation with no arguments, inside a
' collection, from a collection plus a DataRow, from a schema, or by deserialization. ProductId
' and the two limits can be written, while the audit fields and ConcurrencyId are read-only here.
' PropertyDescriptors gives data-binding code these properties in a fixed order.
Namespace TranscriptInfo


	''' <summary>
	''' Business object for one product's transcript settings. Each property reads and writes its
	''' value by the name declared in the TranscriptProducts schema.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Transcript Product")> _
	Public Class TranscriptProduct

		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct


#Region "Constructors"

		Public Sub New()
			' All setup is left to the base class; this type adds no fields of its own.
			MyBase.New()
		End Sub


		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New( Container )
		End Sub


		''' <summary>
		''' Both the owning collection and the DataRow go to the base class together.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New( Container, Row )
		End Sub


		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.new( Schema )
		End Sub


		''' <summary>
		''' This is the standard deserialization constructor signature, and it hands the serialized
		''' state straight to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New( info, context )
		End Sub

#End Region

#Region " Properties "

		''' <summary>
		''' Ties this item type to its collection type, TranscriptProducts.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(TranscriptProducts)
			End Get
		End Property

		Public Overridable Property ProductId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.ProductId
			Get
				' The Getter result is cast to Long, so a Nothing becomes 0.
				Return CType(Getter("ProductId"), Long)
			End Get
			Set(ByVal Value As Long)
				' No range check is made here, so the limits named on OfficialTranscriptLimit are
				' not enforced by this setter.
				Setter("ProductId", Value)
			End Set
		End Property

		''' <summary>
		''' The schema limits this value to -99999 through 99999, with a default of 0. The same
		''' applies to TimeLimitOnService.
		''' </summary>
		Public Overridable Property OfficialTranscriptLimit() As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.OfficialTranscriptLimit
			Get
				Return CType(Getter("OfficialTranscriptLimit"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("OfficialTranscriptLimit", Value)
			End Set
		End Property

		Public Overridable Property TimeLimitOnService() As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.TimeLimitOnService
			Get
				Return CType(Getter("TimeLimitOnService"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("TimeLimitOnService", Value)
			End Set
		End Property

		''' <summary>
		''' The audit fields have getters only, so callers cannot change them through this type.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.AddedOn
			Get
				' A Nothing from Getter casts to the default Date value rather than failing.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptProduct.ConcurrencyId
			Get
				' ConcurrencyId has no setter here, so callers can read it but not assign it.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

#End Region

		''' <summary>
		''' Returns the bindable descriptors with these names first, in list order. List(7) gives 8
		''' slots, so adding a name needs a larger bound.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim AttributesAndCategories() As System.Attribute
			Dim RetVal As System.ComponentModel.PropertyDescriptorCollection
			Dim List(7) As String
			' The array gets one slot, index 0, to hold the single filter attribute.
			ReDim AttributesAndCategories(0)
			List(0) = "ProductId"
			List(1) = "OfficialTranscriptLimit"
			List(2) = "TimeLimitOnService"
			List(3) = "AddedBy"
			List(4) = "AddedOn"
			List(5) = "ChangedBy"
			List(6) = "ChangedOn"
			List(7) = "ConcurrencyId"
			' Only properties marked Bindable(True) are returned.
			AttributesAndCategories(0) = New System.ComponentModel.BindableAttribute(True)
			' Descriptors are looked up on the type that App.GetAPITypeForInterface returns for
			' ITranscriptProduct.
			RetVal = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProduct)), AttributesAndCategories)
			' Sort returns a new collection rather than changing RetVal; properties not named in
			' List follow the listed ones in alphabetical order.
			Return RetVal.Sort(List)
		End Function

	End Class


End Namespace
