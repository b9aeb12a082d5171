' Defines a serializable business object for one reporting user file record, where every property
' reads and writes its value through the base class's Getter and Setter, keyed by a field-name
' string. Three code-typed fields (SetupCode, FileTypeCode, PrintStyleCode) each have a String
' companion property. The companion reads through Getter with True as a second argument, and
' writes by looking the string up through the current code object's List and assigning the
' resulting code object back through the typed property. The audit fields and ConcurrencyId have
' no setters. The shared PropertyDescriptors function gives data binding the bindable properties
' in a fixed column order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ReportingInfo

''' <summary>
''' Together with the SerializationInfo constructor, this attribute lets the object take part in
''' .NET runtime serialization.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Reporting User File Base")> _
Public Class ReportingUserFileBase
  Inherits BusinessObject
  Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase
  
  #Region "Constructors"

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes Nothing for the row, so the object belongs to a container but starts without an
  ''' existing data row.
  ''' </summary>
  Public Sub New(Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Use this overload when an existing DataRow should supply the object's field values.
  ''' </summary>
  Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' The runtime calls this constructor when deserializing; restoring state is left entirely to
  ''' BusinessObject.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
    'Needed for deserialization
  End Sub

  #End Region

  #Region "Overrides"

  ''' <summary>
  ''' Names ReportingUserFileBases as the collection type that holds objects of this class.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(ReportingUserFileBases)
    End Get
  End Property

  #End Region

  #Region "Properties"

  ''' <summary>
  ''' Each property passes its field name as a literal string to Getter and Setter. A rename must
  ''' keep that string in step with the matching entry in PropertyDescriptors.
  ''' </summary>
  Public Overridable Property Application As System.String Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.Application
    Get
      Return Getter("Application")
    End Get
    Set(value As System.String)
      Setter("Application",value)
    End Set
  End Property

  Public Overridable Property SetupCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.SetupCode
    Get
      Return Getter("SetupCode")
    End Get
    Set(value As CALNENIX.API.Core.ICode)
      Setter("SetupCode",value)
    End Set
  End Property

  ''' <summary>
  ''' The setter does not store the string. It calls List on the current SetupCode to find the
  ''' matching code object, then assigns that object through SetupCode, so both properties share one
  ''' stored field.
  ''' </summary>
  Public Property SetupCodeString As String
    Get
      ' The extra True argument selects Getter's alternate overload, which returns a String for
      ' the SetupCode field.
      Return Getter("SetupCode",True)
    End Get
    Set(value As String)
      SetupCode = SetupCode.List(value).ToCodeObject
    End Set
  End Property

  Public Overridable Property FileSeq As System.Int32 Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.FileSeq
    Get
      Return Getter("FileSeq")
    End Get
    Set(value As System.Int32)
      Setter("FileSeq",value)
    End Set
  End Property

  Public Overridable Property FileTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.FileTypeCode
    Get
      Return Getter("FileTypeCode")
    End Get
    Set(value As CALNENIX.API.Core.ICode)
      Setter("FileTypeCode",value)
    End Set
  End Property

  ''' <summary>
  ''' Follows the same pattern as SetupCodeString: the setter resolves the text through the current
  ''' FileTypeCode's List before storing it.
  ''' </summary>
  Public Property FileTypeCodeString As String
    Get
      Return Getter("FileTypeCode",True)
    End Get
    Set(value As String)
      FileTypeCode = FileTypeCode.List(value).ToCodeObject
    End Set
  End Property

  Public Overridable Property FileName As System.String Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.FileName
    Get
      Return Getter("FileName")
    End Get
    Set(value As System.String)
      Setter("FileName",value)
    End Set
  End Property

  Public Overridable Property FileLocation As System.String Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.FileLocation
    Get
      Return Getter("FileLocation")
    End Get
    Set(value As System.String)
      Setter("FileLocation",value)
    End Set
  End Property

  Public Overridable Property PrinterName As System.String Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.PrinterName
    Get
      Return Getter("PrinterName")
    End Get
    Set(value As System.String)
      Setter("PrinterName",value)
    End Set
  End Property

  Public Overridable Property PrintStyleCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.PrintStyleCode
    Get
      Return Getter("PrintStyleCode")
    End Get
    Set(value As CALNENIX.API.Core.ICode)
      Setter("PrintStyleCode",value)
    End Set
  End Property

  ''' <summary>
  ''' Follows the same pattern for PrintStyleCode: the setter resolves the string through the
  ''' current code's List and stores the result through PrintStyleCode.
  ''' </summary>
  Public Property PrintStyleCodeString As String
    Get
      Return Getter("PrintStyleCode",True)
    End Get
    Set(value As String)
      PrintStyleCode = PrintStyleCode.List(value).ToCodeObject
    End Set
  End Property

  Public Overridable Property PrintFlag As System.Boolean Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.PrintFlag
    Get
      Return Getter("PrintFlag")
    End Get
    Set(value As System.Boolean)
      Setter("PrintFlag",value)
    End Set
  End Property

  ''' <summary>
  ''' Copies is typed Decimal rather than an integer type, so its value passes through Getter and
  ''' Setter unchanged as a Decimal.
  ''' </summary>
  Public Overridable Property Copies As System.Decimal Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.Copies
    Get
      Return Getter("Copies")
    End Get
    Set(value As System.Decimal)
      Setter("Copies",value)
    End Set
  End Property

  Public Overridable Property DeleteFlag As System.Boolean Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.DeleteFlag
    Get
      Return Getter("DeleteFlag")
    End Get
    Set(value As System.Boolean)
      Setter("DeleteFlag",value)
    End Set
  End Property

  ''' <summary>
  ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so their values can come only from
  ''' what the base class loads.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As System.String Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.AddedBy
    Get
      Return Getter("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As System.DateTime Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.AddedOn
    Get
      Return Getter("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As System.String Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.ChangedBy
    Get
      Return Getter("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.ChangedOn
    Get
      Return Getter("ChangedOn")
    End Get
  End Property

  ''' <summary>
  ''' ConcurrencyId is exposed without a setter, so callers cannot change it through this class.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements CALNENIX.API.ReportingInfo.IReportingUserFileBase.ConcurrencyId
    Get
      Return Getter("ConcurrencyId")
    End Get
  End Property

  #End Region

  #Region "Public Static Shared Functions"

  ''' <summary>
  ''' Collects the properties marked Bindable(true) on the API type that the application maps to
  ''' IReportingUserFileBase, then returns them in the order listed below.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection
    Dim attrArray(0) as Attribute
    Dim props As System.ComponentModel.PropertyDescriptorCollection
    ' The bound 15 gives sixteen slots, indices 0 to 15, one per name assigned below. Adding a
    ' property to the order means raising this bound.
    Dim sortProperties(15) As String
    attrArray(0)=New System.ComponentModel.BindableAttribute(true)
    props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserFileBase)),attrArray)

    sortProperties(0)="Application"
    sortProperties(1)="SetupCode"
    sortProperties(2)="FileSeq"
    sortProperties(3)="FileTypeCode"
    sortProperties(4)="FileName"
    sortProperties(5)="FileLocation"
    sortProperties(6)="PrinterName"
    sortProperties(7)="PrintStyleCode"
    sortProperties(8)="PrintFlag"
    sortProperties(9)="Copies"
    sortProperties(10)="DeleteFlag"
    sortProperties(11)="AddedBy"
    sortProperties(12)="AddedOn"
    sortProperties(13)="ChangedBy"
    sortProperties(14)="ChangedOn"
    sortProperties(15)="ConcurrencyId"
    ' PropertyDescriptorCollection.Sort puts the named properties first, in array order, and sorts
    ' any remaining descriptors alphabetically after them.
    Return props.Sort(sortProperties)
  End Function

  #End Region

End Class

End Namespace
