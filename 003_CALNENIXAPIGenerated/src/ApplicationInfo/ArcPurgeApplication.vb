Option Explicit On
Option Infer On
Option Strict On
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
    ''' <summary>
    ''' Arc Purge Application
    ''' </summary>
    ''' <remarks>This class is auto-generated from this project's file generation run, do not modify it manually</remarks>
    <Serializable> _
    <System.ComponentModel.Description("Arc Purge Application")> _
    Public Class ArcPurgeApplication
        Inherits BusinessObject
        Implements IArcPurgeApplication

#Region " Constructors "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Constructor for object that does not yet have a row or a parent.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' No row is given, so the object starts without database values.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Constructor for object with a row but no parent.
        ''' </summary>
        ''' <param name="Row">Database row containing the keys for this object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        '''<summary>
        '''Constructor for object from schema
        ''' </summary>
        '''<param name="Schema">Schema</param>
        Public Sub New(ByVal Schema As ISchema)

            MyBase.new(Schema)

        End Sub

        ''' <summary>
        ''' Constructor for deserialization.
        ''' </summary>
        ''' <param name="info">Serialization info object</param>
        ''' <param name="context">Streaming context</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
        End Sub

#End Region

#Region " Property Declarations "

#Region "General"

        '''<summary>
        '''ApplicationName
        '''</summary>
        Public Overridable Property ApplicationName() As String Implements IArcPurgeApplication.ApplicationName
            Get
                Return CStr(Getter("ApplicationName"))
            End Get
            Set(ByVal Value As String)
                Setter("ApplicationName", Value)
            End Set
        End Property

        '''<summary>
        '''ApplicationDescription
        '''</summary>
        Public Overridable Property ApplicationDescription() As String Implements IArcPurgeApplication.ApplicationDescription
            Get
                Return CStr(Getter("ApplicationDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("ApplicationDescription", Value)
            End Set
        End Property


#End Region
        '''<summary>
        '''AddedBy
        '''</summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IArcPurgeApplication.AddedBy
            Get
                ' The audit fields and ConcurrencyId have no setter on this class, so they can
                ' only be read through it.
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        '''<summary>
        '''AddedOn
        '''</summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IArcPurgeApplication.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        '''<summary>
        '''ChangedBy
        '''</summary>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IArcPurgeApplication.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        '''<summary>
        '''ChangedOn
        '''</summary>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IArcPurgeApplication.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        '''<summary>
        '''Concurrency Id
        '''</summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IArcPurgeApplication.ConcurrencyId
            Get
                ' CLng throws if the stored value cannot be converted to Long.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        '''<summary>
        ''' Purge Sequence
        '''</summary>
        Public Overridable ReadOnly Property PurgeSequences() As IArcPurgeSequences Implements IArcPurgeApplication.PurgeSequences
            Get
                ' The list is tied to this object by ApplicationName, as declared in the
                ' collection's schema.
                Return DirectCast(Getter("PurgeSequences"), IArcPurgeSequences)
            End Get
        End Property

        '''<summary>
        ''' Purge History
        '''</summary>
        Public Overridable ReadOnly Property PurgeHistories() As IArcPurgeHistories Implements IArcPurgeApplication.PurgeHistories
            Get
                Return DirectCast(Getter("PurgeHistories"), IArcPurgeHistories)
            End Get
        End Property
#End Region

#Region " Container Class "

        ''' <summary>
        '''  Returns reference to collection class
        ''' </summary>
        ''' <returns>Collection type</returns>
        Public Overrides ReadOnly Property ContainerType() As System.Type

            Get
                ' This links each item to ArcPurgeApplications, whose InitializeSchema defines the
                ' columns read by the Getter calls above.
                Return GetType(ArcPurgeApplications)
            End Get

        End Property

#End Region

#Region "Shared PropertyDescriptors "

        ''' <summary>
        ''' Returns property descriptors for the business object
        ''' </summary>
        ''' <remarks>There is a performance hit here since 
        ''' this property creates a new object.  So avoid calling this when
        ''' you already have an instance of the object and can just call
        ''' GetProperties() on it.</remarks>
        Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' The listed names come first, in this order, in the sorted result. PurgeSequences and
            ' PurgeHistories are not listed, so they follow after these.
            Dim PropertyNames As String() = _
                    {"ApplicationName", "ApplicationDescription", "AddedBy", _
                      "AddedOn", "ChangedBy",
                      "ChangedOn", "ConcurrencyId"}


            ' This is passed as the attribute filter to GetProperties, so only properties matching
            ' Bindable(True) are returned.
            Dim Attributes As Attribute() = {New System.ComponentModel.BindableAttribute(True)}

            ' The type is resolved from the interface, so the descriptors describe the mapped
            ' concrete type.
            Dim props As ComponentModel.PropertyDescriptorCollection = _
                     Global.App.TypeCache.GetProperties( _
                             Global.App.GetAPITypeForInterface(GetType(IArcPurgeApplication)),
                                       Attributes)

            ' Sort returns a new ordered collection and leaves the cached one unchanged.
            Return props.Sort(PropertyNames)

        End Function

#End Region

    End Class

End Namespace
