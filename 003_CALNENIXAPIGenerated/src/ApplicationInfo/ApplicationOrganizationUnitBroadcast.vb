' Wraps one row of an organization unit's broadcast settings as a business object whose properties
' all read and write through the base class's named Getter and Setter. The values are therefore
' held by BusinessObject, not in fields here. ContainerType links each instance to the
' ApplicationOrganizationUnitBroadcasts collection class. The shared PropertyDescriptors method
' gives data binding a bindable property list in a fixed order. FaxCoverSheetCode has a String
' companion that turns text into a code object through the current code's list.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Namespace ApplicationInfo

''' <summary>
''' Serializable works together with the SerializationInfo constructor further down, which the
''' runtime calls to rebuild an instance during deserialization.
''' </summary>
<Serializable()> _
<Description("Application Organization Unit Broadcast")> _
Public Class ApplicationOrganizationUnitBroadcast
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IApplicationOrganizationUnitBroadcast


#Region " Constructors(s) "
    Public Sub New()

        MyBase.New()

    End Sub
    ''' <summary>
    ''' Attaches the object to a collection with no backing DataRow by passing Nothing, so both
    ''' collection cases go through the same two-argument base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container, Nothing)

    End Sub
    ''' <summary>
    ''' Use this when the values already exist in a DataRow, such as one loaded by the owning
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

        MyBase.New(Container, Row)

    End Sub
    Public Sub New(Schema As ISchema)

        MyBase.New(Schema)

    End Sub

#End Region

#Region " Serialization "

    ''' <summary>
    ''' The runtime calls this deserialization constructor, and the base class restores the stored
    ''' values from info. Removing it would stop the Serializable attribute from round-tripping this
    ''' type.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Type Descriptor Methods "

    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' This must name the collection class that holds this type, so renaming or replacing
            ' ApplicationOrganizationUnitBroadcasts means changing it here.
            Return GetType(ApplicationOrganizationUnitBroadcasts)
        End Get
    End Property

#End Region

#Region " Property Attribute Descriptors "

    Public Overridable Overloads Property OrganizationId() As String
        Get
            ' Getter returns an untyped value that VB converts implicitly to the declared property
            ' type, so each typed property below relies on the stored value converting to that
            ' type.
            Return MyBase.Getter("OrganizationId")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("OrganizationId", Value)
        End Set
    End Property
    Public Overridable Overloads Property OrganizationUnitId() As String
        Get
            Return MyBase.Getter("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("OrganizationUnitId", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastEmailFlag() As Boolean
        Get
            Return MyBase.Getter("BroadcastEmailFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("BroadcastEmailFlag", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastFaxFlag() As Boolean
        Get
            Return MyBase.Getter("BroadcastFaxFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("BroadcastFaxFlag", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastVoiceFlag() As Boolean
        Get
            Return MyBase.Getter("BroadcastVoiceFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("BroadcastVoiceFlag", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastForProcessFlag() As Boolean
        Get
            Return MyBase.Getter("BroadcastForProcessFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("BroadcastForProcessFlag", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastForNotifyFlag() As Boolean
        Get
            Return MyBase.Getter("BroadcastForNotifyFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("BroadcastForNotifyFlag", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastForOnlineFlag() As Boolean
        Get
            Return MyBase.Getter("BroadcastForOnlineFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("BroadcastForOnlineFlag", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastUserId() As String
        Get
            Return MyBase.Getter("BroadcastUserId")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("BroadcastUserId", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastPassword() As String
        Get
            Return MyBase.Getter("BroadcastPassword")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("BroadcastPassword", Value)
        End Set
    End Property
    Public Overridable Overloads Property BroadcastBillingCode() As String
        Get
            Return MyBase.Getter("BroadcastBillingCode")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("BroadcastBillingCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Only this property and FaxGlobalHeader name an interface member in an explicit Implements
    ''' clause.
    ''' </summary>
    Public Overridable Overloads Property FaxCoverSheet() As String Implements API.ApplicationInfo.IApplicationOrganizationUnitBroadcast.FaxCoverSheet
        Get
            Return MyBase.Getter("FaxCoverSheet")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("FaxCoverSheet", Value)
        End Set
    End Property
    Public Overridable Overloads Property FaxCoverSheetCode() As ICode
        Get
            ' DirectCast adds no conversion, so the stored value must already be an ICode or
            ' Nothing, or an InvalidCastException follows.
            Return DirectCast(MyBase.Getter("FaxCoverSheetCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            MyBase.Setter("FaxCoverSheetCode", Value)
        End Set
    End Property
    Public Property FaxCoverSheetCodeString() As String
        Get
            ' Reads the same FaxCoverSheetCode field through the Getter overload with a True flag,
            ' so this text and the ICode property share one stored value.
            Return MyBase.Getter("FaxCoverSheetCode", True)
        End Get
        Set(ByVal Value As String)
            ' Looks up the text in the list owned by the current code and stores the result
            ' through the ICode property. FaxCoverSheetCode must therefore already hold a code
            ' object before this setter runs, or the List call fails.
            Me.FaxCoverSheetCode = Me.FaxCoverSheetCode.List(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Overloads Property FaxGlobalHeader() As String Implements API.ApplicationInfo.IApplicationOrganizationUnitBroadcast.FaxGlobalHeader
        Get
            Return MyBase.Getter("FaxGlobalHeader")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("FaxGlobalHeader", Value)
        End Set
    End Property
    Public Overridable Overloads Property FaxCoverSheetFields() As String
        Get
            Return MyBase.Getter("FaxCoverSheetFields")
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("FaxCoverSheetFields", Value)
        End Set
    End Property
    Public Overridable Overloads Property FaxCoverSheetFlag() As Boolean
        Get
            Return MyBase.Getter("FaxCoverSheetFlag")
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Setter("FaxCoverSheetFlag", Value)
        End Set
    End Property
    ''' <summary>
    ''' The audit and concurrency properties from here on have no setters, so their values can come
    ''' only from data the base class already holds.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return MyBase.Getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date
        Get
            Return MyBase.Getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return MyBase.Getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date
        Get
            Return MyBase.Getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId() As Long
        Get
            Return MyBase.Getter("ConcurrencyId")
        End Get
    End Property
    Public Overridable ReadOnly Property BroadcastCommunications() As IApplicationBroadcastCommunications
        Get
            ' The related communications collection is exposed only for reading, and callers work
            ' with the returned collection instead of replacing it.
            Return MyBase.Getter("BroadcastCommunications")
        End Get
    End Property

