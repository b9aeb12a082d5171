' Wraps one business-intelligence run-control record as a business object: every property reads or
' writes a named field through the base class's Getter and Setter, so how values are held is
' decided by BusinessObject. RunStatus and FullRefreshInterval are exposed both as ICode objects
' and as text. The text setters look the string up in the current code's List and turn the match
' back into a code with ToCodeObject. ContainerType links the record to the
' BusinessIntelligenceRunControls collection, and the shared PropertyDescriptors function lists
' the bindable properties in a fixed order.
Imports CALNENIX.API.Core

Namespace BusinessIntelligenceSystemInfo
<Serializable(), ComponentModel.Description("Business Intelligence System Run Control")> _
Public Class BusinessIntelligenceRunControl
    Inherits BusinessObject
    Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl

#Region " Constructors & Dispose "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing for the row, so the base class is given a container but no DataRow to
        ' read fields from.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Binds the object to an existing DataRow inside the given container.
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization constructor; with the Serializable attribute, this signature lets the
        ' runtime rebuild the object through the base class's matching constructor.
        MyBase.New(info, context)
    End Sub
#End Region

    Public Overrides ReadOnly Property ContainerType() As Type Implements Core.IBusinessObject.ContainerType
        Get
            ' Reports the collection type that holds these objects, so code working through
            ' IBusinessObject can find the container without knowing this class.
            Return GetType(BusinessIntelligenceRunControls)
        End Get
    End Property

#Region " Properties "
    ''' <summary>
    ''' Has no setter, so the key can only come from the stored field and never from callers of this
    ''' class.
    ''' </summary>
    Public Overridable ReadOnly Property ControlKey() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.ControlKey
        Get
            Return CType(Getter("ControlKey"), Long)
        End Get
    End Property

    Public Overridable Property LastRefresh() As DateTime Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.LastRefresh
        Get
            Return CType(Getter("LastRefresh"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("LastRefresh", Value)
        End Set
    End Property

    Public Overridable Property CurrentDate() As DateTime Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.CurrentDate
        Get
            Return CType(Getter("CurrentDate"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("CurrentDate", Value)
        End Set
    End Property

    Public Overridable Property RunStatus() As Core.ICode Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.RunStatus
        Get
            Return CType(Getter("RunStatus"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("RunStatus", Value)
        End Set
    End Property

    Public Property RunStatusString() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.RunStatusString
        Get
            ' Reads the same RunStatus field as the ICode property, but through Getter's
            ' two-argument form with True, and converts the result with CStr.
            Return CStr(Getter("RunStatus", True))
        End Get
        Set(ByVal Value As String)
            ' The current RunStatus must already hold a code object, because its List is what
            ' resolves the text into the new code.
            RunStatus = RunStatus.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    Public Overridable Property NextFullRefresh() As DateTime Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.NextFullRefresh
        Get
            Return CType(Getter("NextFullRefresh"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("NextFullRefresh", Value)
        End Set
    End Property

    Public Overridable Property FullRefreshInterval() As Core.ICode Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.FullRefreshInterval
        Get
            Return CType(Getter("FullRefreshInterval"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("FullRefreshInterval", Value)
        End Set
    End Property

    Public Property FullRefreshIntervalString() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.FullRefreshIntervalString
        Get
            Return CStr(Getter("FullRefreshInterval", True))
        End Get
        Set(ByVal Value As String)
            ' Same pattern as RunStatusString: the existing FullRefreshInterval code's List maps
            ' the string to the code that gets stored.
            FullRefreshInterval = FullRefreshInterval.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The Added and Changed audit fields and ConcurrencyId are read-only here and are exposed only
    ''' through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

#End Region

#Region " Property Descriptors "
    ''' <summary>
    ''' Returns a collection of property descriptors for this business object
    ''' </summary>
    ''' <returns>The property descriptor collection</returns>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim props As ComponentModel.PropertyDescriptorCollection
        'We need to send this as a BindableAttribute because otherwise it will never get sent to client.
        Dim attribs(0) As Attribute
        ' The twelve names, at indices 0 to 11, give the display order for the stored fields.
        ' RunStatusString and FullRefreshIntervalString are left out of this list.
        Dim sortOrder(11) As String
        sortOrder(0) = "ControlKey"
        sortOrder(1) = "LastRefresh"
        sortOrder(2) = "CurrentDate"
        sortOrder(3) = "RunStatus"
        sortOrder(4) = "Comments"
        sortOrder(5) = "NextFullRefresh"
        sortOrder(6) = "FullRefreshInterval"
        sortOrder(7) = "AddedBy"
        sortOrder(8) = "AddedOn"
        sortOrder(9) = "ChangedBy"
        sortOrder(10) = "ChangedOn"
        sortOrder(11) = "ConcurrencyId"

        attribs(0) = New ComponentModel.BindableAttribute(True)
        ' Resolves the concrete API type behind the interface through App, then asks TypeCache for
        ' its properties, passing the Bindable(True) attribute.
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceRunControl)), attribs)
        ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
        ' first in this order, followed by any others in the default sort.
        Return props.Sort(sortOrder)
    End Function
#End Region

End Class

End Namespace
