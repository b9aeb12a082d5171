' Wraps one transcript exam record as a business object. Every property reads or writes a named
' field through the inherited Getter and Setter and casts the stored value to the declared type,
' so the values themselves live in the base class. Fields that hold codes come in pairs: an ICode
' property, and a string twin that looks its text up in the list of the current code. Related
' collections such as Details or ProductInfo are fetched by name in the same way and are
' read-only. PropertyDescriptors gives bindable properties a fixed order, and ContainerType ties
' each item to the TranscriptExams collection.
Namespace TranscriptInfo


	<Serializable()> _
	<System.ComponentModel.Description("Transcript Exam")> _
	Public Class TranscriptExam

		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.TranscriptInfo.ITranscriptExam


#Region "Constructors"

		''' <summary>
		''' Parameterless constructor; like the other constructors here, it only forwards its
		''' arguments to the base class, so any setup happens there.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub


		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New( Container )
		End Sub


		''' <summary>
		''' Builds the item inside a container around a DataRow that already carries its values.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New( Container, Row )
		End Sub


		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.new( Schema )
		End Sub


		''' <summary>
		''' Deserialization constructor that rebuilds a Serializable instance from a
		''' SerializationInfo; it must keep this signature for that to work.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New( info, context )
		End Sub

#End Region

