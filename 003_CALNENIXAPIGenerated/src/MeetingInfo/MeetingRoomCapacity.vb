' Exposes one meeting room capacity record as a business object whose properties almost all read
' and write named fields through the base class's Getter and Setter. The constructors only forward
' to the base, which holds the container, row, schema or serialized state. Two values,
' SessionProductId and FacilityLabelName, live in fields of this class instead of in those named
' fields. ConfigurationCodeString offers the code as text, and a setter on it turns the text back
' into a code object. The shared PropertyDescriptors method lists the bindable properties in a
' fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace MeetingInfo

    ''' <summary>
    ''' Marked Serializable, so the constructor that takes SerializationInfo and StreamingContext is
    ''' the one used to rebuild an instance from serialized state.
    ''' </summary>
    <Serializable>
    <Description("Meeting Room Capacity")>
    Public Class MeetingRoomCapacity
        Inherits BusinessObject
        Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity

        ''' <summary>
        ''' Kept in this object rather than behind a Getter field name, so it travels only with the
        ''' instance. Friend lets code in the same assembly set it directly.
        ''' </summary>
        Friend _SessionProductId As Long
        ''' <summary>
        ''' Starts as an empty string rather than Nothing. The public property has no setter, so
        ''' only code in the same assembly can change it.
        ''' </summary>
        Friend _FacilityLabelName As String = String.Empty

        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the row, so the base receives a container with no data row attached.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection class that holds these objects, so the base can tell which
        ''' container type this item belongs in.
        ''' </summary>
        Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(MeetingRoomCapacities)
            End Get
        End Property

        Public Overridable Property FacilityMasterCustomer() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.FacilityMasterCustomer
            Get
                Return Getter(Of String)("FacilityMasterCustomer")
            End Get
            Set(ByVal Value As String)
                Setter("FacilityMasterCustomer", Value)
            End Set
        End Property

        Public Overridable Property FacilitySubCustomer() As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.FacilitySubCustomer
            Get
                Return Getter(Of Integer)("FacilitySubCustomer")
            End Get
            Set(ByVal Value As Integer)
                Setter("FacilitySubCustomer", Value)
            End Set
        End Property

        Public Overridable Property ConfigurationCode() As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.ConfigurationCode
            Get
                Return Getter(Of ICode)("ConfigurationCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("ConfigurationCode", Value)
            End Set
        End Property

        Public Property ConfigurationCodeString() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.ConfigurationCodeString
            Get
                ' Reads the same ConfigurationCode field as the typed property but passes True, so
                ' callers get a String instead of an ICode.
                Return Getter(Of String)("ConfigurationCode", True)
            End Get
            Set(ByVal value As String)
                ' Looks the text up in the List of the code currently held and stores the
                ' resulting code object through the ConfigurationCode property, so any override of
                ' that setter also runs. A code object must already be present, because its List
                ' is what resolves the text.
                Me.ConfigurationCode = Me.ConfigurationCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Capacity() As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.Capacity
            Get
                Return Getter(Of Integer)("Capacity")
            End Get
            Set(ByVal Value As Integer)
                Setter("Capacity", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.Comments
            Get
                Return Getter(Of String)("Comments")
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values and ConcurrencyId have getters only, so they cannot be set through this
        ''' class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Costs, RoomMasters, RoomDetails and FacilityInfo return related objects fetched by field
        ''' name and expose no setter.
        ''' </summary>
        Public Overridable ReadOnly Property Costs() As CALNENIX.API.MeetingInfo.IMeetingRoomCosts Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.Costs
            Get
                Return Getter(Of CALNENIX.API.MeetingInfo.IMeetingRoomCosts)("Costs")
            End Get
        End Property

        Public Overridable Property FacilityRoomId() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.FacilityRoomId
            Get
                Return Getter(Of String)("FacilityRoomId")
            End Get
            Set(ByVal Value As String)
                Setter("FacilityRoomId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property RoomMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.RoomMasters
            Get
                Return Getter(Of CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters)("RoomMasters")
            End Get
        End Property

        Public Overridable ReadOnly Property RoomDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.RoomDetails
            Get
                Return Getter(Of CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails)("RoomDetails")
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes the private field directly instead of using Getter and Setter.
        ''' </summary>
        Public Overridable Property SessionProductId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.SessionProductId
            Get
                Return _SessionProductId
            End Get
            Set(value As Long)
                _SessionProductId = value
            End Set
        End Property

        Public Overridable ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.FacilityInfo
            Get
                Return Getter(Of CALNENIX.API.CustomerInfo.ICustomer)("FacilityInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property FacilityLabelName() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCapacity.FacilityLabelName
            Get
                Return _FacilityLabelName
            End Get
        End Property

        ''' <summary>
        ''' Shared, so a descriptor list can be built without an instance, for example for binding
        ''' setup.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' These eleven names fix the display order. Costs, RoomMasters, RoomDetails,
            ' SessionProductId, FacilityInfo, FacilityLabelName and ConfigurationCodeString are
            ' not listed here.
            Dim attrs(0) As Attribute, props() As String = { _
             "FacilityMasterCustomer", _
             "FacilitySubCustomer", _
             "ConfigurationCode", _
             "Capacity", _
             "Comments", _
             "AddedBy", _
             "AddedOn", _
             "ChangedBy", _
             "ChangedOn", _
             "ConcurrencyId", _
             "FacilityRoomId" _
             }
            ' Only properties that carry BindableAttribute(True) pass this one-element filter
            ' array.
            attrs(0) = New BindableAttribute(True)
            ' Describes the type that App maps the interface to, not this class directly.
            ' PropertyDescriptorCollection.Sort puts the listed names first in array order.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCapacity)), attrs).Sort(props)
        End Function
    End Class

End Namespace
