Imports CALNENIX.API.Core
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo
''' <summary>
''' Provides an implementation of MiscellaneousInfo.IBPAAddDrop.
''' </summary>  
<Serializable> <Description("BPA Add Drop")>
Public Class BPAAddDrop
    Inherits BusinessObject
    Implements IBPAAddDrop
#Region "Constructors"
           
        
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New()        
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor - Use Container.CreateNew().
    ''' </summary>
    ''' <param name="Container">The Container in which this new Table is assimilated.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' No row is passed, so the base class decides how the fields start out.
        MyBase.New(Container, Nothing)
    End Sub
 
    ''' <summary>
    ''' Constructor - Use Container.CreateNew(Row).
    ''' </summary>
    ''' <param name="Container">The Container in which this new Table is assimilated.</param>
    ''' <param name="Row">The BusinessObjectStructure being assimilated.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Provided public constructor for client use.
    ''' </summary>
    ''' <param name="Schema">The schema to use for creating fields and columns for the Row.</param>
    Public Sub New(ByVal Schema As ISchema)        
        MyBase.New(Schema)
    End Sub
 
    ''' <summary>
    ''' Distributed/Web serialization constructor.
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Gets the type of the container, BPAAddDrops.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
        ' Collections of this record must be BPAAddDrops. A container of another type does not
        ' match this value.
        Return GetType(BPAAddDrops)
        End Get
    End Property

    
	''' <summary>
    ''' ReportingJobId (long):The reporting job id.
    ''' </summary>
    Public Overridable Property ReportingJobId() As long
        Get
            ' Parsing the text form means a stored value that is not integer text throws
            ' FormatException, and a Nothing value throws NullReferenceException at ToString.
            Return Long.Parse(Getter("ReportingJobId").ToString)
        End Get
        Set(ByVal Value As long)
            Setter("ReportingJobId", Value)
        End Set
    End Property

    
	''' <summary>
    ''' OrganizationId (String):The organization id must be something
    ''' </summary>
    Public Overridable Property OrganizationId() As String
        Get
            ' CStr of Nothing returns Nothing, so callers must handle a null string for an unset
            ' field.
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    
	''' <summary>
    ''' OrganizationUnitId (String):The organizationUnit id must be something
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    
	''' <summary>
    ''' Publication (String):The Publication id must be something
    ''' </summary>
    Public Overridable Property Publication() As String
        Get
            Return CStr(Getter("Publication"))
        End Get
        Set(ByVal Value As String)
            Setter("Publication", Value)
        End Set
    End Property

    
	''' <summary>
    ''' StatementDate (DateTime):The StatementDate must be something
    ''' </summary>
    Public Overridable Property StatementDate() As DateTime
        Get
            ' CDate of Nothing yields DateTime.MinValue rather than failing, so an unset date
            ' cannot be told apart from a real minimum date.
            Return CDate(Getter("StatementDate"))
        End Get
        Set(ByVal Value As DateTime)
            Setter("StatementDate", Value)
        End Set
    End Property

    
	''' <summary>
    ''' IssueSeq (long):The IssueSeq must be something
    ''' </summary>
    Public Overridable Property IssueSeq() As long
        Get
            Return Long.Parse(Getter("IssueSeq").ToString)
        End Get
        Set(ByVal Value As long)
            Setter("IssueSeq", Value)
        End Set
    End Property

    
	''' <summary>
    ''' MasterCustomerId (String):The MasterCustomerId must be something
    ''' </summary>
    Public Overridable Property MasterCustomerId() As String
        Get
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    
	''' <summary>
    ''' SubCustomerId (int):The SubCustomerId must be something
    ''' </summary>
    Public Overridable Property SubCustomerId() As Integer
        Get
            ' Unlike the Long properties, CInt converts instead of parsing. A Nothing value gives
            ' 0, and a fractional Double rounds to even, so 2.5 becomes 2 and 3.5 becomes 4.
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    
	''' <summary>
    ''' AddDrop (String):The AddDrop must be something
    ''' </summary>
    Public Overridable Property AddDrop() As String
        Get
            Return CStr(Getter("AddDrop"))
        End Get
        Set(ByVal Value As String)
            Setter("AddDrop", Value)
        End Set
    End Property

    
	''' <summary>
    ''' IssueDate (DateTime):The Issue Date must be something
    ''' </summary>
    Public Overridable Property IssueDate() As DateTime
        Get
            Return CDate(Getter("IssueDate"))
        End Get
        Set(ByVal Value As DateTime)
            Setter("IssueDate", Value)
        End Set
    End Property

    
	''' <summary>
    ''' LabelName (String):The Label Name Must be something
    ''' </summary>
    Public Overridable Property LabelName() As String
        Get
            Return CStr(Getter("LabelName"))
        End Get
        Set(ByVal Value As String)
            Setter("LabelName", Value)
        End Set
    End Property

    
	''' <summary>
    ''' Address1 (String):The Address Must be something
    ''' </summary>
    Public Overridable Property Address1() As String
        Get
            Return CStr(Getter("Address1"))
        End Get
        Set(ByVal Value As String)
            Setter("Address1", Value)
        End Set
    End Property

    
	''' <summary>
    ''' City (String):The City Must be something
    ''' </summary>
    Public Overridable Property City() As String
        Get
            Return CStr(Getter("City"))
        End Get
        Set(ByVal Value As String)
            Setter("City", Value)
        End Set
    End Property

    
	''' <summary>
    ''' PostalCode (String):The PostalCode Must be something
    ''' </summary>
    Public Overridable Property PostalCode() As String
        Get
            Return CStr(Getter("PostalCode"))
        End Get
        Set(ByVal Value As String)
            Setter("PostalCode", Value)
        End Set
    End Property

    
	''' <summary>
    ''' IssueStartDate (Date):The IssueStartDate Must be something
    ''' </summary>
    Public Overridable Property IssueStartDate() As DateTime
        Get
            Return CDate(Getter("IssueStartDate"))
        End Get
        Set(ByVal Value As DateTime)
            Setter("IssueStartDate", Value)
        End Set
    End Property

    
	''' <summary>
    ''' IssueEndDate (Date):The IssueEndDate Must be something
    ''' </summary>
    Public Overridable Property IssueEndDate() As DateTime
        Get
            Return CDate(Getter("IssueEndDate"))
        End Get
        Set(ByVal Value As DateTime)
            Setter("IssueEndDate", Value)
        End Set
    End Property

    
	''' <summary>
    ''' Copies (long):The Copies Must be something
    ''' </summary>
    Public Overridable Property Copies() As long
        Get
            Return Long.Parse(Getter("Copies").ToString)
        End Get
        Set(ByVal Value As long)
            Setter("Copies", Value)
        End Set
    End Property

    
	''' <summary>
    ''' AddedBy (String):The user who orginally added this record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return CStr(Getter("AddedBy"))
        End Get        
    End Property

    
	''' <summary>
    ''' AddedOn (DateTime):The date of addition.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As DateTime
        Get
            Return CDate(Getter("AddedOn"))
        End Get        
    End Property

    
	''' <summary>
    ''' ChangedBy (String):The user who recently updated this record.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return CStr(Getter("ChangedBy"))
        End Get        
    End Property

    
	''' <summary>
    ''' ChangedOn (DateTime):The date of last update.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As DateTime
        Get
            Return CDate(Getter("ChangedOn"))
        End Get        
    End Property

    
	''' <summary>
    ''' ConcurrencyId (long):The concurrency id is handled behind the scenes.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As long
        Get
            Return Long.Parse(Getter("ConcurrencyId").ToString)
        End Get        
    End Property

    
	''' <summary>
    ''' State (String):The state of the object is Inserted,Updates, or just current.
    ''' </summary>
    Public Overridable Property State() As String
        Get
            Return CStr(Getter("State"))
        End Get
        Set(ByVal Value As String)
            Setter("State", Value)
        End Set
    End Property

    
	
    ''' <summary>
    ''' Provides public access to Form Field Properties.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so 22 makes 23 slots (0 through 22), one per name
        ' below. Adding a property means raising this bound and adding its name, or the assignment
        ' throws IndexOutOfRangeException.
        Dim sortedProperties As String() = New String(22){}
        Dim attrs As Attribute()

        Dim props As PropertyDescriptorCollection
        attrs = New Attribute(0) {}
        sortedProperties(0) = "ReportingJobId"
        sortedProperties(1) = "OrganizationId"
        sortedProperties(2) = "OrganizationUnitId"
        sortedProperties(3) = "Publication"
        sortedProperties(4) = "StatementDate"
        sortedProperties(5) = "IssueSeq"
        sortedProperties(6) = "MasterCustomerId"
        sortedProperties(7) = "SubCustomerId"
        sortedProperties(8) = "AddDrop"
        sortedProperties(9) = "IssueDate"
        sortedProperties(10) = "LabelName"
        sortedProperties(11) = "Address1"
        sortedProperties(12) = "City"
        sortedProperties(13) = "PostalCode"
        sortedProperties(14) = "IssueStartDate"
        sortedProperties(15) = "IssueEndDate"
        sortedProperties(16) = "Copies"
        sortedProperties(17) = "AddedBy"
        sortedProperties(18) = "AddedOn"
        sortedProperties(19) = "ChangedBy"
        sortedProperties(20) = "ChangedOn"
        sortedProperties(21) = "ConcurrencyId"
        sortedProperties(22) = "State"
        ' Only properties carrying Bindable(True) are returned, so an unmarked property is left
        ' out even if it is named in the sort list.
        attrs(0) = New BindableAttribute(True)
        ' The descriptors come from the type App registers for IBPAAddDrop, not from
        ' GetType(BPAAddDrop), so a subclass mapped to the interface supplies the property set
        ' that gets sorted.
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBPAAddDrop)), attrs)
        ' Names listed in sortedProperties come first in the order given. Any returned property
        ' left out of the list follows in alphabetical order. A listed name with no matching
        ' descriptor is skipped.
        Return props.Sort(sortedProperties)
    End Function

End Class
End Namespace
