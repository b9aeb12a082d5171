' Wraps one transcript upload record as a business object whose fields live in the base
' BusinessObject. Each property reads or writes its value by field name through the inherited
' Getter and Setter, and CType converts the stored value to the declared type. The constructors
' forward a container, a DataRow, a schema or serialization state to the base class. ContainerType
' names the collection type that holds these objects. PropertyDescriptors gives data-binding code
' the bindable properties of the API type behind ITranscriptUploadASCII, in a fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace TranscriptInfo

''' <summary>
''' Serializable works with the SerializationInfo constructor below, which hands all state
''' restoration to the base class.
''' </summary>
<Serializable()> _
<DescriptionAttribute("Transcript Uploadascii")> _
Public Class TranscriptUploadASCII
     Inherits BusinessObject
     Implements CALNENIX.API.TranscriptInfo.ITranscriptUploadASCII


#Region " Constructors "
     Public Sub New()
         MyBase.New
     End Sub

     ''' <summary>
     ''' Makes an object that belongs to a collection but has no row yet.
     ''' </summary>
     Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' Typing Nothing as DataRow selects the base overload that takes a container and a row,
         ' so this matches the next constructor called with a null row.
         MyBase.New(Container, CType(Nothing,DataRow))
     End Sub

     ''' <summary>
     ''' Binds the object to an existing DataRow, so the properties below read and write that row's
     ''' fields through Getter and Setter.
     ''' </summary>
     Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
         MyBase.New(Container, Row)
     End Sub

     Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
     End Sub

     ''' <summary>
     ''' Called during deserialization; it adds nothing, so any state the base class does not
     ''' restore is not rebuilt.
     ''' </summary>
     Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)

     End Sub
#End Region

#Region " Collection "
    ''' <summary>
    ''' Tells the base class which collection type groups these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(TranscriptUploadASCIIs)
        End Get
    End Property
#End Region

#Region " Business Properties and Methods "

    ''' <summary>
    ''' The key string passed to Getter and Setter must match the one in PropertyDescriptors, or the
    ''' binding order and the stored field fall out of step.
    ''' </summary>
    Public Overridable Property ReportingJobId() As Long Implements ITranscriptUploadASCII.ReportingJobId
        Get
            ' If Getter returns Nothing, CType gives 0 for a Long instead of throwing; the
            ' Integer, Decimal, Date and Boolean properties below fall back to 0, 0D,
            ' Date.MinValue and False the same way.
            Return CType(Getter("ReportingJobId"),Long)
        End Get
        Set(ByVal Value As Long)
            ' Setter stores the boxed value under the same key that the getter reads.
            Setter("ReportingJobId", Value)
        End Set
    End Property

    Public Overridable Property UploadBatchId() As String Implements ITranscriptUploadASCII.UploadBatchId
        Get
            Return CType(Getter("UploadBatchId"),String)
        End Get
        Set(ByVal Value As String)
            Setter("UploadBatchId", Value)
        End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements ITranscriptUploadASCII.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"),String)
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements ITranscriptUploadASCII.SubCustomerId
        Get
            ' Int32 and Integer are the same type, so this cast matches the declared Integer.
            Return CType(Getter("SubCustomerId"),Int32)
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property LastName() As String Implements ITranscriptUploadASCII.LastName
        Get
            Return CType(Getter("LastName"),String)
        End Get
        Set(ByVal Value As String)
            Setter("LastName", Value)
        End Set
    End Property

    Public Overridable Property Option1() As String Implements ITranscriptUploadASCII.Option1
        Get
            Return CType(Getter("Option1"),String)
        End Get
        Set(ByVal Value As String)
            Setter("Option1", Value)
        End Set
    End Property

    Public Overridable Property Option2() As String Implements ITranscriptUploadASCII.Option2
        Get
            Return CType(Getter("Option2"),String)
        End Get
        Set(ByVal Value As String)
            Setter("Option2", Value)
        End Set
    End Property

    Public Overridable Property SubProgram() As String Implements ITranscriptUploadASCII.SubProgram
        Get
            Return CType(Getter("SubProgram"),String)
        End Get
        Set(ByVal Value As String)
            Setter("SubProgram", Value)
        End Set
    End Property

    Public Overridable Property ParentProduct() As String Implements ITranscriptUploadASCII.ParentProduct
        Get
            Return CType(Getter("ParentProduct"),String)
        End Get
        Set(ByVal Value As String)
            Setter("ParentProduct", Value)
        End Set
    End Property

    ''' <summary>
    ''' A credit value such as 1.5 stays exact because it is held as Decimal rather than a
    ''' floating-point type.
    ''' </summary>
    Public Overridable Property CECredits() As Decimal Implements ITranscriptUploadASCII.CECredits
        Get
            Return CType(Getter("CECredits"),Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("CECredits", Value)
        End Set
    End Property

    Public Overridable Property CECreditDate() As Date Implements ITranscriptUploadASCII.CECreditDate
        Get
            Return CType(Getter("CECreditDate"),Date)
        End Get
        Set(ByVal Value As Date)
            Setter("CECreditDate", Value)
        End Set
    End Property

    Public Overridable Property Result() As String Implements ITranscriptUploadASCII.Result
        Get
            Return CType(Getter("Result"),String)
        End Get
        Set(ByVal Value As String)
            Setter("Result", Value)
        End Set
    End Property

    Public Overridable Property AttendanceFlag() As Boolean Implements ITranscriptUploadASCII.AttendanceFlag
        Get
            Return CType(Getter("AttendanceFlag"),Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("AttendanceFlag", Value)
        End Set
    End Property

    Public Overridable Property TestVersion() As String Implements ITranscriptUploadASCII.TestVersion
        Get
            Return CType(Getter("TestVersion"),String)
        End Get
        Set(ByVal Value As String)
            Setter("TestVersion", Value)
        End Set
    End Property

    Public Overridable Property ErrorDescription() As String Implements ITranscriptUploadASCII.ErrorDescription
        Get
            Return CType(Getter("ErrorDescription"),String)
        End Get
        Set(ByVal Value As String)
            Setter("ErrorDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields from here to ConcurrencyId have no setter in this class, so callers can
    ''' only read what the base object holds.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ITranscriptUploadASCII.AddedBy
        Get
            Return CType(Getter("AddedBy"),String)
        End Get

    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements ITranscriptUploadASCII.AddedOn
        Get
            Return CType(Getter("AddedOn"),Date)
        End Get

    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ITranscriptUploadASCII.ChangedBy
        Get
            Return CType(Getter("ChangedBy"),String)
        End Get

    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements ITranscriptUploadASCII.ChangedOn
        Get
            Return CType(Getter("ChangedOn"),Date)
        End Get

    End Property

    ''' <summary>
    ''' Read-only here, so callers cannot change the concurrency value through this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ITranscriptUploadASCII.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"),Long)
        End Get

    End Property

    Public Overridable Property ProgramLinkedCode() As String Implements ITranscriptUploadASCII.ProgramLinkedCode
        Get
            Return CType(Getter("ProgramLinkedCode"),String)
        End Get
        Set(ByVal Value As String)
            Setter("ProgramLinkedCode", Value)
        End Set
    End Property

    Public Overridable Property ProgramId() As String Implements ITranscriptUploadASCII.ProgramId
        Get
            Return CType(Getter("ProgramId"),String)
        End Get
        Set(ByVal Value As String)
            Setter("ProgramId", Value)
        End Set
    End Property

    Public Overridable Property GradeCode() As String Implements ITranscriptUploadASCII.GradeCode
        Get
            Return CType(Getter("GradeCode"),String)
        End Get
        Set(ByVal Value As String)
            Setter("GradeCode", Value)
        End Set
    End Property

    Public Overridable Property CECreditTypeCode() As String Implements ITranscriptUploadASCII.CECreditTypeCode
        Get
            Return CType(Getter("CECreditTypeCode"),String)
        End Get
        Set(ByVal Value As String)
            Setter("CECreditTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Listed as column 24 in PropertyDescriptors, just before the organization fields.
    ''' </summary>
    Public Overridable Property SequenceNumber() As Long Implements ITranscriptUploadASCII.SequenceNumber
        Get
            Return CType(Getter("SequenceNumber"),Long)
        End Get
        Set(ByVal Value As Long)
            Setter("SequenceNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' The stored value is cast to the interface; this property is left out of the
    ''' PropertyDescriptors column list, so it does not get a fixed position.
    ''' </summary>
    Public Overridable ReadOnly Property ProgramCEInfo() As ITranscriptProgramCE Implements ITranscriptUploadASCII.ProgramCEInfo
        Get
            Return CType(Getter("ProgramCEInfo"),ITranscriptProgramCE)
        End Get

    End Property

    Public Overridable Property OrganizationId() As String Implements ITranscriptUploadASCII.OrganizationId
        Get
            Return CType(Getter("OrganizationId"),String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements ITranscriptUploadASCII.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"),String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property AdHocActivityDescription() As String Implements ITranscriptUploadASCII.AdHocActivityDescription
        Get
            Return CType(Getter("AdHocActivityDescription"),String)
        End Get
        Set(ByVal Value As String)
            Setter("AdHocActivityDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the code object itself; PassFailCodeString below is its text view over the same field
    ''' key.
    ''' </summary>
    Public Overridable Property PassFailCode() As ICode Implements ITranscriptUploadASCII.PassFailCode
        Get
            Return CType(Getter("PassFailCode"),ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("PassFailCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Not Overridable and not part of the interface, so it is only reachable through this concrete
    ''' class.
    ''' </summary>
    Public Property PassFailCodeString() As String
        Get
            ' The extra True argument asks Getter for the string form of the PassFailCode field
            ' rather than the ICode object.
            Return CType(Getter("PassFailCode", True),String)
        End Get
        Set(ByVal Value As String)
            ' Looks up Value in the list of the current PassFailCode and assigns the result
            ' through the PassFailCode property, so the field always stores an ICode and never the
            ' raw string.
            PassFailCode = PassFailCode.List(Value).ToCodeObject()
        End Set
    End Property

#End Region

#Region " Property Descriptors "
    ''' <summary>
	''' Enables dynamic sorting of bound controls by avoiding the requirement of
    ''' the Equals method of the property descriptor class to return a value of False
	''' when any two property descriptor objects are compared.
	''' </summary>
    Public Shared Function PropertyDescriptors() as PropertyDescriptorCollection
		' Filled by the type cache and then re-ordered before it is returned.
		Dim pdc As PropertyDescriptorCollection
		' In VB the bound 28 is the highest index, so the array holds 29 names, indexes 0 to 28.
		Dim columns(28) As String
		' One filter attribute, so index 0 is the only slot.
		Dim attributes(0) As Attribute
		columns(0) = "ReportingJobId"
		columns(1) = "UploadBatchId"
		columns(2) = "MasterCustomerId"
		columns(3) = "SubCustomerId"
		columns(4) = "LastName"
		columns(5) = "Option1"
		columns(6) = "Option2"
		columns(7) = "SubProgram"
		columns(8) = "ParentProduct"
		columns(9) = "CECredits"
		columns(10) = "CECreditDate"
		columns(11) = "Result"
		columns(12) = "AttendanceFlag"
		columns(13) = "TestVersion"
		columns(14) = "ErrorDescription"
		columns(15) = "AddedBy"
		columns(16) = "AddedOn"
		columns(17) = "ChangedBy"
		columns(18) = "ChangedOn"
		columns(19) = "ConcurrencyId"
		columns(20) = "ProgramLinkedCode"
		columns(21) = "ProgramId"
		columns(22) = "GradeCode"
		columns(23) = "CECreditTypeCode"
		columns(24) = "SequenceNumber"
		columns(25) = "OrganizationId"
		columns(26) = "OrganizationUnitId"
		columns(27) = "AdHocActivityDescription"
        ' PassFailCode is the last fixed column; ProgramCEInfo and PassFailCodeString are not
        ' named, so they get no fixed position.
        columns(28) = "PassFailCode"
		' Only properties marked Bindable(True) pass the filter when the cache lists properties.
		attributes(0) = New BindableAttribute(True)
		' Resolves the concrete API type registered for the interface and gets its bindable
		' properties from the shared type cache, not by reflecting on this class directly.
		pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ITranscriptUploadASCII)), attributes)
		' Sort puts the named properties first in array order, for example ReportingJobId at
		' position 0 and PassFailCode at 28; any other bindable properties follow in the default
		' order, and names that match no property are skipped.
		Return pdc.Sort(columns)
	End Function
#End Region

End Class
End Namespace
