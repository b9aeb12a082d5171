Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo
''' <summary>Meeting Parent Product Track</summary>
<System.Serializable> _
<System.ComponentModel.Description("Meeting Parent Product Track")> _
Public Class MeetingParentProductTrack
    Inherits BusinessObject
    Implements IMeetingParentProductTrack

#Region "Constructors"
    ''' <summary>Default Constructor.  Use when creating a new Object within a Parent Collection</summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>Use when creating a new object outside of a Collection.  It will be added to the Collection upon Save.</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' With no DataRow the object starts unloaded and joins Container on Save.
        MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>Use when creating an object from a Data Row, such as when getting a collection</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>Use when creating an New object for an Interface based Collection</summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>Deserialization Constructor</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>Gets the Concrete collection class for this object</summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' The base class uses this type for the collection that holds the object.
            Return GetType(MeetingParentProductTracks)
        End Get
    End Property

#Region "MeetingParentProductTrack Properties"
    ''' <summary>Product Id</summary>
    Public Overridable Property ProductId() As Long Implements IMeetingParentProductTrack.ProductId
        Get
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

    ''' <summary>Track Session Code</summary>
    Public Overridable Property SessionTrackCode() As ICode Implements IMeetingParentProductTrack.SessionTrackCode
        Get
            Return CType(Getter("SessionTrackCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("SessionTrackCode", Value)
        End Set
    End Property
    ''' <summary>Gets or Sets the code value of SessionTrackCode as a String</summary>
    Public Property SessionTrackCodeString() As String Implements IMeetingParentProductTrack.SessionTrackCodeString
        Get
            ' Passing True makes Getter return the code's value as a String instead of the ICode
            ' object.
            Return CType(Getter("SessionTrackCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The string goes through the current SessionTrackCode's List to become a code object.
            ' It is then assigned through the typed property so the same Setter runs.
            SessionTrackCode = SessionTrackCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>Session Summary</summary>
    Public Overridable Property SessionSummary() As String Implements IMeetingParentProductTrack.SessionSummary
        Get
            Return CType(Getter("SessionSummary"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SessionSummary", Value)
        End Set
    End Property

    ''' <summary>Record Added By: User Name or external system identifier</summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IMeetingParentProductTrack.AddedBy
        Get
            ' The audit fields have no setters, so their values only come from the stored record.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    ''' <summary>Record Added On: Date added to database</summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IMeetingParentProductTrack.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property
    ''' <summary>Record Changed By: User Name or external system identifier</summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IMeetingParentProductTrack.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    ''' <summary>Record Changed On: Date last changed</summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IMeetingParentProductTrack.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property
    ''' <summary>Record Concurrency ID: Internally maintained value used to ensure record has not been updated on multiple devices.</summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMeetingParentProductTrack.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property
#End Region

#Region "MeetingParentProductTrack Reverse Pointers"
    ''' <summary>SessionTracks Reverse Pointer Property</summary>
    Public Overridable ReadOnly Property SessionTracks() As IMeetingSessionProductTracks Implements IMeetingParentProductTrack.SessionTracks
        Get
            Return CType(Getter("SessionTracks"), IMeetingSessionProductTracks)
        End Get
    End Property
#End Region

#Region "Property Descriptors"
    ''' <summary>
    ''' Shadows hides the base shared function, so only a call made through this class reaches this
    ''' list.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Dim s(7) makes eight slots, 0 through 7, one for each name assigned below. Adding a
        ' property means raising this bound along with the new name.
        Dim s(7) As String
        Dim a(0) As Attribute
        s(0) = "ProductId"
        s(1) = "SessionTrackCode"
        s(2) = "SessionSummary"
        s(3) = "AddedBy"
        s(4) = "AddedOn"
        s(5) = "ChangedBy"
        s(6) = "ChangedOn"
        s(7) = "ConcurrencyId"
        a(0) = New System.ComponentModel.BindableAttribute(True)
        Dim intPDC As System.ComponentModel.PropertyDescriptorCollection
        ' Only properties marked Bindable(True) are returned. They are read from the API type
        ' mapped to IMeetingParentProductTrack rather than from this class.
        intPDC = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IMeetingParentProductTrack)), a)
        ' The names in s come first, in this order. SessionTracks is not listed, so its place in
        ' the result is left to Sort.
        Return intPDC.Sort(s)
    End Function
#End Region

End Class
End Namespace
