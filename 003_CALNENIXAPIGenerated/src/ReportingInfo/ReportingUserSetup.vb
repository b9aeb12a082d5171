' Exposes one reporting user setup record as a typed business object over the base class's keyed
' value storage. Each property reads through Getter and, when writable, writes through Setter,
' using its own name as the key and converting the stored object with CStr, CInt, CBool, CDate,
' CLng or DirectCast. Code-valued fields come in pairs: a typed ICode property holds the value,
' and an XML-ignored string companion reads the same key and writes back by resolving the text
' into a code object through the typed property. The shared PropertyDescriptors function returns
' the bindable descriptors in a fixed display order.
#Region " Imports "
Imports System.Xml.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ReportingInfo
#End Region

Namespace ReportingInfo
    ''' <summary>
    ''' This class contains information that enables the user properties 
    ''' </summary>
    <System.Serializable(),
     System.ComponentModel.Description("Reporting User Setup")>
    Public Class ReportingUserSetup
        Inherits BusinessObject
        Implements CALNENIX.API.ReportingInfo.IReportingUserSetup

        ' Type declaration
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Builds an item owned by a collection with no data row yet; casting Nothing to DataRow
        ''' ties the call to the base (Container, Row) constructor, since an untyped Nothing could
        ''' match more than one two-argument overload.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, DirectCast(Nothing, System.Data.DataRow))
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection,
                       ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor for a Serializable type; it passes both arguments unchanged
        ''' and leaves the restore work to the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo,
                       context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Reports ReportingUserSetupList as this item's collection type; the value is a fixed type
        ''' and is not read from the current Container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ReportingUserSetupList)
            End Get
        End Property

        ' Property declaration
        Public Overridable Property Application As System.String Implements IReportingUserSetup.Application
            Get
                ' CStr turns a Nothing result into Nothing, so an unset string field reads as
                ' Nothing rather than as an empty string.
                Return CStr(Getter("Application"))
            End Get
            Set(Value As System.String)
                ' The setter uses the same key string as the getter; renaming one without the
                ' other would split reads and writes across two stored fields.
                Setter("Application", Value)
            End Set
        End Property
        Public Overridable Property OrganizationId As System.String Implements IReportingUserSetup.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(Value As System.String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        Public Overridable Property OrganizationUnitId As System.String Implements IReportingUserSetup.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(Value As System.String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        Public Overridable Property Description As System.String Implements IReportingUserSetup.Description
            Get
                Return CStr(Getter("Description"))
            End Get
            Set(Value As System.String)
                Setter("Description", Value)
            End Set
        End Property
        Public Overridable Property HelpText As System.String Implements IReportingUserSetup.HelpText
            Get
                Return CStr(Getter("HelpText"))
            End Get
            Set(Value As System.String)
                Setter("HelpText", Value)
            End Set
        End Property
        Public Overridable Property JobPriority As System.Int32 Implements IReportingUserSetup.JobPriority
            Get
                ' CInt turns a Nothing result into 0, so an unset priority reads as 0; a stored
                ' value CInt cannot convert throws here, at read time.
                Return CInt(Getter("JobPriority"))
            End Get
            Set(Value As System.Int32)
                Setter("JobPriority", Value)
            End Set
        End Property
        Public Overridable Property ParentSetupCode As ICode Implements IReportingUserSetup.ParentSetupCode
            Get
                ' DirectCast does no conversion: the stored object must already implement ICode,
                ' and Nothing passes through as Nothing.
                Return DirectCast(Getter("ParentSetupCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("ParentSetupCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' XmlIgnore keeps this text form out of XML serialization, so only ParentSetupCode itself
        ''' is written and the field is not serialized twice.
        ''' </summary>
        <XmlIgnore()>
        Public Property ParentSetupCodeString As System.String Implements IReportingUserSetup.ParentSetupCodeString
            Get
                ' Reads the same ParentSetupCode key as the typed property, but through the Getter
                ' overload with True, and the result is taken as the code's text form.
                Return CStr(Getter("ParentSetupCode", True))
            End Get
            Set(Value As System.String)
                ' Looks the text up in the List of the current ParentSetupCode and assigns the
                ' resulting code object through the typed property, so the write still goes
                ' through Setter under the ParentSetupCode key; the lookup needs the current value
                ' to be an object.
                ParentSetupCode = ParentSetupCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property LinkActiveFlag As System.Boolean Implements IReportingUserSetup.LinkActiveFlag
            Get
                ' CBool turns a Nothing result into False, so unset flags read as False.
                Return CBool(Getter("LinkActiveFlag"))
            End Get
            Set(Value As System.Boolean)
                Setter("LinkActiveFlag", Value)
            End Set
        End Property
        Public Overridable Property AllowNextJobFlag As System.Boolean Implements IReportingUserSetup.AllowNextJobFlag
            Get
                Return CBool(Getter("AllowNextJobFlag"))
            End Get
            Set(Value As System.Boolean)
                Setter("AllowNextJobFlag", Value)
            End Set
        End Property
        Public Overridable Property PublicFlag As System.Boolean Implements IReportingUserSetup.PublicFlag
            Get
                Return CBool(Getter("PublicFlag"))
            End Get
            Set(Value As System.Boolean)
                Setter("PublicFlag", Value)
            End Set
        End Property
        Public Overridable Property PurgeJobFlag As System.Boolean Implements IReportingUserSetup.PurgeJobFlag
            Get
                Return CBool(Getter("PurgeJobFlag"))
            End Get
            Set(Value As System.Boolean)
                Setter("PurgeJobFlag", Value)
            End Set
        End Property
        Public Overridable Property DefaultFlag As System.Boolean Implements IReportingUserSetup.DefaultFlag
            Get
                Return CBool(Getter("DefaultFlag"))
            End Get
            Set(Value As System.Boolean)
                Setter("DefaultFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' The audit and concurrency values have getters only, so no property assignment in this
        ''' class can change them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As System.String Implements IReportingUserSetup.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IReportingUserSetup.AddedOn
            Get
                ' CDate turns Nothing into the minimum DateTime value, so an unset date reads as
                ' that value and does not raise an error.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy As System.String Implements IReportingUserSetup.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IReportingUserSetup.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements IReportingUserSetup.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property
        ''' <summary>
        ''' The child collections are read-only references: callers can change their contents but
        ''' cannot replace the collection object through this class.
        ''' </summary>
        Public Overridable ReadOnly Property Jobs As IReportingJobs Implements IReportingUserSetup.Jobs
            Get
                Return DirectCast(Getter("Jobs"), IReportingJobs)
            End Get
        End Property
        Public Overridable ReadOnly Property Files As IReportingUserFiles Implements IReportingUserSetup.Files
            Get
                Return DirectCast(Getter("Files"), IReportingUserFiles)
            End Get
        End Property
        Public Overridable ReadOnly Property Parameters As IReportingUserParameters Implements IReportingUserSetup.Parameters
            Get
                Return DirectCast(Getter("Parameters"), IReportingUserParameters)
            End Get
        End Property
        Public Overridable ReadOnly Property ScheduleSetupList As IReportingScheduleSetupList Implements IReportingUserSetup.ScheduleSetupList
            Get
                Return DirectCast(Getter("ScheduleSetupList"), IReportingScheduleSetupList)
            End Get
        End Property
        ''' <summary>
        ''' SetupCode is declared after the audit fields but sits at position 17 in
        ''' PropertyDescriptors, so declaration order does not set display order.
        ''' </summary>
        Public Overridable Property SetupCode As System.String Implements IReportingUserSetup.SetupCode
            Get
                Return CStr(Getter("SetupCode"))
            End Get
            Set(Value As System.String)
                Setter("SetupCode", Value)
            End Set
        End Property
        Public Overridable ReadOnly Property ApplicationInfo As IReportingApplication Implements IReportingUserSetup.ApplicationInfo
            Get
                Return DirectCast(Getter("ApplicationInfo"), IReportingApplication)
            End Get
        End Property
        Public Overridable Property JobQueue As ICode Implements IReportingUserSetup.JobQueue
            Get
                Return DirectCast(Getter("JobQueue"), ICode)
            End Get
            Set(Value As ICode)
                Setter("JobQueue", Value)
            End Set
        End Property
        <XmlIgnore()>
        Public Property JobQueueString As System.String Implements IReportingUserSetup.JobQueueString
            Get
                Return CStr(Getter("JobQueue", True))
            End Get
            Set(Value As System.String)
                ' Same text-to-code round trip as ParentSetupCodeString, applied to JobQueue;
                ' PrinterNameString and ParentApplicationString below follow the same pattern.
                JobQueue = JobQueue.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property PrinterName As ICode Implements IReportingUserSetup.PrinterName
            Get
                Return DirectCast(Getter("PrinterName"), ICode)
            End Get
            Set(Value As ICode)
                Setter("PrinterName", Value)
            End Set
        End Property
        <XmlIgnore()>
        Public Property PrinterNameString As System.String Implements IReportingUserSetup.PrinterNameString
            Get
                Return CStr(Getter("PrinterName", True))
            End Get
            Set(Value As System.String)
                PrinterName = PrinterName.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property ParentApplication As ICode Implements IReportingUserSetup.ParentApplication
            Get
                Return DirectCast(Getter("ParentApplication"), ICode)
            End Get
            Set(Value As ICode)
                Setter("ParentApplication", Value)
            End Set
        End Property
        <XmlIgnore()>
        Public Property ParentApplicationString As System.String Implements IReportingUserSetup.ParentApplicationString
            Get
                Return CStr(Getter("ParentApplication", True))
            End Get
            Set(Value As System.String)
                ParentApplication = ParentApplication.List(Value).ToCodeObject
            End Set
        End Property

        ' Functions
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim Result As System.ComponentModel.PropertyDescriptorCollection
            ' Properties(20) declares 21 slots, indices 0 through 20, one for each name assigned
            ' below; adding a name means raising this bound.
            Dim Properties(20) As String
            ' The single attribute passed to TypeCache.GetProperties as the attribute set for the
            ' lookup.
            Dim Attribs(0) As Attribute

            ' set atttributes
            Attribs(0) = New System.ComponentModel.BindableAttribute(True)

            ' Define property display order.
            Properties(0) = "Application"
            Properties(1) = "OrganizationId"
            Properties(2) = "OrganizationUnitId"
            Properties(3) = "Description"
            Properties(4) = "HelpText"
            Properties(5) = "JobPriority"
            Properties(6) = "ParentSetupCode"
            Properties(7) = "LinkActiveFlag"
            Properties(8) = "AllowNextJobFlag"
            Properties(9) = "PublicFlag"
            Properties(10) = "PurgeJobFlag"
            Properties(11) = "DefaultFlag"
            Properties(12) = "AddedBy"
            Properties(13) = "AddedOn"
            Properties(14) = "ChangedBy"
            Properties(15) = "ChangedOn"
            Properties(16) = "ConcurrencyId"
            ' The string companions, the child collections and ApplicationInfo are not named here;
            ' any descriptors returned for them come after these 21 in the sorted result.
            Properties(17) = "SetupCode"
            Properties(18) = "JobQueue"
            Properties(19) = "PrinterName"
            Properties(20) = "ParentApplication"

            ' Obtain PropertyDescriptor for the object interface.
            Result = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserSetup)), Attribs)
            ' PropertyDescriptorCollection.Sort returns a new collection instead of reordering in
            ' place, which is why Result is reassigned; the names in Properties come first in
            ' array order (Application first, ParentApplication twenty-first), and any other
            ' descriptors follow in the default alphabetical order.
            Result = Result.Sort(Properties)

            Return Result  ' return property collection.
        End Function

    End Class  ' ReportingUserSetup
End Namespace
