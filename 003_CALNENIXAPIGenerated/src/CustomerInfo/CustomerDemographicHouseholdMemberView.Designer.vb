Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace CustomerInfo
    ''' <summary>
    ''' An instance of this class represents a single Customer Demographic Household Member View business object.
    ''' </summary>
    <Serializable> _
    <Description("Customer Demographic Household Member View")> _
    Public Class CustomerDemographicHouseholdMemberView
        Inherits BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of 'CustomerDemographicHouseholdMemberView' with a reference to the container object.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of 'CustomerDemographicHouseholdMemberView' with a reference to the container object.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructor which initializes the Instance using the provided Schema
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Allows to initialize Class from Serialized state
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CustomerDemographicHouseholdMemberViewList)
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of CustomerHouseholdMemberId
        ''' </summary>
        <Description("Customer Household Member Id")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.CustomerHouseholdMemberId
            Get
                Return CLng(Getter("CustomerHouseholdMemberId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of CustomerHouseholdId
        ''' </summary>
        <Description("Customer Household Id")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.CustomerHouseholdId
            Get
                Return CStr(Getter("CustomerHouseholdId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of LastFirstName
        ''' </summary>
        <Description("Last First Name")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.LastFirstName
            Get
                Return CStr(Getter("LastFirstName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of MasterCustomerId
        ''' </summary>
        <Description("Master Customer Id")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of SubCustomerId
        ''' </summary>
        <Description("Sub Customer Id")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.SubCustomerId
            Get
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of DemographicCode
        ''' </summary>
        <Description("Demographic")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property DemographicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.DemographicCode
            Get
                Return DirectCast(Getter("DemographicCode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the string value for the DemographicCode, using default formatting
        ''' </summary>
        <Browsable(False)> _
        <Bindable(False)> _
        Public ReadOnly Property DemographicCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.DemographicCodeString
            Get
                Return CStr(Getter("DemographicCode", True))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of DemographicSubcode
        ''' </summary>
        <Description("Demographic Subcode")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property DemographicSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.DemographicSubcode
            Get
                Return DirectCast(Getter("DemographicSubcode"), CALNENIX.API.Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the string value for the DemographicSubcode, using default formatting
        ''' </summary>
        <Browsable(False)> _
        <Bindable(False)> _
        Public ReadOnly Property DemographicSubcodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.DemographicSubcodeString
            Get
                Return CStr(Getter("DemographicSubcode", True))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of UserD1
        ''' </summary>
        <Description("User D1")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property UserD1() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.UserD1
            Get
                Return CDate(Getter("UserD1"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of UserD2
        ''' </summary>
        <Description("User D2")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property UserD2() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.UserD2
            Get
                Return CDate(Getter("UserD2"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of UserN1
        ''' </summary>
        <Description("User N1")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property UserN1() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.UserN1
            Get
                Return CDec(Getter("UserN1"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of Comments
        ''' </summary>
        <Description("Comments")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the value of CustomerDemographicId
        ''' </summary>
        <Description("")> _
        <Bindable(True)> _
        Public Overridable ReadOnly Property CustomerDemographicId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView.CustomerDemographicId
            Get
                Return CLng(Getter("CustomerDemographicId"))
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim filteredProperties() As Attribute = {New BindableAttribute(True)}
            Dim propertyNameArray(11) As String
            propertyNameArray(0) = "CustomerHouseholdMemberId"
            propertyNameArray(1) = "CustomerHouseholdId"
            propertyNameArray(2) = "LastFirstName"
            propertyNameArray(3) = "MasterCustomerId"
            propertyNameArray(4) = "SubCustomerId"
            propertyNameArray(5) = "DemographicCode"
            propertyNameArray(6) = "DemographicSubcode"
            propertyNameArray(7) = "UserD1"
            propertyNameArray(8) = "UserD2"
            propertyNameArray(9) = "UserN1"
            propertyNameArray(10) = "Comments"
            propertyNameArray(11) = "CustomerDemographicId"
            Dim propertySet As PropertyDescriptorCollection
            propertySet = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberView)), filteredProperties)
            Return propertySet.Sort(propertyNameArray)
        End Function

    End Class

End Namespace
