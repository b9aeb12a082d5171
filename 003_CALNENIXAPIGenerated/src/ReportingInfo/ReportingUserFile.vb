' Represents one reporting user file record as a business object whose values are kept by the base
' BusinessObject and read and written by field name through Getter and Setter. Each typed property
' maps to the field of the same name. Two string properties expose the code fields as text. The
' audit and concurrency fields are read-only here. ContainerType ties each item to the
' ReportingUserFiles collection, and the shared PropertyDescriptors call gives binding code a
' fixed order of bindable properties.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.ReportingInfo

Namespace ReportingInfo
<Serializable(), ComponentModel.Description("Reporting User File")>
Public Class ReportingUserFile
	Inherits BusinessObject
	Implements CALNENIX.API.ReportingInfo.IReportingUserFile


	''' <summary>
	''' Adds no setup of its own beyond the implicit base constructor, for instances built with no
	''' collection or row.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Creates an item owned by a collection with no existing data row, passing Nothing as the row
	''' to the base.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Binds the item to its owning collection and to the given DataRow, both handed to the base
	''' unchanged.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Deserialization constructor called by the runtime serializer, which hands the stored data
	''' straight to the base.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
	MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Tells the base which collection type holds items of this class.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			Return GetType(ReportingUserFiles)
		End Get
	End Property

	Public Overridable Property Application As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.Application
		Get
			Return Getter(Of String)("Application")
		End Get
		Set(Value As String)
			Setter("Application", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.OrganizationId
		Get
			Return Getter(Of String)("OrganizationId")
		End Get
		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.OrganizationUnitId
		Get
			Return Getter(Of String)("OrganizationUnitId")
		End Get
		Set(Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property FileSeq As Integer Implements CALNENIX.API.ReportingInfo.IReportingUserFile.FileSeq
		Get
			Return Getter(Of Integer)("FileSeq")
		End Get
		Set(Value As Integer)
			Setter("FileSeq", Value)
		End Set
	End Property

	Public Overridable Property FileTypeCode As ICode Implements CALNENIX.API.ReportingInfo.IReportingUserFile.FileTypeCode
		Get
			Return Getter(Of ICode)("FileTypeCode")
		End Get
		Set(Value As ICode)
			Setter("FileTypeCode", Value)
		End Set
	End Property

	''' <summary>
	''' Reads the same FileTypeCode field as the FileTypeCode property, but typed as String and
	''' through the Getter overload that takes a True flag.
	''' </summary>
	Public Property FileTypeCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.FileTypeCodeString
		Get
			Return Getter(Of String)("FileTypeCode", True)
		End Get
		Set(Value As String)
			' Resolves the text through the List of the current FileTypeCode value and assigns the
			' result to FileTypeCode, so the change still goes through that property's Setter.
			FileTypeCode = FileTypeCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property FileName As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.FileName
		Get
			Return Getter(Of String)("FileName")
		End Get
		Set(Value As String)
			Setter("FileName", Value)
		End Set
	End Property

	Public Overridable Property FileLocation As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.FileLocation
		Get
			Return Getter(Of String)("FileLocation")
		End Get
		Set(Value As String)
			Setter("FileLocation", Value)
		End Set
	End Property

	Public Overridable Property PrinterName As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.PrinterName
		Get
			Return Getter(Of String)("PrinterName")
		End Get
		Set(Value As String)
			Setter("PrinterName", Value)
		End Set
	End Property

	Public Overridable Property PrintStyleCode As ICode Implements CALNENIX.API.ReportingInfo.IReportingUserFile.PrintStyleCode
		Get
			Return Getter(Of ICode)("PrintStyleCode")
		End Get
		Set(Value As ICode)
			Setter("PrintStyleCode", Value)
		End Set
	End Property

	Public Property PrintStyleCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.PrintStyleCodeString
		Get
			Return Getter(Of String)("PrintStyleCode", True)
		End Get
		Set(Value As String)
			' Same lookup as FileTypeCodeString: the text is resolved through PrintStyleCode's own
			' List and stored through the PrintStyleCode property.
			PrintStyleCode = PrintStyleCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property PrintFlag As Boolean Implements CALNENIX.API.ReportingInfo.IReportingUserFile.PrintFlag
		Get
			Return Getter(Of Boolean)("PrintFlag")
		End Get
		Set(Value As Boolean)
			Setter("PrintFlag", Value)
		End Set
	End Property

	Public Overridable Property Copies As Integer Implements CALNENIX.API.ReportingInfo.IReportingUserFile.Copies
		Get
			Return Getter(Of Integer)("Copies")
		End Get
		Set(Value As Integer)
			Setter("Copies", Value)
		End Set
	End Property

	Public Overridable Property DeleteFlag As Boolean Implements CALNENIX.API.ReportingInfo.IReportingUserFile.DeleteFlag
		Get
			Return Getter(Of Boolean)("DeleteFlag")
		End Get
		Set(Value As Boolean)
			Setter("DeleteFlag", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so callers of
	''' this type can read them but not assign them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.AddedBy
		Get
			Return Getter(Of String)("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingUserFile.AddedOn
		Get
			Return Getter(Of Date)("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.ChangedBy
		Get
			Return Getter(Of String)("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingUserFile.ChangedOn
		Get
			Return Getter(Of Date)("ChangedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ReportingInfo.IReportingUserFile.ConcurrencyId
		Get
			Return Getter(Of Long)("ConcurrencyId")
		End Get
	End Property

	Public Overridable Property SetupCode As String Implements CALNENIX.API.ReportingInfo.IReportingUserFile.SetupCode
		Get
			Return Getter(Of String)("SetupCode")
		End Get
		Set(Value As String)
			Setter("SetupCode", Value)
		End Set
	End Property

	''' <summary>
	''' Builds the descriptor set used for data binding: only properties marked Bindable(True),
	''' returned in a fixed order.
	''' </summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		Dim Descriptors As ComponentModel.PropertyDescriptorCollection
		' An upper bound of 17 gives 18 slots, one for each name assigned below, so listing
		' another property means raising the bound.
		Dim NameArray(17) As String
		Dim attributes(0) As Attribute

		NameArray(0) = "Application"
		NameArray(1) = "OrganizationId"
		NameArray(2) = "OrganizationUnitId"
		NameArray(3) = "FileSeq"
		NameArray(4) = "FileTypeCode"
		NameArray(5) = "FileName"
		NameArray(6) = "FileLocation"
		NameArray(7) = "PrinterName"
		NameArray(8) = "PrintStyleCode"
		NameArray(9) = "PrintFlag"
		NameArray(10) = "Copies"
		NameArray(11) = "DeleteFlag"
		NameArray(12) = "AddedBy"
		NameArray(13) = "AddedOn"
		NameArray(14) = "ChangedBy"
		NameArray(15) = "ChangedOn"
		NameArray(16) = "ConcurrencyId"
		NameArray(17) = "SetupCode"

		attributes(0) = New System.ComponentModel.BindableAttribute(True)

		' The type comes from App.GetAPITypeForInterface, so the descriptors describe whatever
		' type is registered for the interface, not necessarily this class.
		Descriptors = Global.App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserFile)), attributes)
		' Sort puts the listed names first in array order and the rest alphabetically after them.
		' For example, FileTypeCodeString and PrintStyleCodeString are not in the array, so if
		' bindable they follow SetupCode.
		Return Descriptors.Sort(NameArray)
	End Function

End Class
End Namespace
