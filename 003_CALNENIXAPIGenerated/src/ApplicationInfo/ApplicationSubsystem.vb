' Exposes one application subsystem record as a typed business object. Each property reads or
' writes a named field through the inherited Getter and Setter, then converts the untyped value
' with CStr, CBool, CInt, CLng or CDate, or casts it to a collection interface. Editable scalars,
' read-only audit columns and related child collections all go through these same two calls, so
' the string keys must match what the base class stores. The constructors only forward a
' container, row, schema or serialization data to BusinessObject. The shared PropertyDescriptors
' function supplies ordered, bindable property metadata for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports System.ComponentModel
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.API.ProductInfo

Namespace ApplicationInfo

''' <summary>
''' Serializable marks the class for runtime serialization, and the Description text is what
''' component designers display for it.
''' </summary>
<Serializable(), Description("Application Subsystem")> _
Public Class ApplicationSubsystem
    Inherits BusinessObject
    Implements IApplicationSubsystem

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates an object tied to its owning collection but with no data row yet, since Nothing is
    ''' passed for the row.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Has the constructor signature that serialization uses for ISerializable types, and leaves
    ''' restoring state to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection type that holds these objects, so ApplicationSubsystems is the matching
    ''' container for this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(ApplicationSubsystems)
        End Get
    End Property

#Region "Scalar Properties"

    ''' <summary>
    ''' Key strings here must equal the field names the base class uses and the names in the
    ''' PropertyDescriptors list below. A mismatch is not caught at compile time.
    ''' </summary>
    Public Overridable Property Subsystem As String Implements IApplicationSubsystem.Subsystem
        Get
            Return CStr(Getter("Subsystem"))
        End Get
        Set(Value As String)
            Setter("Subsystem", Value)
        End Set
    End Property

    Public Overridable Property SubsystemName As String Implements IApplicationSubsystem.SubsystemName
        Get
            Return CStr(Getter("SubsystemName"))
        End Get
        Set(Value As String)
            Setter("SubsystemName", Value)
        End Set
    End Property

    ''' <summary>
    ''' If Getter returns Nothing, CBool yields False. The same conversion pattern gives 0 for
    ''' PayPriority and Nothing for the string properties.
    ''' </summary>
    Public Overridable Property ActiveFlag As Boolean Implements IApplicationSubsystem.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable Property LicenseKey As String Implements IApplicationSubsystem.LicenseKey
        Get
            Return CStr(Getter("LicenseKey"))
        End Get
        Set(Value As String)
            Setter("LicenseKey", Value)
        End Set
    End Property

    Public Overridable Property FinancialFlag As Boolean Implements IApplicationSubsystem.FinancialFlag
        Get
            Return CBool(Getter("FinancialFlag"))
        End Get
        Set(Value As Boolean)
            Setter("FinancialFlag", Value)
        End Set
    End Property

    Public Overridable Property ProductFlag As Boolean Implements IApplicationSubsystem.ProductFlag
        Get
            Return CBool(Getter("ProductFlag"))
        End Get
        Set(Value As Boolean)
            Setter("ProductFlag", Value)
        End Set
    End Property

    Public Overridable Property PayPriority As Integer Implements IApplicationSubsystem.PayPriority
        Get
            Return CInt(Getter("PayPriority"))
        End Get
        Set(Value As Integer)
            Setter("PayPriority", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency fields have no setter, so callers can only read the values held in
    ''' the underlying data.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IApplicationSubsystem.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' CDate of Nothing gives Date.MinValue, so an unset AddedOn or ChangedOn reads as that value
    ''' rather than failing.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IApplicationSubsystem.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationSubsystem.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IApplicationSubsystem.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IApplicationSubsystem.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

#End Region

#Region "Child Methods"

    ''' <summary>
    ''' Child collections come back from Getter as Object and are cast with CType. If the stored
    ''' value does not implement the interface, the cast throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property Parameters As IApplicationParameters Implements IApplicationSubsystem.Parameters
        Get
            Return CType(Getter("Parameters"), IApplicationParameters)
        End Get
    End Property

    Public Overridable ReadOnly Property Types As IApplicationTypes Implements IApplicationSubsystem.Types
        Get
            Return CType(Getter("Types"), IApplicationTypes)
        End Get
    End Property

    Public Overridable ReadOnly Property GLARAccountPairs As IGLARAccountPairs Implements IApplicationSubsystem.GLARAccountPairs
        Get
            Return CType(Getter("GLARAccountPairs"), IGLARAccountPairs)
        End Get
    End Property

    Public Overridable ReadOnly Property GLProductAccountDefaults As IGLProductAccountDefaults Implements IApplicationSubsystem.GLProductAccountDefaults
        Get
            Return CType(Getter("GLProductAccountDefaults"), IGLProductAccountDefaults)
        End Get
    End Property

    Public Overridable ReadOnly Property GLRevenueAccountPairs As IGLRevenueAccountPairs Implements IApplicationSubsystem.GLRevenueAccountPairs
        Get
            Return CType(Getter("GLRevenueAccountPairs"), IGLRevenueAccountPairs)
        End Get
    End Property

    Public Overridable ReadOnly Property MetadataLinktables As IMetadataLinktables Implements IApplicationSubsystem.MetadataLinktables
        Get
            Return CType(Getter("MetadataLinktables"), IMetadataLinktables)
        End Get
    End Property

    Public Overridable ReadOnly Property RateStructureDefaultRates As IRateStructureDefaultRates Implements IApplicationSubsystem.RateStructureDefaultRates
        Get
            Return CType(Getter("RateStructureDefaultRates"), IRateStructureDefaultRates)
        End Get
    End Property

    Public Overridable ReadOnly Property SecurityApplications As ISecurityApplications Implements IApplicationSubsystem.SecurityApplications
        Get
            Return CType(Getter("SecurityApplications"), ISecurityApplications)
        End Get
    End Property