#End Region

#Region " Public Shared Methods "

    ''' <summary>
    ''' Returns a collection of PropertyDescriptors for Type Information
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Only properties marked Bindable(True) are kept, so a property without that attribute is
        ' left out of the returned list.
        Dim attrs() As Attribute = New Attribute() {New BindableAttribute(True)}
        ' PropertyDescriptorCollection.Sort puts the named properties first, in this order, and
        ' sorts any remaining properties alphabetically after them. FaxCoverSheetCodeString and
        ' BroadcastCommunications are not listed here, so if they pass the Bindable filter they go
        ' at the end.
        Dim Sort As String() = {"OrganizationId", "OrganizationUnitId", "BroadcastEmailFlag", "BroadcastFaxFlag", "BroadcastVoiceFlag", "BroadcastForProcessFlag", "BroadcastForNotifyFlag", "BroadcastForOnlineFlag", "BroadcastUserId", "BroadcastPassword", "BroadcastBillingCode", "FaxCoverSheet", "FaxCoverSheetCode", "FaxGlobalHeader", "FaxCoverSheetFields", "FaxCoverSheetFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
        ' Descriptors come from the type that App resolves for the interface, not directly from
        ' this class. Shadows hides the base shared method, so a call through the base type gets
        ' the base list instead.
        PropertyDescriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitBroadcast)), attrs).Sort(Sort)

    End Function

#End Region

End Class
End Namespace