#Region " Properties "

		''' <summary>
		''' Reports TranscriptExams as the collection type that this item belongs to.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(TranscriptExams)
			End Get
		End Property

		''' <summary>
		''' Getter returns the raw stored value and CType converts it; a value that cannot become a
		''' String raises InvalidCastException here.
		''' </summary>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property ExamTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ExamTypeCode
			Get
				Return CType(Getter("ExamTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("ExamTypeCode", Value)
			End Set
		End Property
		''' <summary>
		''' String view of ExamTypeCode. Reading calls the two-argument Getter with True and casts
		''' that result to String rather than ICode. Writing looks Value up in the List of the
		''' current ExamTypeCode, converts the entry with ToCodeObject and assigns it through
		''' ExamTypeCode. A code object must therefore already be present before this setter runs,
		''' or ExamTypeCode.List is read from Nothing.
		''' </summary>
		Public Property ExamTypeCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ExamTypeCodeString
			Get
				Return CType(Getter("ExamTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				ExamTypeCode = ExamTypeCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property Description() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.Description
			Get
				Return CType(Getter("Description"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property

		''' <summary>
		''' The audit fields AddedBy through ConcurrencyId have getters only, so callers can read
		''' them through this class but never set them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		''' <summary>
		''' CType to Date turns a stored Nothing into the default Date value instead of raising an
		''' error.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' Because the type is Long, a stored Nothing reads as 0.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' Details and the related-collection properties after it return whatever object Getter
		''' holds under that name; being ReadOnly, they cannot be reassigned through this class.
		''' </summary>
		Public Overridable ReadOnly Property Details() As CALNENIX.API.TranscriptInfo.ITranscriptExamDetails Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.Details
			Get
				Return CType(Getter("Details"), CALNENIX.API.TranscriptInfo.ITranscriptExamDetails)
			End Get
		End Property

		Public Overridable ReadOnly Property TranscriptProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.TranscriptProgramInfo
			Get
				Return CType(Getter("TranscriptProgramInfo"), CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
			End Get
		End Property

		Public Overridable ReadOnly Property TranscriptProgramExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgramExams Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.TranscriptProgramExamInfo
			Get
				Return CType(Getter("TranscriptProgramExamInfo"), CALNENIX.API.TranscriptInfo.ITranscriptProgramExams)
			End Get
		End Property

		Public Overridable Property ExamCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ExamCode
			Get
				Return CType(Getter("ExamCode"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ExamCode", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property ProductEducationInfo() As CALNENIX.API.ProductInfo.IProductEducationList Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ProductEducationInfo
			Get
				Return CType(Getter("ProductEducationInfo"), CALNENIX.API.ProductInfo.IProductEducationList)
			End Get
		End Property

		Public Overridable ReadOnly Property CertificationRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetails Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.CertificationRequirementDetailInfo
			Get
				Return CType(Getter("CertificationRequirementDetailInfo"), CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
			End Get
		End Property

		Public Overridable ReadOnly Property CertificationCustomerRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.CertificationCustomerRequirementDetailInfo
			Get
				Return CType(Getter("CertificationCustomerRequirementDetailInfo"), CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
			End Get
		End Property

		Public Overridable ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.OrderDetailInfo
			Get
				Return CType(Getter("OrderDetailInfo"), CALNENIX.API.OrderInfo.IOrderDetails)
			End Get
		End Property

		Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProducts Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ProductInfo
			Get
				Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProducts)
			End Get
		End Property

		Public Overridable ReadOnly Property TranscriptCustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.TranscriptCustomerTranscriptInfo
			Get
				Return CType(Getter("TranscriptCustomerTranscriptInfo"), CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			End Get
		End Property

		Public Overridable Property ExamStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ExamStatusCode
			Get
				Return CType(Getter("ExamStatusCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				Setter("ExamStatusCode", Value)
			End Set
		End Property
		''' <summary>
		''' Uses the same lookup as ExamTypeCodeString but has no Implements clause, so it can be
		''' reached only through the TranscriptExam type, not through ITranscriptExam.
		''' </summary>
		Public Property ExamStatusCodeString() As String
			Get
				Return CType(Getter("ExamStatusCode", True), String)
			End Get
			Set(ByVal Value As String)
				ExamStatusCode = ExamStatusCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' ExpirationDate round-trips through Setter as a Date and has no string twin.
		''' </summary>
		Public Overridable Property ExpirationDate() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.ExpirationDate
			Get
				Return CType(Getter("ExpirationDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("ExpirationDate", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property TranscriptExamCEs() As CALNENIX.API.TranscriptInfo.ITranscriptExamCEs Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.TranscriptExamCEs
			Get
				Return CType(Getter("TranscriptExamCEs"), CALNENIX.API.TranscriptInfo.ITranscriptExamCEs)
			End Get
		End Property

		''' <summary>
		''' Throws NotImplementedException on every call. Because it is Overridable, a working
		''' version has to come from a class that overrides it. The three methods below follow the
		''' same pattern.
		''' </summary>
		Public Overridable Function AssociateProduct(ByVal ProductID As Long) As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.AssociateProduct
			Throw New System.NotImplementedException(" AssociateProduct is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		Public Overridable Function DisassociateProduct(ByVal ProductId As Long) As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.DisassociateProduct
			Throw New System.NotImplementedException(" DisassociateProduct is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		Public Overridable Function RefreshProductEducation() As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.RefreshProductEducation
			Throw New System.NotImplementedException(" RefreshProductEducation is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		Public Overridable Function RefreshProductEducationCECredits(ByVal ProductID As Long) As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptExam.RefreshProductEducationCECredits
			Throw New System.NotImplementedException(" RefreshProductEducationCECredits is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

#End Region

		''' <summary>
		''' Returns the bindable properties of this type in a fixed order for display or binding.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim AttributesAndCategories() As System.Attribute
			Dim RetVal As System.ComponentModel.PropertyDescriptorCollection
			' List(11) allocates indices 0 to 11, which gives twelve names and matches the twelve
			' assignments below; adding a name means raising the bound.
			Dim List(11) As String
			' The filter array has one slot, so only properties carrying BindableAttribute(True)
			' come back.
			ReDim AttributesAndCategories(0)
			List(0) = "OrganizationId"
			List(1) = "OrganizationUnitId"
			List(2) = "ExamTypeCode"
			List(3) = "Description"
			List(4) = "AddedBy"
			List(5) = "AddedOn"
			List(6) = "ChangedBy"
			List(7) = "ChangedOn"
			List(8) = "ConcurrencyId"
			List(9) = "ExamCode"
			List(10) = "ExamStatusCode"
			List(11) = "ExpirationDate"
			AttributesAndCategories(0) = New System.ComponentModel.BindableAttribute(True)
			' Descriptors are read from the type that App maps to ITranscriptExam, which need not
			' be this class.
			RetVal = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)), AttributesAndCategories)
			' Sort puts the listed names first, in list order, and then any other returned
			' properties in the collection's default order. For example, ExamCode comes tenth even
			' though it is declared after several related-collection properties.
			Return RetVal.Sort(List)
		End Function

	End Class


End Namespace
