' Wraps one broadcast communication detail record as a business object. Each property reads and
' writes a named field through the base class's Getter and Setter, so storage and change handling
' stay in Core.BusinessObject. The constructors only forward to the base: standalone, inside a
' collection with or without a DataRow, from a schema, or during deserialization. Each code-valued
' field has two properties, a Core.ICode one and a string twin that resolves text through the
' code's List. The shared PropertyDescriptors method gives binding code the bindable properties of
' the registered API type in a fixed column order.
Imports System.Runtime.Serialization

Namespace ApplicationInfo
    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, which the runtime
    ''' serializer calls to rebuild the object.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("Application Broadcast Communication Detail")>
    Public Class ApplicationBroadcastCommunicationDetail
        Inherits Core.BusinessObject
        Implements API.ApplicationInfo.IApplicationBroadcastCommunicationDetail

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the base gets a container but no DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Attaches the object to an existing DataRow held by the given collection; all property
        ''' reads and writes then go through the base with that row.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The serializer calls this during deserialization; restoring field values is left
        ''' entirely to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Names the collection class that holds these objects; it must change if that collection
        ''' class is renamed.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ApplicationBroadcastCommunicationDetails)
            End Get
        End Property

#Region " Properties "

        ''' <summary>
        ''' The key fields have no setter here, so callers cannot assign them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property ApplicationBroadcastCommunicationDetailSeq As Long _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ApplicationBroadcastCommunicationDetailSeq
            Get
                ' CLng turns Nothing into 0 but throws InvalidCastException for a value it cannot
                ' convert, such as DBNull.
                Return CLng(Getter("ApplicationBroadcastCommunicationDetailSeq"))
            End Get
        End Property

        Public Overridable ReadOnly Property ApplicationBroadcastCommunicationId As Long _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ApplicationBroadcastCommunicationId
            Get
                Return CLng(Getter("ApplicationBroadcastCommunicationId"))
            End Get
        End Property

        Public Overridable Property DestinationAddress As String _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.DestinationAddress
            Get
                Return CStr(Getter("DestinationAddress"))
            End Get
            Set(ByVal Value As String)
                Setter("DestinationAddress", Value)
            End Set
        End Property

        Public Overridable Property CommunicationType As Core.ICode _
        Implements API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.CommunicationType
            Get
                ' CType passes Nothing through unchanged and throws InvalidCastException if the
                ' stored value does not implement Core.ICode.
                Return CType(Getter("CommunicationType"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("CommunicationType", Value)
            End Set
        End Property
        Public Property CommunicationTypeString As String
            Get
                ' Reads the same field as CommunicationType but passes True as Getter's second
                ' argument and converts the result with CStr, so binding code can show text in
                ' place of a code object.
                Return CStr(Getter("CommunicationType", True))
            End Get
            Set(value As String)
                ' CommunicationType here is this object's current code, so a value must already be
                ' set. When it is Nothing, the member access throws NullReferenceException. The
                ' looked-up entry is turned into a code object and stored through the ICode
                ' property, so the field always holds an ICode and never the raw string.
                Me.CommunicationType = CommunicationType.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property DeliveryStatusCode As Core.ICode _
        Implements API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.DeliveryStatusCode
            Get
                Return CType(Getter("DeliveryStatusCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("DeliveryStatusCode", Value)
            End Set
        End Property
        Public Property DeliveryStatusCodeString As String
            Get
                ' Same pattern as CommunicationTypeString: True as the second Getter argument,
                ' then CStr.
                Return CStr(Getter("DeliveryStatusCode", True))
            End Get
            Set(value As String)
                ' Looks up the text in the List of the current DeliveryStatusCode, so
                ' DeliveryStatusCode must not be Nothing before this setter runs.
                Me.DeliveryStatusCode = DeliveryStatusCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property MarketingMailDetailId As Long _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.MarketingMailDetailId
            Get
                Return CLng(Getter("MarketingMailDetailId"))
            End Get
            Set(ByVal Value As Long)
                Setter("MarketingMailDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The attempt count is held as Decimal, not an integer type; CDec turns Nothing into 0.
        ''' </summary>
        Public Overridable Property NumberOfAttempts As Decimal _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.NumberOfAttempts
            Get
                Return CDec(Getter("NumberOfAttempts"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("NumberOfAttempts", Value)
            End Set
        End Property

        Public Overridable Property ProspectId As String _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ProspectId
            Get
                Return CStr(Getter("ProspectId"))
            End Get
            Set(ByVal Value As String)
                Setter("ProspectId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CInt throws OverflowException when the stored value lies outside the Int32 range.
        ''' </summary>
        Public Overridable Property MasterCustomerId As Integer _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.MasterCustomerId
            Get
                Return CInt(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As Integer _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.SubCustomerId
            Get
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property OrderNumber As String _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.OrderNumber
            Get
                Return CStr(Getter("OrderNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property Duration As Decimal _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.Duration
            Get
                Return CDec(Getter("Duration"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("Duration", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields below are read-only here and have no setter.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.AddedOn
            Get
                ' CDate turns Nothing into the default Date value rather than throwing.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields; this class never changes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long _
        Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable Property ErrorCode As Core.ICode _
        Implements API.ApplicationInfo.IApplicationBroadcastCommunicationDetail.ErrorCode
            Get
                Return CType(Getter("ErrorCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("ErrorCode", Value)
            End Set
        End Property
        Public Property ErrorCodeString As String
            Get
                ' Same string pattern as the other code fields: True as the second Getter
                ' argument, then CStr.
                Return CStr(Getter("ErrorCode", True))
            End Get
            Set(value As String)
                ' Resolves the text against the List of the current ErrorCode, so it fails with
                ' NullReferenceException while ErrorCode is Nothing.
                Me.ErrorCode = ErrorCode.List(value).ToCodeObject
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Shared, so it needs no instance. App.GetAPITypeForInterface supplies the type registered
        ''' for the interface, and App.TypeCache returns only its properties marked Bindable(True).
        ''' Sort puts the listed names first in array order and the rest after them by name. For
        ''' example, ApplicationBroadcastCommunicationDetailSeq comes first and ErrorCode
        ''' eighteenth. The string properties are not in the array and are not interface members, so
        ''' binding code built from this collection shows codes, not their string forms.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationBroadcastCommunicationDetail)),
                                               New Attribute() {
                                               New ComponentModel.BindableAttribute(True)
                                           }) _
                        .Sort({"ApplicationBroadcastCommunicationDetailSeq",
                               "ApplicationBroadcastCommunicationId",
                               "DestinationAddress",
                               "CommunicationType",
                               "DeliveryStatusCode",
                               "MarketingMailDetailId",
                               "NumberOfAttempts",
                               "ProspectId",
                               "MasterCustomerId",
                               "SubCustomerId",
                               "OrderNumber",
                               "Duration",
                               "AddedBy",
                               "AddedOn",
                               "ChangedBy",
                               "ChangedOn",
                               "ConcurrencyId",
                               "ErrorCode"})
        End Function

#End Region

    End Class

End Namespace
