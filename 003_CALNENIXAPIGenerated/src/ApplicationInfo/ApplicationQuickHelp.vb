' Defines the quick-help business object, whose records carry an application, region name,
' language, region description and help text, plus audit and concurrency fields. Every property
' reads and writes through the inherited Getter and Setter, keyed by a string field name. The five
' constructors only forward to BusinessObject: empty, container only, container plus DataRow,
' schema, or serialization data. PropertyDescriptors lists the bindable properties in a fixed
' order for data binding, and ContainerType names ApplicationQuickHelpList as the collection type
' that holds these objects.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports Microsoft.VisualBasic
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo


Namespace ApplicationInfo
' ***********************************************************************
''' <summary>
''' The generated superclass for the <see cref="ApplicationQuickHelp"></see> business object.
''' </summary>
' ***********************************************************************
<Serializable(), Description("Application Quick Help")> _
Public Class ApplicationQuickHelp
    Inherits BusinessObject
    Implements IApplicationQuickHelp

#Region " Static Methods & Properties "

    ''' <summary>
    ''' Gets the properties of the type that App maps to IApplicationQuickHelp, keeping only those
    ''' marked Bindable(True). It then sorts them into the order of the names array, so bound
    ''' columns appear in that order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Each entry must match a property name exactly, or the sort cannot place that property.
        Dim names As String() = New String() {"Application", "RegionName", "Language", "RegionDescription", "HelpText", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
        Dim atts As Attribute() = New Attribute() {New BindableAttribute(True)}
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationQuickHelp)), atts).Sort(names)
    End Function

#End Region

#Region " Construction "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object joins a container without being tied to an existing
    ''' DataRow.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor; the Serializable attribute relies on it to rebuild the object
    ''' through the base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)

    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Links this object to its list type, used wherever a container for it must be chosen.
            Return GetType(ApplicationQuickHelpList)
        End Get
    End Property

#End Region

#Region " IApplicationQuickHelp Properties "

    Public Overridable Property [Application]() As String Implements IApplicationQuickHelp.Application
        Get
            ' The string key is the field name and matches the corresponding entry in
            ' PropertyDescriptors.
            Return CType(Getter("Application"), String)

        End Get
        Set(Value As String)
            Setter("Application", Value)

        End Set
    End Property

    Public Overridable Property RegionName() As String Implements IApplicationQuickHelp.RegionName
        Get
            Return CType(Getter("RegionName"), String)

        End Get
        Set(Value As String)
            Setter("RegionName", Value)

        End Set
    End Property

    Public Overridable Property Language() As String Implements IApplicationQuickHelp.Language
        Get
            Return CType(Getter("Language"), String)

        End Get
        Set(Value As String)
            Setter("Language", Value)

        End Set
    End Property

    Public Overridable Property RegionDescription() As String Implements IApplicationQuickHelp.RegionDescription
        Get
            Return CType(Getter("RegionDescription"), String)

        End Get
        Set(Value As String)
            Setter("RegionDescription", Value)

        End Set
    End Property

    Public Overridable Property HelpText() As String Implements IApplicationQuickHelp.HelpText
        Get
            Return CType(Getter("HelpText"), String)

        End Get
        Set(Value As String)
            Setter("HelpText", Value)

        End Set
    End Property

    ''' <summary>
    ''' Audit fields have no setter, so callers can read them but never assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationQuickHelp.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)

        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationQuickHelp.AddedOn
        Get
            ' If Getter returns Nothing, CType yields the default Date rather than raising an
            ' error.
            Return CType(Getter("AddedOn"), Date)

        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationQuickHelp.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)

        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationQuickHelp.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)

        End Get
    End Property

    ''' <summary>
    ''' Read-only here; whatever sets it lies outside this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationQuickHelp.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)

        End Get
    End Property

#End Region

End Class


End Namespace
