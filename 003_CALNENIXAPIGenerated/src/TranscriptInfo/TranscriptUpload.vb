' Exposes one transcript upload record as typed properties over a field store held by
' BusinessObject. Every property reads through Getter and writes through Setter, keyed by a
' field-name string. The code-valued fields (pass/fail, transcript status and grade) each have a
' typed ICode property and a String companion that maps text onto that same field.
' PropertyDescriptors gives data-binding callers the bindable properties of the API type
' registered for ITranscriptUpload, in a fixed column order. ContainerType names TranscriptUploads
' as the collection type that holds these objects.
Option Strict Off

Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace TranscriptInfo
''' <summary>
''' Serializable lets whole instances be serialized, and the Description attribute gives
''' component-model tools a display name for the type.
''' </summary>
<System.Serializable(), System.ComponentModel.Description("Transcript Upload")> _
Public Class TranscriptUpload
    Inherits BusinessObject
    Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload

#Region "Constructors"

	''' <summary>
	''' Parameterless constructor for a standalone instance that has no container, row or schema.
	''' </summary>
	Public Sub New()
		MyBase.New
	End Sub

    ''' <summary>
    ''' Attaches the object to a collection without a data row by passing Nothing, so the base class
    ''' decides how an unbacked object stores its fields.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing System.Data.DataRow inside a container, which is how a
    ''' loaded record gets wrapped.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row supplied here.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It passes the serialized state to the base class, so every
    ''' field this type holds is restored there.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Tells the base class which collection type owns this object, pairing TranscriptUpload with
    ''' TranscriptUploads.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(TranscriptUploads)
        End Get
    End Property

#End Region

#Region "Properties"

	''' <summary>
	''' Each property follows the same pattern: the string passed to Getter and Setter must match a
	''' field name exactly, or the call reaches a different field or none at all.
	''' </summary>
	Public Overridable Property SequenceNumber() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.SequenceNumber
		Get
			' The type argument fixes the CLR type the stored value is returned as, here Long.
			Return Getter(Of Long)("SequenceNumber")
		End Get
		Set
			Setter("SequenceNumber", Value)
		End Set
	End Property

	Public Overridable Property JobId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.JobId
		Get
			Return Getter(Of Long)("JobId")
		End Get
		Set
			Setter("JobId", Value)
		End Set
	End Property

	Public Overridable Property UploadBatchId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.UploadBatchId
		Get
			Return Getter(Of String)("UploadBatchId")
		End Get
		Set
			Setter("UploadBatchId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.OrganizationId
		Get
			Return Getter(Of String)("OrganizationId")
		End Get
		Set
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.OrganizationUnitId
		Get
			Return Getter(Of String)("OrganizationUnitId")
		End Get
		Set
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property ProgramTitle() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ProgramTitle
		Get
			Return Getter(Of String)("ProgramTitle")
		End Get
		Set
			Setter("ProgramTitle", Value)
		End Set
	End Property

	Public Overridable Property SubProgram() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.SubProgram
		Get
			Return Getter(Of String)("SubProgram")
		End Get
		Set
			Setter("SubProgram", Value)
		End Set
	End Property

	Public Overridable Property AdHocActivityDescription() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.AdHocActivityDescription
		Get
			Return Getter(Of String)("AdHocActivityDescription")
		End Get
		Set
			Setter("AdHocActivityDescription", Value)
		End Set
	End Property

	''' <summary>
	''' Stored and returned as Decimal, so a fractional credit such as 1.5 keeps its exact value.
	''' </summary>
	Public Overridable Property CECredits() As Decimal Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.CECredits
		Get
			Return Getter(Of Decimal)("CECredits")
		End Get
		Set
			Setter("CECredits", Value)
		End Set
	End Property

	''' <summary>
	''' Date is a value type, so this getter always returns a Date value rather than Nothing.
	''' </summary>
	Public Overridable Property CECreditDate() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.CECreditDate
		Get
			Return Getter(Of Date)("CECreditDate")
		End Get
		Set
			Setter("CECreditDate", Value)
		End Set
	End Property

	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.MasterCustomerId
		Get
			Return Getter(Of String)("MasterCustomerId")
		End Get
		Set
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' Integer, unlike the Long identifiers above, so values are limited to the Int32 range.
	''' </summary>
	Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.SubCustomerId
		Get
			Return Getter(Of Integer)("SubCustomerId")
		End Get
		Set
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property LastName() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.LastName
		Get
			Return Getter(Of String)("LastName")
		End Get
		Set
			Setter("LastName", Value)
		End Set
	End Property

	Public Overridable Property OrderNumber() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.OrderNumber
		Get
			Return Getter(Of String)("OrderNumber")
		End Get
		Set
			Setter("OrderNumber", Value)
		End Set
	End Property

	Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.OrderLineNumber
		Get
			Return Getter(Of Integer)("OrderLineNumber")
		End Get
		Set
			Setter("OrderLineNumber", Value)
		End Set
	End Property

	Public Overridable Property ProductId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ProductId
		Get
			Return Getter(Of Long)("ProductId")
		End Get
		Set
			Setter("ProductId", Value)
		End Set
	End Property

	Public Overridable Property AttendanceFlag() As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.AttendanceFlag
		Get
			Return Getter(Of Boolean)("AttendanceFlag")
		End Get
		Set
			Setter("AttendanceFlag", Value)
		End Set
	End Property

	Public Overridable Property TestVersion() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.TestVersion
		Get
			Return Getter(Of String)("TestVersion")
		End Get
		Set
			Setter("TestVersion", Value)
		End Set
	End Property

	Public Overridable Property Comments() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.Comments
		Get
			Return Getter(Of String)("Comments")
		End Get
		Set
			Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' Holds the full code object; PassFailCodeString reads and writes the same "PassFailCode"
	''' field.
	''' </summary>
	Public Overridable Property PassFailCode() As ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.PassFailCode
		Get
			Return Getter(Of ICode)("PassFailCode")
		End Get
		Set
			Setter("PassFailCode", Value)
		End Set
	End Property

	''' <summary>
	''' Bindable(False) keeps this text view of the code out of the bindable set that
	''' PropertyDescriptors asks for.
	''' </summary>
	<System.ComponentModel.Bindable(False)> _
	Public Property PassFailCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.PassFailCodeString
		Get
			' Reads the same "PassFailCode" field as PassFailCode, with True as the extra Getter
			' argument so the value comes back as a String.
			Return Getter(Of String)("PassFailCode", True)
		End Get
		Set
            ' Looks Value up in the List of the code currently assigned, converts the entry to a
            ' code object and assigns it through PassFailCode. The write therefore goes through
            ' Setter, and only entries of that list can be chosen.
            Me.PassFailCode = Me.PassFailCode.List.Item(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	''' Paired with TranscriptStatusCodeString, which maps text onto this same field.
	''' </summary>
	Public Overridable Property TranscriptStatusCode() As ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.TranscriptStatusCode
		Get
			Return Getter(Of ICode)("TranscriptStatusCode")
		End Get
		Set
			Setter("TranscriptStatusCode", Value)
		End Set
	End Property

	<System.ComponentModel.Bindable(False)> _
	Public Property TranscriptStatusCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.TranscriptStatusCodeString
		Get
			Return Getter(Of String)("TranscriptStatusCode", True)
		End Get
		Set
            ' Same lookup as PassFailCodeString: the List of the current TranscriptStatusCode
            ' supplies the entry, which is converted and stored through the typed property.
            Me.TranscriptStatusCode = Me.TranscriptStatusCode.List.Item(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property UploadStatusDescription() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.UploadStatusDescription
		Get
			Return Getter(Of String)("UploadStatusDescription")
		End Get
		Set
			Setter("UploadStatusDescription", Value)
		End Set
	End Property

	Public Overridable Property UploadedFlag() As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.UploadedFlag
		Get
			Return Getter(Of Boolean)("UploadedFlag")
		End Get
		Set
			Setter("UploadedFlag", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so their values
	''' come only from the underlying store and never from callers of this class.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.AddedBy
		Get
			Return Getter(Of String)("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.AddedOn
		Get
			Return Getter(Of Date)("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ChangedBy
		Get
			Return Getter(Of String)("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ChangedOn
		Get
			Return Getter(Of Date)("ChangedOn")
		End Get
	End Property

	''' <summary>
	''' ConcurrencyId is read-only here, so callers cannot change it through this object.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ConcurrencyId
		Get
			Return Getter(Of Long)("ConcurrencyId")
		End Get
	End Property

	Public Overridable Property ExamFormId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ExamFormId
		Get
			Return Getter(Of String)("ExamFormId")
		End Get
		Set
			Setter("ExamFormId", Value)
		End Set
	End Property

	''' <summary>
	''' The field key is "ProgramID" with capital D, unlike the other Id fields, so the key string
	''' must keep this exact spelling.
	''' </summary>
	Public Overridable Property ProgramID() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ProgramID
		Get
			Return Getter(Of String)("ProgramID")
		End Get
		Set
			Setter("ProgramID", Value)
		End Set
	End Property

	Public Overridable Property CECreditTypeCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.CECreditTypeCode
		Get
			Return Getter(Of String)("CECreditTypeCode")
		End Get
		Set
			Setter("CECreditTypeCode", Value)
		End Set
	End Property

	Public Overridable Property ExamCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.ExamCode
		Get
			Return Getter(Of String)("ExamCode")
		End Get
		Set
			Setter("ExamCode", Value)
		End Set
	End Property

	Public Overridable Property CourseCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.CourseCode
		Get
			Return Getter(Of String)("CourseCode")
		End Get
		Set
			Setter("CourseCode", Value)
		End Set
	End Property

	Public Overridable Property StartDate() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.StartDate
		Get
			Return Getter(Of Date)("StartDate")
		End Get
		Set
			Setter("StartDate", Value)
		End Set
	End Property

	Public Overridable Property EndDate() As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.EndDate
		Get
			Return Getter(Of Date)("EndDate")
		End Get
		Set
			Setter("EndDate", Value)
		End Set
	End Property

	Public Overridable Property LocationName() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.LocationName
		Get
			Return Getter(Of String)("LocationName")
		End Get
		Set
			Setter("LocationName", Value)
		End Set
	End Property

	''' <summary>
	''' GradeCodeString reads and writes this same "GradeCode" field as text.
	''' </summary>
	Public Overridable Property GradeCode() As ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.GradeCode
		Get
			Return Getter(Of ICode)("GradeCode")
		End Get
		Set
			Setter("GradeCode", Value)
		End Set
	End Property

	<System.ComponentModel.Bindable(False)> _
	Public Property GradeCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptUpload.GradeCodeString
		Get
			Return Getter(Of String)("GradeCode", True)
		End Get
		Set
			' Resolves Value against the List of the current GradeCode and assigns the converted
			' entry through GradeCode, so the change is stored by Setter.
			Me.GradeCode = Me.GradeCode.List.Item(Value).ToCodeObject()
		End Set
	End Property

#End Region

#Region " Shared Property Descriptors "

    ''' <summary>
    ''' Shared, so binding code can get the column layout without an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

		' Display order for the descriptors. It names the three ICode fields but none of the
		' *CodeString companions. PropertyDescriptorCollection.Sort puts the named properties
		' first in this order and any others after them, alphabetically.
		Dim SortOrder As String() = { _
			"SequenceNumber" _
			, "JobId" _
			, "UploadBatchId" _
			, "OrganizationId" _
			, "OrganizationUnitId" _
			, "ProgramTitle" _
			, "SubProgram" _
			, "AdHocActivityDescription" _
			, "CECredits" _
			, "CECreditDate" _
			, "MasterCustomerId" _
			, "SubCustomerId" _
			, "LastName" _
			, "OrderNumber" _
			, "OrderLineNumber" _
			, "ProductId" _
			, "AttendanceFlag" _
			, "TestVersion" _
			, "Comments" _
			, "PassFailCode" _
			, "TranscriptStatusCode" _
			, "UploadStatusDescription" _
			, "UploadedFlag" _
			, "AddedBy" _
			, "AddedOn" _
			, "ChangedBy" _
			, "ChangedOn" _
			, "ConcurrencyId" _
			, "ExamFormId" _
			, "ProgramID" _
			, "CECreditTypeCode" _
			, "ExamCode" _
			, "CourseCode" _
			, "StartDate" _
			, "EndDate" _
			, "LocationName" _
			, "GradeCode" _
			}

		' Passed to the type cache with BindableAttribute(True), which the companions marked
		' Bindable(False) do not carry.
		Dim attributes() As System.Attribute = { _
            New System.ComponentModel.BindableAttribute(True) _
		}

		' Resolves the concrete API type registered for ITranscriptUpload, gets its properties
		' from the type cache using the attribute set above, and returns them sorted by SortOrder.
		Return CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptUpload)), attributes).Sort(SortOrder)

    End Function

#End Region

End Class
End Namespace
