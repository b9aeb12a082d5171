' Exposes one reporting user setup record as a bindable business object. Every data property reads
' or writes a named field through the inherited Getter and Setter. Each code-valued field
' (SetupCode, JobQueue, ParentSetupCode) has a paired String property that shows the code as text
' and turns text back into a code object. The audit fields and the child file and parameter
' collections are read-only. The shared PropertyDescriptors function gives data-binding clients
' the bindable properties in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo

Namespace ReportingInfo
''' <summary>
''' Reporting User Setup Base
''' </summary>
<Serializable, DescriptionAttribute("Reporting User Setup Base")> Public Class ReportingUserSetupBase
    Inherits BusinessObject
    Implements IReportingUserSetupBase

#Region " Constructors "
    ''' <summary>
    ''' This constructor and the others below only pass their arguments to BusinessObject, so how an
    ''' instance is set up depends entirely on the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub ' New
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Supplies Nothing as the row, so the object joins the container without being loaded from
        ' an existing DataRow.
        MyBase.New(Container, Nothing)
    End Sub ' New
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub ' New
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub ' New
    ''' <summary>
    ''' This is the deserialization constructor that the Serializable attribute pairs with, so
    ''' binary round-trips can rebuild the object from SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub ' New
#End Region ' "Constructors"

#Region "ContainerType"
    ''' <summary>
    ''' Names ReportingUserSetupBases as the collection type that holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(ReportingUserSetupBases)
        End Get
    End Property
#End Region

#Region " IReportingUserSetupBase Implementation "

#Region "Data Properties"
    <BindableAttribute(True)> Public Overridable Property Application() As String Implements IReportingUserSetupBase.Application
        Get
            ' Each data getter casts the field value to its declared type. A Nothing from Getter
            ' becomes Nothing for String and ICode, and the type default for value types: 0, False
            ' or DateTime.MinValue.
            Return CType(Getter("Application"), String)
        End Get
        Set(value As String)
            Setter("Application", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property SetupCode() As ICode Implements IReportingUserSetupBase.SetupCode
        Get
            Return CType(Getter("SetupCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("SetupCode", value)
        End Set
    End Property

    ''' <summary>
    ''' String representation of SetupCode object
    ''' </summary>
    <System.ComponentModel.BindableAttribute(True)>
    Public Property SetupCodeString() As String Implements IReportingUserSetupBase.SetupCodeString
        Get
            ' Passing True as the second argument makes Getter return the field's text form, which
            ' is cast to String, rather than the ICode object.
            Return CType(Getter("SetupCode", True), String)
        End Get
        Set(ByVal value As String)
            ' The lookup starts from the current SetupCode object. Its List resolves the text to
            ' an entry, and ToCodeObject turns that entry into the new ICode. This requires
            ' SetupCode to already hold an object before the string setter is used.
            SetupCode = Me.SetupCode.List(value).ToCodeObject
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property PrinterName() As String Implements IReportingUserSetupBase.PrinterName
        Get
            Return CType(Getter("PrinterName"), String)
        End Get
        Set(value As String)
            Setter("PrinterName", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property Description() As String Implements IReportingUserSetupBase.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(value As String)
            Setter("Description", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property HelpText() As String Implements IReportingUserSetupBase.HelpText
        Get
            Return CType(Getter("HelpText"), String)
        End Get
        Set(value As String)
            Setter("HelpText", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property JobPriority() As Integer Implements IReportingUserSetupBase.JobPriority
        Get
            ' Because this is a value-type cast, an unset JobPriority reads as 0 rather than
            ' Nothing.
            Return CType(Getter("JobPriority"), Integer)
        End Get
        Set(value As Integer)
            Setter("JobPriority", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property JobQueue() As ICode Implements IReportingUserSetupBase.JobQueue
        Get
            Return CType(Getter("JobQueue"), ICode)
        End Get
        Set(value As ICode)
            Setter("JobQueue", value)
        End Set
    End Property

    ''' <summary>
    ''' String representation of JobQueue object
    ''' </summary>
    <System.ComponentModel.BindableAttribute(True)>
    Public Property JobQueueString() As String Implements IReportingUserSetupBase.JobQueueString
        Get
            ' Reads the JobQueue field in text form, just as SetupCodeString does for SetupCode.
            Return CType(Getter("JobQueue", True), String)
        End Get
        Set(ByVal value As String)
            ' Resolves the text through the list of the current JobQueue object, so JobQueue must
            ' not be Nothing at this point.
            JobQueue = Me.JobQueue.List(value).ToCodeObject
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property ParentApplication() As String Implements IReportingUserSetupBase.ParentApplication
        Get
            Return CType(Getter("ParentApplication"), String)
        End Get
        Set(value As String)
            Setter("ParentApplication", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property ParentSetupCode() As ICode Implements IReportingUserSetupBase.ParentSetupCode
        Get
            Return CType(Getter("ParentSetupCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("ParentSetupCode", value)
        End Set
    End Property

    ''' <summary>
    ''' String representation of ParentSetupCode object
    ''' </summary>
    <System.ComponentModel.BindableAttribute(True)>
    Public Property ParentSetupCodeString() As String Implements IReportingUserSetupBase.ParentSetupCodeString
        Get
            Return CType(Getter("ParentSetupCode", True), String)
        End Get
        Set(ByVal value As String)
            ' Follows the same pattern as SetupCodeString. The new ParentSetupCode is looked up
            ' from the list of the existing ParentSetupCode object.
            ParentSetupCode = Me.ParentSetupCode.List(value).ToCodeObject
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property LinkActiveFlag() As Boolean Implements IReportingUserSetupBase.LinkActiveFlag
        Get
            ' An unset flag reads as False because of the Boolean cast. The same holds for
            ' PublicFlag, PurgeJobFlag and DefaultFlag.
            Return CType(Getter("LinkActiveFlag"), Boolean)
        End Get
        Set(value As Boolean)
            Setter("LinkActiveFlag", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property PublicFlag() As Boolean Implements IReportingUserSetupBase.PublicFlag
        Get
            Return CType(Getter("PublicFlag"), Boolean)
        End Get
        Set(value As Boolean)
            Setter("PublicFlag", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property PurgeJobFlag() As Boolean Implements IReportingUserSetupBase.PurgeJobFlag
        Get
            Return CType(Getter("PurgeJobFlag"), Boolean)
        End Get
        Set(value As Boolean)
            Setter("PurgeJobFlag", value)
        End Set
    End Property

    <BindableAttribute(True)> Public Overridable Property DefaultFlag() As Boolean Implements IReportingUserSetupBase.DefaultFlag
        Get
            Return CType(Getter("DefaultFlag"), Boolean)
        End Get
        Set(value As Boolean)
            Setter("DefaultFlag", value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here. Callers can
    ''' read these values but cannot assign them through this class.
    ''' </summary>
    <BindableAttribute(True)> Public Overridable ReadOnly Property AddedBy() As String Implements IReportingUserSetupBase.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    <BindableAttribute(True)> Public Overridable ReadOnly Property AddedOn() As DateTime Implements IReportingUserSetupBase.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    <BindableAttribute(True)> Public Overridable ReadOnly Property ChangedBy() As String Implements IReportingUserSetupBase.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    <BindableAttribute(True)> Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IReportingUserSetupBase.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    <BindableAttribute(True)> Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IReportingUserSetupBase.ConcurrencyId
        Get
            ' The value is cast to Long. An unset field therefore reads as 0.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

#End Region ' "Data Properties "

#Region "Object Properties"
    <BindableAttribute(True)> Public Overridable ReadOnly Property FileBases As IReportingUserFileBases Implements IReportingUserSetupBase.FileBases
        Get
            ' Returns the child file collection as whatever object Getter holds under "FileBases",
            ' cast to the interface. This class never replaces it.
            Return CType(Getter("FileBases"), IReportingUserFileBases)
        End Get
    End Property

    <BindableAttribute(True)> Public Overridable ReadOnly Property ParameterBases As IReportingUserParameterBases Implements IReportingUserSetupBase.ParameterBases
        Get
            ' Returns the child parameter collection in the same read-only way as FileBases.
            Return CType(Getter("ParameterBases"), IReportingUserParameterBases)
        End Get
    End Property

#End Region ' Object Properties

#Region "Component Model support"
    ''' <summary>
    ''' Gets the set of properly attributed descriptor elements for the given business object.
    ''' </summary>
    ''' <returns>An array of properly attributed PropertyDescriptor elements.</returns>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Sets the order in which descriptors are returned: identity fields first, then printing
        ' and job settings, then flags, then audit fields. The String counterpart properties are
        ' not listed.
        Dim OrderedProperties() As String = {"Application", "SetupCode", "PrinterName", "Description", "HelpText", "JobPriority", "JobQueue", "ParentApplication", "ParentSetupCode", "LinkActiveFlag", "PublicFlag", "PurgeJobFlag", "DefaultFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
        ' In Visual Basic, (0) is the upper bound, so this array holds exactly one element.
        Dim Attributes(0) As Attribute

        ' Only properties marked BindableAttribute(True) pass the filter. Every property in this
        ' class carries that attribute.
        Attributes(0) = New BindableAttribute(True)

        ' The type comes from the mapping registered for IReportingUserSetupBase, not directly
        ' from this class. Its properties are read through App.TypeCache, filtered by Attributes,
        ' and then sorted by OrderedProperties.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IReportingUserSetupBase)), Attributes).Sort(OrderedProperties)

    End Function ' PropertyDescriptors
#End Region ' "Component Model support"

#End Region ' " IReportingUserSetupBase Implementation "

End Class ' ReportingUserSetupBase
End Namespace
