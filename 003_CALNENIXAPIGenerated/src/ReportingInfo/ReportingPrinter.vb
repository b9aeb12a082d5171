' Represents one reporting printer record. Its name, path and active flag are read and written
' through the inherited Getter and Setter, while the audit fields, the concurrency id and two
' child lists are exposed read-only. The ReportingPrinters collection, returned by ContainerType,
' builds the schema that maps these names to TRS_PRINTER columns and links the child lists by
' PrinterName. PropertyDescriptors returns the bindable value properties in the same order as that
' schema, and the collection's own PropertyDescriptors finds it by reflection.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo
	<Serializable()>
	<Description("Reporting Printer")> _
	Public Class ReportingPrinter

		Inherits BusinessObject
		Implements CALNENIX.API.ReportingInfo.IReportingPrinter

#Region "Constructors & Schema"
		''' <summary>
		''' Parameterless constructor
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Attaches the printer to a container with Nothing as the backing row.
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		'''     Constructor for deserialization.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' Returns the <see cref="System.Type">Type</see> of the collection class that holds this object.
		''' </summary>
		''' <returns>The <see cref="System.Type">Type</see> of the collection class that holds this object.</returns>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(CALNENIX.API.Generated.ReportingInfo.ReportingPrinters)
			End Get
		End Property
#End Region

#Region "Public Properties"

		''' <summary>
		''' The collection's schema gives this property key position 1 and marks it read-only on
		''' update. Both child lists are related to the printer through it.
		''' </summary>
		Public Overridable Property PrinterName As String Implements CALNENIX.API.ReportingInfo.IReportingPrinter.PrinterName
			Get
				Return CStr(Getter("PrinterName"))
			End Get
			Set(ByVal Value As String)
				Setter("PrinterName", Value)
			End Set
		End Property

		Public Overridable Property PrinterUncPath As String Implements CALNENIX.API.ReportingInfo.IReportingPrinter.PrinterUncPath
			Get
				Return CStr(Getter("PrinterUncPath"))
			End Get
			Set(ByVal Value As String)
				Setter("PrinterUncPath", Value)
			End Set
		End Property

		Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.ReportingInfo.IReportingPrinter.ActiveFlag
			Get
				' CBool gives False when Getter yields Nothing, so a missing flag reads as
				' inactive.
				Return CBool(Getter("ActiveFlag"))
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingPrinter.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingPrinter.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		''' <summary>
		''' ChangedBy and ChangedOn are read-only here; in the schema they are the only audit fields
		''' not marked required.
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ReportingInfo.IReportingPrinter.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingPrinter.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' Read-only here; the schema bounds it to 0 through 999999999999, a twelve-digit range
		''' that fits in Long.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ReportingInfo.IReportingPrinter.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		Public Overridable ReadOnly Property UserFiles As CALNENIX.API.ReportingInfo.IReportingUserFiles Implements CALNENIX.API.ReportingInfo.IReportingPrinter.UserFiles
			Get
				' DirectCast returns Nothing unchanged but raises InvalidCastException if the
				' stored object is not an IReportingUserFiles.
				Return DirectCast(Getter("UserFiles"), CALNENIX.API.ReportingInfo.IReportingUserFiles)
			End Get
		End Property

		Public Overridable ReadOnly Property UserSetupList As CALNENIX.API.ReportingInfo.IReportingUserSetupList Implements CALNENIX.API.ReportingInfo.IReportingPrinter.UserSetupList
			Get
				Return DirectCast(Getter("UserSetupList"), CALNENIX.API.ReportingInfo.IReportingUserSetupList)
			End Get
		End Property


#End Region

#Region "Public Functions"


#End Region

#Region "Public Shared Functions"

		''' <summary>
		''' This function returns the PropertyDescriptorCollection for this class.
		''' </summary>
		''' <remarks>
		''' Note: - The PropertiesToDisplay array and the attributes must be updated whenever a column is
		'''       added or removed from the table via code generation.
		''' </remarks>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Lists only the eight value properties, in the order the schema adds them. UserFiles
			' and UserSetupList are left out of the explicit order and, if they are bindable, sort
			' alphabetically after it.
			Dim propertyArray As String() = {"PrinterName", "PrinterUncPath", "ActiveFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
			Dim attributes(0) As Attribute
			attributes(0) = New BindableAttribute(True)
			Dim properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetApiTypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingPrinter)), attributes)
			Return properties.Sort(propertyArray)
		End Function
#End Region

	End Class
End Namespace
