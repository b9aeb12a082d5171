' Defines one business object whose typed properties read and write named fields through the
' inherited Getter and Setter calls, keyed by the same names that ReportingApplicationFiles
' declares in its schema. Each object is tied to ReportingApplicationFiles as its container type,
' which supplies the column mapping, the code lists and the ApplicationInfo relationship. The two
' code properties can also be read and set as strings; their string setters resolve the text into
' a code object and assign it through the typed property. The audit and concurrency fields are
' exposed read-only. A shared helper returns the bindable property descriptors in a fixed column
' order for sorting and display.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace ReportingInfo

    <Serializable()>
    <System.ComponentModel.Description("Reporting Application File")>
    Public Class ReportingApplicationFile
        Inherits BusinessObject
        Implements API.ReportingInfo.IReportingApplicationFile

#Region "ReportingApplicationFile Factory Methods"
        Sub New()
            MyBase.New()
        End Sub

        Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the Serializable attribute; it hands the stored
        ''' state to BusinessObject unchanged.
        ''' </summary>
        Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Links each object to its collection class, whose InitializeSchema defines the
                ' field names, columns and code parameters that the accessors below depend on.
                Return GetType(ReportingApplicationFiles)
            End Get
        End Property

#End Region

#Region "ReportingApplicationFile Property Access"
        Public Overridable Property Application As String Implements API.ReportingInfo.IReportingApplicationFile.Application
            Get
                ' The field name string must exactly match the Name set for the property in
                ' ReportingApplicationFiles.InitializeSchema, here "Application".
                Return Getter(Of String)("Application")
            End Get
            Set(Value As String)
                Setter("Application", Value)
            End Set
        End Property

        Public Overridable Property FileSeq As Integer Implements API.ReportingInfo.IReportingApplicationFile.FileSeq
            Get
                Return Getter(Of Integer)("FileSeq")
            End Get
            Set(Value As Integer)
                Setter("FileSeq", Value)
            End Set
        End Property

        Public Overridable Property FileName As String Implements API.ReportingInfo.IReportingApplicationFile.FileName
            Get
                Return Getter(Of String)("FileName")
            End Get
            Set(Value As String)
                Setter("FileName", Value)
            End Set
        End Property

        Public Overridable Property FileTypeCode As ICode Implements API.ReportingInfo.IReportingApplicationFile.FileTypeCode
            Get
                Return Getter(Of API.Core.ICode)("FileTypeCode")
            End Get
            Set(Value As ICode)
                Setter("FileTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Allows direct access to read and write code property value data using a String.
        ''' </summary>
        Public Property FileTypeCodeString As String Implements API.ReportingInfo.IReportingApplicationFile.FileTypeCodeString
            Get
                ' Reads the same stored FileTypeCode field as the typed property, but through the
                ' two-argument Getter overload so the value comes back as a String instead of an
                ' ICode.
                Return Getter(Of String)("FileTypeCode", True)
            End Get
            Set(value As String)
                ' Looks the text up in the list reached from the current FileTypeCode object,
                ' converts the match with ToCodeObject, and assigns it through the typed property
                ' so the usual Setter call stores it.
                FileTypeCode = FileTypeCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property PrintStyleCode As ICode Implements API.ReportingInfo.IReportingApplicationFile.PrintStyleCode
            Get
                Return Getter(Of API.Core.ICode)("PrintStyleCode")
            End Get
            Set(Value As ICode)
                Setter("PrintStyleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Allows direct access to read and write code property value data using a String.
        ''' </summary>
        Public Property PrintStyleCodeString As String Implements API.ReportingInfo.IReportingApplicationFile.PrintStyleCodeString
            Get
                Return Getter(Of String)("PrintStyleCode", True)
            End Get
            Set(value As String)
                ' Same string-to-code path as FileTypeCodeString, using the PRINT_STYLE list from
                ' the schema.
                PrintStyleCode = PrintStyleCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties have no setter here, even though the schema marks
        ''' their columns ReadWrite, so callers can only read them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements API.ReportingInfo.IReportingApplicationFile.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As DateTime Implements API.ReportingInfo.IReportingApplicationFile.AddedOn
            Get
                Return Getter(Of DateTime)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.ReportingInfo.IReportingApplicationFile.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime Implements API.ReportingInfo.IReportingApplicationFile.ChangedOn
            Get
                Return Getter(Of DateTime)("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.ReportingInfo.IReportingApplicationFile.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        Public Overridable ReadOnly Property ApplicationInfo As API.ReportingInfo.IReportingApplication Implements API.ReportingInfo.IReportingApplicationFile.ApplicationInfo
            Get
                ' Filled through the ApplicationInfo relationship in the schema, which matches
                ' this object's Application to a reporting application; it holds at most one item.
                Return Getter(Of API.ReportingInfo.IReportingApplication)("ApplicationInfo")
            End Get
        End Property

#End Region

#Region "QuickSort Methods"
        ''' <summary>
        ''' Helper function to establish the order the object properties will be sorted (if SortProperties collection is empty)
        ''' and return a collection of PropertyDescriptor objects for the public properties for this ReportingApplicationFile object.
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection</returns>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete class registered for the interface, so descriptors come from
            ' that registered type and not necessarily from this class.
            Dim thisType As Type = App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.ReportingInfo.IReportingApplicationFile))
            Dim pdc As PropertyDescriptorCollection
            Dim Filters(0) As Attribute
            ' Sort(9) allocates ten slots, indexes 0 through 9, one per listed property name.
            Dim Sort(9) As String

            Sort(0) = "Application"
            Sort(1) = "FileSeq"
            Sort(2) = "FileName"
            Sort(3) = "FileTypeCode"
            Sort(4) = "PrintStyleCode"
            Sort(5) = "AddedBy"
            Sort(6) = "AddedOn"
            Sort(7) = "ChangedBy"
            Sort(8) = "ChangedOn"
            Sort(9) = "ConcurrencyId"

            ' Keeps only properties marked Bindable(True) in the descriptor set that is sorted.
            Filters(0) = New BindableAttribute(True)
            pdc = Global.App.TypeCache.GetProperties(thisType, Filters)
            ' PropertyDescriptorCollection.Sort applies the given names first in that order; any
            ' other descriptors that passed the filter follow in the default alphabetical order.
            Return pdc.Sort(Sort)

        End Function
#End Region

    End Class

End Namespace
