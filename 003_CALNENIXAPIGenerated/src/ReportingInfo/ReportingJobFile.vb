Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace ReportingInfo
''' <summary>
''' One output file of a reporting job. Every value lives in the underlying record and is read and
''' written through Getter and Setter by property name, so each name string must match a schema
''' property name.
''' </summary>
<Serializable, Description("Reporting Job File")>
Public Class ReportingJobFile
   Inherits BusinessObject
   Implements CALNENIX.API.ReportingInfo.IReportingJobFile

#Region "Constructors and Deserializers"

   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' No data row is passed, so the object does not start from a loaded row.
      MyBase.New(Container, Nothing)
   End Sub

   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
   End Sub

   Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
   End Sub

   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
   End Sub


#End Region

   Public Overrides ReadOnly Property ContainerType As System.Type
      Get
         ' The collection type that holds these items is ReportingJobFiles.
         Return GetType(ReportingJobFiles)
      End Get
   End Property

#Region "Data Properties"

   ''' <summary>
   ''' Identifies each file (starting at 1) within a given job.
   ''' </summary>
   Public Overridable Property FileSeq As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobFile.FileSeq
      Get
         Return Getter("FileSeq")
      End Get
      Set(ByVal Value As Integer)
         Setter("FileSeq", Value)
      End Set
   End Property

   ''' <summary>
   ''' Identifies the associated reporting job.
   ''' </summary>
   Public Overridable Property ReportingJobId As Long Implements CALNENIX.API.ReportingInfo.IReportingJobFile.ReportingJobId
      Get
         Return Getter("ReportingJobId")
      End Get
      Set(ByVal Value As Long)
         Setter("ReportingJobId", Value)
      End Set
   End Property

   ''' <summary>
   ''' Code that identifies the type of file (such as IN, OUT, LOG).
   ''' </summary>
   Public Overridable Property FileTypeCode As ICode Implements CALNENIX.API.ReportingInfo.IReportingJobFile.FileTypeCode
      Get
         Return Getter("FileTypeCode")
      End Get
      Set(ByVal Value As ICode)
         Setter("FileTypeCode", Value)
      End Set
   End Property

    ''' <summary>
   ''' This value property displays the textual value of the FileTypeCode code.
   ''' </summary>
   <BrowsableAttribute(True)>
   Public Property FileTypeCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingJobFile.FileTypeCodeString
      Get
         ' The second argument asks for the code's text rather than the ICode object.
         Return Getter("FileTypeCode", True)
      End Get
      Set(ByVal Value As String)
         ' The new code is looked up in the list that the current FileTypeCode object supplies, so
         ' FileTypeCode must not be Nothing when this setter runs.
         Me.FileTypeCode = Me.FileTypeCode.List(Value).ToCodeObject
      End Set
   End Property

   ''' <summary>
   ''' Complete file name including drive letter and path.
   ''' </summary>
   Public Overridable Property FileName As String Implements CALNENIX.API.ReportingInfo.IReportingJobFile.FileName
      Get
         Return Getter("FileName")
      End Get
      Set(ByVal Value As String)
         Setter("FileName", Value)
      End Set
   End Property

   ''' <summary>
   ''' Name of the printer.
   ''' </summary>
   Public Overridable Property PrinterName As String Implements CALNENIX.API.ReportingInfo.IReportingJobFile.PrinterName
      Get
         Return Getter("PrinterName")
      End Get
      Set(ByVal Value As String)
         Setter("PrinterName", Value)
      End Set
   End Property

   ''' <summary>
   ''' Code that identifies the type of print style (such as LEGAL, SINGLE, SIDE, PARTIAL).
   ''' </summary>
   Public Overridable Property PrintStyleCode As ICode Implements CALNENIX.API.ReportingInfo.IReportingJobFile.PrintStyleCode
      Get
         Return Getter("PrintStyleCode")
      End Get
      Set(ByVal Value As ICode)
         Setter("PrintStyleCode", Value)
      End Set
   End Property

    ''' <summary>
   ''' This value property displays the textual value of the PrintStyleCode code.
   ''' </summary>
   <BrowsableAttribute(True)>
   Public Property PrintStyleCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingJobFile.PrintStyleCodeString
      Get
         Return Getter("PrintStyleCode", True)
      End Get
      Set(ByVal Value As String)
         ' Same rule as FileTypeCodeString: the current PrintStyleCode object supplies the list,
         ' so it must not be Nothing.
         Me.PrintStyleCode = Me.PrintStyleCode.List(Value).ToCodeObject
      End Set
   End Property

   ''' <summary>
   ''' Print the file after creation.
   ''' </summary>
   Public Overridable Property PrintFlag As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJobFile.PrintFlag
      Get
         Return Getter("PrintFlag")
      End Get
      Set(ByVal Value As Boolean)
         Setter("PrintFlag", Value)
      End Set
   End Property

   ''' <summary>
   ''' Number of copies of the file to print.
   ''' </summary>
   Public Overridable Property Copies As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobFile.Copies
      Get
         Return Getter("Copies")
      End Get
      Set(ByVal Value As Integer)
         Setter("Copies", Value)
      End Set
   End Property

   ''' <summary>
   ''' Delete the file when the job is deleted.
   ''' </summary>
   Public Overridable Property DeleteFlag As Boolean Implements CALNENIX.API.ReportingInfo.IReportingJobFile.DeleteFlag
      Get
         Return Getter("DeleteFlag")
      End Get
      Set(ByVal Value As Boolean)
         Setter("DeleteFlag", Value)
      End Set
   End Property

   ''' <summary>
   ''' There is no setter, so this class never assigns this value; it comes from the record.
   ''' </summary>
   Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingJobFile.AddedBy
      Get
         Return Getter("AddedBy")
      End Get
   End Property

   Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.ReportingInfo.IReportingJobFile.AddedOn
      Get
         Return Getter("AddedOn")
      End Get
   End Property

   ''' <summary>
   ''' Identifies the associated stored procedure/API.
   ''' </summary>
   Public Overridable Property BOJobId As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobFile.BOJobId
      Get
         Return Getter("BOJobId")
      End Get
      Set(ByVal Value As Integer)
         Setter("BOJobId", Value)
      End Set
   End Property

#End Region

   ''' <summary>
   ''' Returns the bindable properties in a fixed display order. Each name in SortOrder must match a
   ''' property name exactly, so renaming a property means updating this list.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Properties are read from the type that App maps to the interface, which need not be this
      ' class. Only properties marked Bindable(True) are returned.
      Dim CurrentProperties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobFile)), {New System.ComponentModel.BindableAttribute(True)})
      Dim SortOrder() As String = New String() {"FileSeq", "ReportingJobId", "FileTypeCode", "FileName", "PrinterName", "PrintStyleCode", "PrintFlag", "Copies", "DeleteFlag", "AddedBy", "AddedOn", "BOJobId"}

      ' PropertyDescriptorCollection.Sort puts the listed names first in the given order and sorts
      ' any remaining properties alphabetically after them.
      Return CurrentProperties.Sort(SortOrder)
   End Function

End Class
End Namespace