#End Region

#Region "Read Only References"

    ''' <summary>
    ''' Although it is grouped with the read-only references, this flag has a setter and is listed
    ''' among the scalar properties sorted below.
    ''' </summary>
    Public Overridable Property SalesCommunicationEnabledFlag As Boolean Implements IApplicationSubsystem.SalesCommunicationEnabledFlag
        Get
            Return CBool(Getter("SalesCommunicationEnabledFlag"))
        End Get
        Set(Value As Boolean)
            Setter("SalesCommunicationEnabledFlag", Value)
        End Set
    End Property

#End Region

#Region "Parent Methods"

    Public Overridable ReadOnly Property InterfaceParameterCommentes As IApplicationInterfaceParameterCommentes Implements IApplicationSubsystem.InterfaceParameterCommentes
        Get
            Return CType(Getter("InterfaceParameterCommentes"), IApplicationInterfaceParameterCommentes)
        End Get
    End Property

#End Region


#Region "Shared PropertyDescriptorCollection"

    ''' <summary>
    ''' Overloads Shared hides any same-named base member for this type, and callers get the
    ''' descriptors without needing an instance.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim ScalarProperties() As String = New String() {"Subsystem",
                                                         "SubsystemName",
                                                         "ActiveFlag",
                                                         "LicenseKey",
                                                         "FinancialFlag",
                                                         "ProductFlag",
                                                         "PayPriority",
                                                         "AddedBy",
                                                         "AddedOn",
                                                         "ChangedBy",
                                                         "ChangedOn",
                                                         "ConcurrencyId",
                                                         "SalesCommunicationEnabledFlag"
                                                         }
        Dim BindableAttribute() As Attribute = {New ComponentModel.BindableAttribute(True)}
        ' Looks up the concrete API type registered for IApplicationSubsystem and keeps only the
        ' properties marked Bindable(True).
        Dim fieldCollection As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationSubsystem)), BindableAttribute)
        ' Sort puts names found in ScalarProperties first, in array order, then any other
        ' descriptors alphabetically. For example, Subsystem precedes SubsystemName, and
        ' ConcurrencyId precedes SalesCommunicationEnabledFlag. Names in the array with no
        ' matching descriptor are skipped.
        Return fieldCollection.Sort(ScalarProperties)
    End Function

#End Region

End Class

End Namespace
