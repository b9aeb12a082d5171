' Exposes one row of customer household system activity as a read-only business object and
' supplies the ordered property list used when binding it. Each property reads one named field
' through the inherited Getter, so the row or schema given to a constructor is the only source of
' values. The three coded fields each have two properties over the same field: one typed as ICode
' and one as a String that passes True to Getter. ContainerType ties each item to its list class.
' The shared PropertyDescriptors function fixes the order in which the fields are presented.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Reflection

Namespace CustomerInfo
''' <summary>
''' Every property is ReadOnly and none has a setter, so callers cannot change an activity record
''' through this class.
''' </summary>
<Serializable(), Description("Customer Household System Activity View")>
Public Class CustomerHouseholdSystemActivityView
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView

    '<Editor Methods>
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Nothing is cast to DataRow so that the call binds to the base constructor taking a container
    ''' and a row, and the item starts with no row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ' for serialization services
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This constructor signature is the one .NET serialization uses to rebuild an instance
        ' from stored SerializationInfo.
        MyBase.New(info, context)
    End Sub

#End Region
#Region "Conditional compilation control properties"
#End Region
#Region "Conditional Compilation Methods"
#End Region

    ''' <summary>
    ''' Names the collection class that holds these items, so the framework can tie a single
    ''' activity record to CustomerHouseholdSystemActivityViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerHouseholdSystemActivityViewList)
        End Get
    End Property

#Region "Property Accessors"
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
    End Property

    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property SubCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.CustomerHouseholdId
        Get
            Return Getter("CustomerHouseholdId")
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerActivityId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.CustomerActivityId
        Get
            Return Getter("CustomerActivityId")
        End Get
    End Property

    Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.LastFirstName
        Get
            Return Getter("LastFirstName")
        End Get
    End Property

    ''' <summary>
    ''' The value from Getter is returned as a DateTime, so it is converted to that type on the way
    ''' out.
    ''' </summary>
    Public Overridable ReadOnly Property ActivityDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivityDate
        Get
            Return Getter("ActivityDate")
        End Get
    End Property

    Public Overridable ReadOnly Property ActivityCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivityCode
        Get
            Return Getter("ActivityCode")
        End Get
    End Property

    ''' <summary>
    ''' Reads the same ActivityCode field as the property above, but asks for the string value to get
    ''' a string instead of the ICode object.
    ''' </summary>
    Public ReadOnly Property ActivityCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivityCodeString
        Get
            Return Getter("ActivityCode", True)
        End Get
    End Property


    Public Overridable ReadOnly Property ActivitySubcode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivitySubcode
        Get
            Return Getter("ActivitySubcode")
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as ActivityCodeString: it reads the ActivitySubcode field with
    ''' True to get the string form.
    ''' </summary>
    Public ReadOnly Property ActivitySubcodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivitySubcodeString
        Get
            Return Getter("ActivitySubcode", True)
        End Get
    End Property


    Public Overridable ReadOnly Property ActivityText() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivityText
        Get
            Return Getter("ActivityText")
        End Get
    End Property

    Public Overridable ReadOnly Property ShipToFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ShipToFlag
        Get
            Return Getter("ShipToFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property BillToFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.BillToFlag
        Get
            Return Getter("BillToFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property Subsystem() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.Subsystem
        Get
            Return Getter("Subsystem")
        End Get
    End Property

    ''' <summary>
    ''' This is the string form of the Subsystem field, read the same way as the other String
    ''' variants.
    ''' </summary>
    Public ReadOnly Property SubsystemString() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.SubsystemString
        Get
            Return Getter("Subsystem", True)
        End Get
    End Property


    Public Overridable ReadOnly Property ActivityMessageId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.ActivityMessageId
        Get
            Return Getter("ActivityMessageId")
        End Get
    End Property
    Public Overridable ReadOnly Property NTSSentMessageUniqueID() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.NTSSentMessageUniqueID
        Get
            Return Getter("NTSSentMessageUniqueID")
        End Get
    End Property
    ''' <summary>
    ''' This property returns a related notification message object, not a plain value, and it is
    ''' not named in the ordering list of PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property NotificationSentMessage() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.NotificationSentMessage
        Get
            Return Getter("NotificationSentMessage")
        End Get
    End Property
    Public Overridable ReadOnly Property MKT800EmailMessageCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.MKT800EmailMessageCode
        Get
            Return Getter("MKT800EmailMessageCode")
        End Get
    End Property
    Public Overridable ReadOnly Property KeyCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView.KeyCode
        Get
            Return Getter("KeyCode")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Shadows hides the base class's shared function of the same name, so calls through this class
    ''' use this field order. With PropertyDescriptorCollection.Sort(String()), the named properties
    ''' come first in the array's order and any others, such as the String variants and
    ''' NotificationSentMessage, follow alphabetically.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim RetVal As PropertyDescriptorCollection
        ' VB array bounds are inclusive, so Properties(17) holds 18 names, indices 0 through 17,
        ' one for each entry filled below.
        Dim Properties(17) As String
        Dim Attributes(0) As Attribute


        Properties(0) = "OrganizationId"
        Properties(1) = "OrganizationUnitId"
        Properties(2) = "MasterCustomerId"
        Properties(3) = "SubCustomerId"
        Properties(4) = "CustomerHouseholdId"
        Properties(5) = "CustomerActivityId"
        Properties(6) = "LastFirstName"
        Properties(7) = "ActivityDate"
        Properties(8) = "ActivityCode"
        Properties(9) = "ActivitySubcode"
        Properties(10) = "ActivityText"
        Properties(11) = "ShipToFlag"
        Properties(12) = "BillToFlag"
        Properties(13) = "Subsystem"
        Properties(14) = "ActivityMessageId"
        Properties(15) = "NTSSentMessageUniqueID"
        Properties(16) = "MKT800EmailMessageCode"
        Properties(17) = "KeyCode"

        ' BindableAttribute(True) is the single attribute passed as the filter to
        ' App.TypeCache.GetProperties.
        Attributes(0) = New BindableAttribute(True)
        ' Descriptors are read from whatever type App maps to the interface, which need not be
        ' this class, since every property here is Overridable.
        RetVal = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityView)), Attributes)
        Return RetVal.Sort(Properties)

    End Function
End Class
End Namespace
