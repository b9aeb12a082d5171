' Represents one parameter row under an application interface parameter master as a serializable
' business object. Each scalar property reads and writes through the inherited Getter and Setter,
' using a string key equal to the property name, so renaming a property without its key string
' breaks the mapping. Four properties, the organization and unit ids plus InterfaceName and
' InterfaceExt, share their names with the pairs that the master schema in
' ApplicationInterfaceParameterMasters sets up for its Details list. The audit and concurrency
' values are exposed read-only. The shared PropertyDescriptors method gives binding code a fixed
' order for these properties.
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, which hands
    ''' everything to the base class, so the base class restores the state; Description is the
    ''' component-model display text.
    ''' </summary>
    <Description("Application Interface Parameter Detail"), Serializable()> _
    Public Class ApplicationInterfaceParameterDetail
        Inherits BusinessObject
        Implements IApplicationInterfaceParameterDetail

#Region " INITIALIZATION "

#Region " CONSTRUCTORS "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object belongs to its collection but has no DataRow
        ''' behind it; the three-argument overload is the one that wraps an existing row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " INITIALIZATION "

        ''' <summary>
        ''' Returns the concrete plural collection class, not an interface, so renaming
        ''' ApplicationInterfaceParameterDetails requires changing this line too.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(ApplicationInterfaceParameterDetails)
            End Get
        End Property

#End Region

#Region " SCHEMA "

#End Region

#End Region

#Region " PROPERTIES - CORE "

        ''' <summary>
        ''' OrganizationId and OrganizationUnitId are read-write here, while the master schema marks
        ''' its own columns of the same names read-only key parts.
        ''' </summary>
        Public Overridable Property OrganizationId() As System.String
            Get
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(ByVal Value As System.String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As System.String
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(ByVal Value As System.String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property ParameterName() As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail.ParameterName
            Get
                Return Getter(Of String)("ParameterName")
            End Get
            Set(ByVal Value As System.String)
                Setter("ParameterName", Value)
            End Set
        End Property

        Public Overridable Property ParameterValue() As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail.ParameterValue
            Get
                Return Getter(Of String)("ParameterValue")
            End Get
            Set(ByVal Value As System.String)
                Setter("ParameterValue", Value)
            End Set
        End Property

        ''' <summary>
        ''' DisplaySequence is held as a String, so ordering by it compares text: "10" sorts before
        ''' "9" unless the values are padded to the same width.
        ''' </summary>
        Public Overridable Property DisplaySequence() As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail.DisplaySequence
            Get
                Return Getter(Of String)("DisplaySequence")
            End Get
            Set(ByVal Value As System.String)
                Setter("DisplaySequence", Value)
            End Set
        End Property

        Public Overridable Property RequiredFlag() As System.Boolean
            Get
                Return Getter(Of Boolean)("RequiredFlag")
            End Get
            Set(ByVal Value As System.Boolean)
                Setter("RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters
        ''' only, so callers cannot assign them through this class; their values come only from
        ''' Getter.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As System.String
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As System.DateTime
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As System.String
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As System.DateTime
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Int64 holds the twelve-digit range that the master schema allows for its own
        ''' ConcurrencyId, plus or minus 999999999999.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As System.Int64
            Get
                Return Getter(Of Int64)("ConcurrencyId")
            End Get
        End Property

#End Region

#Region " PROPERTIES - LOCALIZED "

#End Region

#Region " PROPERTIES - VALUE INHERITED FROM PARENT "

        Public Overridable Property InterfaceName() As System.String
            Get
                Return Getter(Of String)("InterfaceName")
            End Get
            Set(ByVal Value As System.String)
                Setter("InterfaceName", Value)
            End Set
        End Property

        Public Overridable Property InterfaceExt() As System.String
            Get
                Return Getter(Of String)("InterfaceExt")
            End Get
            Set(ByVal Value As System.String)
                Setter("InterfaceExt", Value)
            End Set
        End Property

#End Region

#Region " PROPERTIES - CODE "

        Public Overridable Property RecordType() As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail.RecordType
            Get
                Return Getter(Of String)("RecordType")
            End Get
            Set(ByVal Value As System.String)
                Setter("RecordType", Value)
            End Set
        End Property

#End Region

#Region " PROPERTIES - NON-SCALAR "

#End Region


#Region " LISTS "


#End Region

#Region " OTHER TYPES "

        ''' <summary>
        ''' Backing value for ParameterValueDecrypted. It is Friend, so only code in this assembly
        ''' can assign it. It starts as an empty string and is not derived from ParameterValue or
        ''' EncryptedFlag here, so reading it before anything assigns it returns an empty string,
        ''' even when ParameterValue holds data.
        ''' </summary>
        Friend _ParameterValueDecrypted As String = String.Empty
        Public Overridable Property EncryptedFlag() As System.Boolean
            Get
                Return Getter(Of Boolean)("EncryptedFlag")
            End Get
            Set(ByVal Value As System.Boolean)
                Setter("EncryptedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Not read through Getter, so it never reflects row data; it is also the one property that
        ''' is missing from the sOrder list in PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property ParameterValueDecrypted() As System.String Implements IApplicationInterfaceParameterDetail.ParameterValueDecrypted
            Get
                Return _ParameterValueDecrypted
            End Get
        End Property

#End Region

#Region " AUTO GENERATED BASIC METHODS - DO NOT MODIFY "

        ''' <summary>
        ''' Returns the descriptors of the concrete type registered for
        ''' IApplicationInterfaceParameterDetail that pass the Bindable(True) filter, sorted for
        ''' display. PropertyDescriptorCollection.Sort puts the names in sOrder first, in that
        ''' order, and places any others alphabetically after them; ParameterValueDecrypted, if it
        ''' passes the filter, therefore comes last.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Const ccOrganizationId As String = "OrganizationId"
            Const ccOrganizationUnitId As String = "OrganizationUnitId"
            Const ccParameterName As String = "ParameterName"
            Const ccParameterValue As String = "ParameterValue"
            Const ccDisplaySequence As String = "DisplaySequence"
            Const ccRequiredFlag As String = "RequiredFlag"
            Const ccAddedBy As String = "AddedBy"
            Const ccAddedOn As String = "AddedOn"
            Const ccChangedBy As String = "ChangedBy"
            Const ccChangedOn As String = "ChangedOn"
            Const ccConcurrencyId As String = "ConcurrencyId"
            Const ccInterfaceName As String = "InterfaceName"
            Const ccInterfaceExt As String = "InterfaceExt"
            Const ccRecordType As String = "RecordType"
            Const ccEncryptedFlag As String = "EncryptedFlag"

            ' This array sets the display order; a new bindable property whose name is not added
            ' here falls to the alphabetical tail.
            Dim sOrder As String() = New String() {ccOrganizationId, _
ccOrganizationUnitId, _
ccParameterName, _
ccParameterValue, _
ccDisplaySequence, _
ccRequiredFlag, _
ccAddedBy, _
ccAddedOn, _
ccChangedBy, _
ccChangedOn, _
ccConcurrencyId, _
ccInterfaceName, _
ccInterfaceExt, _
ccRecordType, _
ccEncryptedFlag}
            Dim attrArray(0) As System.Attribute
            attrArray(0) = New BindableAttribute(True)

            ' Resolves the type through App instead of using
            ' GetType(ApplicationInterfaceParameterDetail), so whatever class is registered for
            ' the interface supplies the descriptors.
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(IApplicationInterfaceParameterDetail))
            Dim propDescriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(itemType, attrArray)
            Return propDescriptors.Sort(sOrder)
        End Function

#End Region

    End Class

End Namespace
