' Represents one file attached to an abstract submission as a business object whose stored fields
' are read and written through the inherited Getter and Setter by property name. FilePath and
' IsFileUploadRequired are held in plain fields outside that store. The code-typed FileTypeCode
' has a string twin that reads the same entry and writes by resolving a code object. ContainerType
' ties items to the AbstractSubmissionFiles collection, and the shared PropertyDescriptors fixes
' the order in which data binding shows the bindable properties.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API

Namespace AbstractInfo
	<Serializable()> _
	<System.ComponentModel.Description("Abstract Submission File")> _
	Partial Public Class AbstractSubmissionFile 
		Inherits BusinessObject
		Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile

#Region "Class Data"

		''' <summary>
		''' Backs the read-only FilePath and can only be assigned from code in the same assembly,
		''' since it is Friend; it starts as an empty string, so FilePath returns an empty string
		''' rather than Nothing until such code assigns it.
		''' </summary>
		Friend _FilePath As String = String.empty
		''' <summary>
		''' Backs IsFileUploadRequired and defaults to False; it lives outside the Getter/Setter
		''' store and is not among the names PropertyDescriptors orders.
		''' </summary>
		Friend _IsFileUploadRequired As Boolean 

#End Region 

#Region "Class Constructors"

		' constructors
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container as IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row as DataRow)
			MyBase.New(Container, Row)
		End Sub

		' Schema constructors 
		Public Sub New(ByVal Schema as ISchema)
			MyBase.New(Schema)
		End Sub

		' deserialization constructor
		Public Sub New(ByVal info as SerializationInfo, ByVal context as StreamingContext)
			' Hands info and context unchanged to BusinessObject; nothing in this class reads them
			' itself.
			MyBase.New(info, context)
		End Sub

#End Region

#Region "Class Properties"

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Names AbstractSubmissionFiles as the collection type this item belongs to.
				Return GetType(AbstractSubmissionFiles)
			End Get
		End Property

		Public Overridable Property AbstractSubmissionFileId As long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.AbstractSubmissionFileId
			Get
				' Each stored property follows this pattern: Getter returns the value kept under
				' the property name as Object and CType converts it to the declared type, while
				' Setter stores by the same name, so the name string is the only link between
				' property and value and must not drift from it.
				Return CType(Getter("AbstractSubmissionFileId"), long)
			End Get
			Set(value As long)
				Setter("AbstractSubmissionFileId", value)
			End Set
		End Property

		Public Overridable Property AbstractSubmissionId As long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.AbstractSubmissionId
			Get
				Return CType(Getter("AbstractSubmissionId"), long)
			End Get
			Set(value As long)
				Setter("AbstractSubmissionId", value)
			End Set
		End Property

		Public Overridable Property Description As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.Description
			Get
				Return CType(Getter("Description"), string)
			End Get
			Set(value As string)
				Setter("Description", value)
			End Set
		End Property

		Public Overridable Property FileName As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.FileName
			Get
				Return CType(Getter("FileName"), string)
			End Get
			Set(value As string)
				Setter("FileName", value)
			End Set
		End Property

		Public Overridable Property FileTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.FileTypeCode
			Get
				Return CType(Getter("FileTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(value As CALNENIX.API.Core.ICode)
				Setter("FileTypeCode", value)
			End Set
		End Property

		Public Property FileTypeCodeString As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.FileTypeCodeString
			Get
				' Reads the same FileTypeCode entry as the FileTypeCode property, with True passed
				' as an extra argument, and casts the result to String instead of ICode.
				Return CType(Getter("FileTypeCode", True), string)
			End Get
			Set(value As string)
				' Resolves the text through FileTypeCode.List, turns the match into a code object
				' with ToCodeObject and assigns it through the FileTypeCode property, so the write
				' ends in the same Setter call as a direct code assignment.
				Me.FileTypeCode = FileTypeCode.List.Item(value).ToCodeObject
			End Set
		End Property

		Public Overridable Property FileSizeMB As long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.FileSizeMB
			Get
				Return CType(Getter("FileSizeMB"), long)
			End Get
			Set(value As long)
				Setter("FileSizeMB", value)
			End Set
		End Property

		Public Overridable Property UploadDate As date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.UploadDate
			Get
				Return CType(Getter("UploadDate"), date)
			End Get
			Set(value As date)
				Setter("UploadDate", value)
			End Set
		End Property

		''' <summary>
		''' AddedOn, AddedBy, ChangedOn, ChangedBy and ConcurrencyId have getters only, so callers
		''' can read these stored values but cannot set them through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.AddedOn
			Get
				Return CType(Getter("AddedOn"), date)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedBy As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.AddedBy
			Get
				Return CType(Getter("AddedBy"), string)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), string)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId As long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), long)
			End Get
		End Property

		Public Overridable ReadOnly Property AbstractSubmissionInfo As CALNENIX.API.AbstractInfo.IAbstractSubmission Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.AbstractSubmissionInfo
			Get
				' Comes from the same Getter store as the value fields, cast to the submission
				' interface; this class offers no way to set it.
				Return CType(Getter("AbstractSubmissionInfo"), CALNENIX.API.AbstractInfo.IAbstractSubmission)
			End Get
		End Property

		Public Overridable ReadOnly Property FilePath As String Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.FilePath
			Get
				' Returns the field directly instead of going through Getter.
				Return _FilePath
			End Get
		End Property
		Public Overridable Property IsFileUploadRequired As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionFile.IsFileUploadRequired
			Get
				Return _IsFileUploadRequired
			End Get
			Set(value As Boolean)
				_IsFileUploadRequired = Value
			End Set
		End Property
#End Region

#Region "Static Methods"

		''' <summary>
		''' Shared Shadows hides any shared PropertyDescriptors on the base class, so a lookup on
		''' this type finds this version.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Binding order for the stored properties; FileTypeCodeString, AbstractSubmissionInfo,
			' FilePath and IsFileUploadRequired are not listed, so any of them that pass the
			' Bindable filter come after these twelve.
			Dim names() As String = { _
				"AbstractSubmissionFileId", _
				"AbstractSubmissionId", _
				"Description", _
				"FileName", _
				"FileTypeCode", _
				"FileSizeMB", _
				"UploadDate", _
				"AddedOn", _
				"AddedBy", _
				"ChangedOn", _
				"ChangedBy", _
				"ConcurrencyId" _
				}
			' Takes from the shared type cache the properties of the concrete type mapped to the
			' interface, keeping only those marked Bindable(True).
			dim sorted As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionFile)), New Attribute() {New System.ComponentModel.BindableAttribute(True)})
			' PropertyDescriptorCollection.Sort(String()) returns a new collection with the listed
			' names first, in array order, followed by the rest in the default, usually
			' alphabetical, order.
			Return sorted.Sort(names)
		End Function

#End Region

	End Class
End Namespace
