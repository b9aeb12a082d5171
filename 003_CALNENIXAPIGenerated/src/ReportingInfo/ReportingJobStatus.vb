' Wraps one reporting-job status record as a business object whose typed properties each read or
' write a named field through the inherited Getter and Setter. Each property converts the returned
' Object with CLng, CDate, CStr or DirectCast. The constructors only pass a container, a data row,
' a schema or serialization state on to BusinessObject. ContainerType names ReportingJobStatuses
' as the collection type for these objects. The shared PropertyDescriptors supplies the bindable
' properties in a fixed order for display.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo
	<Serializable()>
	<Description("Reporting Job Status")> _
	Public Class ReportingJobStatus

		Inherits BusinessObject
		Implements CALNENIX.API.ReportingInfo.IReportingJobStatus

#Region "Constructors & Schema"
		''' <summary>
		''' Parameterless constructor
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the object joins a container without data taken from a
			' DataRow.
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
				Return GetType(CALNENIX.API.Generated.ReportingInfo.ReportingJobStatuses)
			End Get
		End Property

#End Region


#Region "Class Event Handlers"

#End Region

#Region "Public Properties"

		Public Overridable Property ReportingJobStatusId As Long Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.ReportingJobStatusId
			Get
				' CLng turns a Nothing result into 0, and a value that cannot convert to Long
				' raises InvalidCastException.
				Return CLng(Getter("ReportingJobStatusId"))
			End Get
			Set(ByVal Value As Long)
				Setter("ReportingJobStatusId", Value)
			End Set
		End Property

		Public Overridable Property ReportingJobId As Long Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.ReportingJobId
			Get
				Return CLng(Getter("ReportingJobId"))
			End Get
			Set(ByVal Value As Long)
				Setter("ReportingJobId", Value)
			End Set
		End Property

		Public Overridable Property StatusTimestamp As Date Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.StatusTimestamp
			Get
				' If Getter yields Nothing, CDate maps it to Date.MinValue (1/1/0001) rather than
				' failing.
				Return CDate(Getter("StatusTimestamp"))
			End Get
			Set(ByVal Value As Date)
				Setter("StatusTimestamp", Value)
			End Set
		End Property

		Public Overridable Property StatusCode As ICode Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.StatusCode
			Get
				' DirectCast passes Nothing through unchanged but raises InvalidCastException for
				' a stored object that does not implement ICode.
				Return DirectCast(Getter("StatusCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("StatusCode", Value)
			End Set
		End Property

		''' <summary>
		''' Unlike its neighbours this is not Overridable, and it is absent from the order list in
		''' PropertyDescriptors. It reads the same StatusCode field through the two-argument Getter
		''' overload and converts that result to text.
		''' </summary>
		Public Property StatusCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.StatusCodeString
			Get
				Return CStr(Getter("StatusCode", True))
			End Get
			Set(ByVal Value As String)
				' Looks Value up through the List of the code currently held in StatusCode and
				' stores the resulting code object through the StatusCode setter. It therefore
				' needs StatusCode to hold a code already, because the member access is made on
				' that current value.
				StatusCode = StatusCode.List(Value).ToCodeObject
			End Set
		End Property


		Public Overridable Property Description As String Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property

		Public Overridable Property LogMessage As String Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.LogMessage
			Get
				Return CStr(Getter("LogMessage"))
			End Get
			Set(ByVal Value As String)
				Setter("LogMessage", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy and AddedOn have no setter in this class and are only read from the stored
		''' fields.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingJobStatus.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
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
			' This is the order Sort gives the matching descriptors. Any bindable property not
			' named here, such as StatusCodeString if it is marked bindable, follows in
			' alphabetical order.
			Dim propertyArray As String() = {"ReportingJobStatusId", "ReportingJobId", "StatusTimestamp", "StatusCode", "Description", "LogMessage", "AddedBy", "AddedOn"}
			Dim attributes(0) As Attribute
			attributes(0) = New BindableAttribute(True)
			' Only properties marked Bindable(True) are returned. They come from whatever
			' implementation type the app maps to IReportingJobStatus, not necessarily from this
			' class.
			Dim properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetApiTypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobStatus)), attributes)
			Return properties.Sort(propertyArray)
		End Function
#End Region

	End Class
End Namespace
