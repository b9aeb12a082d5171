Imports System.ComponentModel
Imports Calnenix.API.Core
Imports CALNENIX.API.CertificationInfo
Imports Calnenix.Shared

Namespace CertificationInfo

	''' <summary>
	''' Each property reads and writes a named field through Getter and Setter, so a renamed
	''' property must keep its field name and its entry in PropertyDescriptors.
	''' </summary>
	<Serializable, Description("Certification Customer Certification Related Document")> Public Class CertificationCustomerCertificationRelatedDocument
		Inherits BusinessObject
		Implements ICertificationCustomerCertificationRelatedDocument

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(Container As IBusinessobjectCollection)
			' No row is passed, so the record starts without backing data.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(Container As IBusinessobjectCollection, Row As DataRow)
			' Wraps an existing DataRow that belongs to the given collection.
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			' Hands serialized state to the base class when the record is deserialized.
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Tells the base class which collection type holds records of this class.
				Return GetType(CertificationCustomerCertificationRelatedDocuments)
			End Get
		End Property

		''' <summary>
		''' Certification Customer Related Document ID.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property CertificationCustomerRelatedDocumentId As DateTime
			Get
				Return Getter("CertificationCustomerRelatedDocumentId")
			End Get
			Set(Value As DateTime)
				Setter("CertificationCustomerRelatedDocumentId", value)
			End Set
		End Property

		''' <summary>
		''' This property holds the organization ID.  It's one of the logical  keys.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property OrganizationId As String
			Get
				Return Getter("OrganizationId")
			End Get
			Set(Value As String)
				Setter("OrganizationId", value)
			End Set
		End Property

		''' <summary>
		''' This property holds the organization unit ID.  It's one of the
		''' logical keys.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property OrganizationUnitId As String
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(Value As String)
				Setter("OrganizationUnitId", value)
			End Set
		End Property

		''' <summary>
		''' This is the certification application code.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property CertificationCode As ICode
			Get
				Return Getter("CertificationCode")
			End Get
			Set(Value As ICode)
				Setter("CertificationCode", value)
			End Set
		End Property
		''' <summary>
		''' A string view of CertificationCode for binding; unlike the code property it is not
		''' Overridable.
		''' </summary>
		<BindableAttribute(True)> _
		Public Property CertificationCodeString As String
			Get
				' Reads the same stored field as CertificationCode, so the code and its string
				' form always agree.
				Return Getter("CertificationCode", True)
			End Get
			Set(Value As String)
				' The value is looked up through the list on the current code object, so
				' CertificationCode must already hold a code before this setter runs.
				Me.CertificationCode = Me.CertificationCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' This is master customer ID (one from the global customer DB).
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property MasterCustomerId As String
			Get
				Return Getter("MasterCustomerId")
			End Get
			Set(Value As String)
				Setter("MasterCustomerId", value)
			End Set
		End Property

		''' <summary>
		''' This is the sub-customer ID and it references "Certification Applicant" business object ID.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property SubCustomerId As Integer
			Get
				Return Getter("SubCustomerId")
			End Get
			Set(Value As Integer)
				Setter("SubCustomerId", value)
			End Set
		End Property

		''' <summary>
		''' This is the date when customer submitted or should submit the document.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property ApplicationDate As DateTime
			Get
				Return Getter("ApplicationDate")
			End Get
			Set(Value As DateTime)
				Setter("ApplicationDate", value)
			End Set
		End Property

		''' <summary>
		''' This is the application related document file name if it was uploaded.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property DocumentFileName As String
			Get
				Return Getter("DocumentFileName")
			End Get
			Set(Value As String)
				Setter("DocumentFileName", value)
			End Set
		End Property

		''' <summary>
		''' Description of the document.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property Description As String
			Get
				Return Getter("Description")
			End Get
			Set(Value As String)
				Setter("Description", value)
			End Set
		End Property

		''' <summary>
		''' Type of the Document.  It will list the code/description that is applicable 
		''' in the context of the "Certification Code".
		''' OSHA.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property DocumentTypeCode As ICode
			Get
				Return Getter("DocumentTypeCode")
			End Get
			Set(Value As ICode)
				Setter("DocumentTypeCode", value)
			End Set
		End Property
		<BindableAttribute(True)> _
		Public Property DocumentTypeCodeString As String
			Get
				Return Getter("DocumentTypeCode", True)
			End Get
			Set(Value As String)
				' Needs DocumentTypeCode already set, because the list comes from the current code
				' object.
				Me.DocumentTypeCode = Me.DocumentTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' This is code to identify the type of the file.
		''' PDF, Word, Others.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property FileTypeCode As ICode
			Get
				Return Getter("FileTypeCode")
			End Get
			Set(Value As ICode)
				Setter("FileTypeCode", value)
			End Set
		End Property
		<BindableAttribute(True)> _
		Public Property FileTypeCodeString As String
			Get
				Return Getter("FileTypeCode", True)
			End Get
			Set(Value As String)
				' Needs FileTypeCode already set, because the list comes from the current code
				' object.
				Me.FileTypeCode = Me.FileTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' The is the date when the file was received through the document-upload process or when the 
		''' admin uploaded it on behalf of the customer.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property DocumentationUploadDate As DateTime
			Get
				Return Getter("DocumentationUploadDate")
			End Get
			Set(Value As DateTime)
				Setter("DocumentationUploadDate", value)
			End Set
		End Property

		''' <summary>
		''' Active Flag.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property ActiveFlag As Boolean
			Get
				Return Getter("ActiveFlag")
			End Get
			Set(Value As Boolean)
				Setter("ActiveFlag", value)
			End Set
		End Property

		''' <summary>
		''' General comments.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property Comments As String
			Get
				Return Getter("Comments")
			End Get
			Set(Value As String)
				Setter("Comments", value)
			End Set
		End Property

		''' <summary>
		''' Path of the stored document file, kept apart from DocumentFileName.
		''' </summary>
		<BindableAttribute(True)> _
		Public Overridable Property RelatedDocumentFilepath As String
			Get
				Return Getter("RelatedDocumentFilepath")
			End Get
			Set(Value As String)
				Setter("RelatedDocumentFilepath", value)
			End Set
		End Property

		''' <summary>
		''' Audit fields have no setter here and are not bindable, so screens can show them only if
		''' they bind them explicitly.
		''' </summary>
		<BindableAttribute(False)> _
		Public Overridable ReadOnly Property AddedBy As String
			Get
				Return Getter("AddedBy")
			End Get
		End Property

		<BindableAttribute(False)> _
		Public Overridable ReadOnly Property AddedOn As DateTime
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		<BindableAttribute(False)> _
		Public Overridable ReadOnly Property ChangedBy As String
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		<BindableAttribute(False)> _
		Public Overridable ReadOnly Property ChangedOn As DateTime
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		''' <summary>
		''' Read-only here like the other audit fields.
		''' </summary>
		<BindableAttribute(False)> _
		Public Overridable ReadOnly Property ConcurrencyId As Long
			Get
				Return Getter("ConcurrencyId")
			End Get
		End Property


		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim properties As New List(Of String)
			' VB sizes arrays by upper bound, so this holds exactly one attribute, the Bindable
			' filter set below.
			Dim attributes(0) As Attribute
			properties.Add("CertificationCustomerRelatedDocumentId")
			properties.Add("OrganizationId")
			properties.Add("OrganizationUnitId")
			properties.Add("CertificationCode")
			properties.Add("MasterCustomerId")
			properties.Add("SubCustomerId")
			properties.Add("ApplicationDate")
			properties.Add("DocumentFileName")
			properties.Add("Description")
			properties.Add("DocumentTypeCode")
			properties.Add("FileTypeCode")
			properties.Add("DocumentationUploadDate")
			properties.Add("ActiveFlag")
			properties.Add("Comments")
			properties.Add("RelatedDocumentFilepath")
			properties.Add("AddedBy")
			properties.Add("AddedOn")
			properties.Add("ChangedBy")
			properties.Add("ChangedOn")
			properties.Add("ConcurrencyId")
			attributes(0) = New BindableAttribute(True)
			' Sort puts the names listed above first, in that order, and any other returned
			' descriptor after them alphabetically, so the list fixes the column order screens
			' see.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICertificationCustomerCertificationRelatedDocument)), attributes).Sort(properties.ToArray)
		End Function

	End Class

End Namespace
