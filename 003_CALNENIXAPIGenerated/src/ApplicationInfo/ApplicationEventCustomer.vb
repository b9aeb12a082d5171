Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

#Region " ApplicationEventCustomer "

Namespace ApplicationInfo
<Serializable(), _
Description("Application Event Customer")> _
Public Class ApplicationEventCustomer
    Inherits BusinessObject
    Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer

#Region " Constructors "

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' This constructor passes no DataRow, so the object starts without row data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

        ' This constructor builds the object from an existing DataRow belonging to the container.
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Code "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns the type of the strongly-typed collection for this object.
    ''' </summary>
    ''' <value>
    '''   Required by framework code used in the StrongType() function. This value
    '''   is normally only used by public collection types during deserialization 
    '''   and by internal framework code. Strongly-typed collections are ordinarily
    '''   declared within a business object and need no additional type information.
    ''' </value>
    ''' <returns>
    ''' Type
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' This must name the collection class in this namespace, or code that rebuilds the
            ' typed collection from ContainerType gets the wrong type.
            Return GetType(ApplicationEventCustomers)
        End Get
    End Property

#End Region

#Region " Properties "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the Customer ID, which serves as the object's primary
    ''' key value.
    ''' </summary>
    ''' <value>
    ''' String value
    ''' </value>
    ''' <returns>
    ''' String value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the customer ID."), _
     Bindable(True), _
     Caption("Customer ID"), _
     DBColumn("MASTER_CUSTOMER_ID")> _
    Public Overridable Property MasterCustomerId() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.MasterCustomerId
        Get
            ' Values are stored by property name. The string passed to Getter and Setter must
            ' match the Name in the collection's schema exactly.
            Return CType(MyBase.Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("MasterCustomerId", Value)
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the variable-length sub-customer number.
    ''' </summary>
    ''' <value>
    ''' Integer value
    ''' </value>
    ''' <returns>
    ''' Integer value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the subcustomer ID."), _
     Bindable(True), _
     Caption("Sub ID"), _
     DBColumn("SUB_CUSTOMER_ID")> _
    Public Overridable Property SubCustomerId() As Integer Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.SubCustomerId
        Get
            ' If the getter returns Nothing, CType yields 0, so an unset value cannot be told
            ' apart from sub ID 0.
            Return CType(MyBase.Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            MyBase.Setter("SubCustomerId", Value)
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the Organization ID, which serves as the object's primary
    ''' key value.
    ''' </summary>
    ''' <value>
    ''' String value
    ''' </value>
    ''' <returns>
    ''' String value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the organization ID."), _
     Bindable(True), _
     Caption("Organization"), _
     DBColumn("ORG_ID")> _
    Public Overridable Property OrganizationId() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.OrganizationId
        Get
            Return CType(MyBase.Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("OrganizationId", Value)
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the Org Unit ID. 
    ''' </summary>
    ''' <value>
    ''' String value
    ''' </value>
    ''' <returns>
    ''' String value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the Org Unit ID."), _
     Bindable(True), _
     Caption("Org Unit"), _
     DBColumn("ORG_UNIT_ID")> _
    Public Overridable Property OrganizationUnitId() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.OrganizationUnitId
        Get
            Return CType(MyBase.Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the Subsystem that recorded the event.
    ''' </summary>
    ''' <value>
    ''' String value
    ''' </value>
    ''' <returns>
    ''' String value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the subsystem."), _
     Bindable(True), _
     Caption("Subsystem"), _
     DBColumn("SUBSYSTEM")> _
    Public Overridable Property Subsystem() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.Subsystem
        Get
            Return CType(MyBase.Getter("Subsystem"), String)
        End Get
        Set(ByVal Value As String)
            MyBase.Setter("Subsystem", Value)
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the ICode interface of the EventCode.
    ''' </summary>
    ''' <value>
    ''' AppCodes of the APP subsystem and EVENT type.
    ''' </value>
    ''' <returns>
    ''' ICode object.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This code property displays the Event code."), _
    Bindable(True), _
    Caption("Event"), _
    DBColumn("EVENT_CODE")> _
    Public Overridable Property EventCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.EventCode
        Get
            ' This returns an ICode object, not a string. Use EventCodeString for the code text.
            Return Getter("EventCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("EventCode", Value)
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides read-write access to the string representation of EventCode 
    '''   AppCode object.
    ''' </summary>
    ''' <value>
    '''   The Code member of the default AppCode type List matching the passed in 
    '''   value, if the use case DoesNotNeedValuesInList flag for this property 
    '''   instance is set to False. If this flag is set to True (as may be true for 
    '''   collection filtering properties), the Code may not exist in the attached 
    '''   List.
    ''' </value>
    ''' <returns>
    '''   The Code member of the default AppCode type List matching the underlying 
    '''   EventCode AppCode object, if the use case DoesNotNeedValuesInList flag 
    '''   for this property instance is set to False. If this flag is set to True 
    '''   (as may be true for collection filtering properties), the Code member
    '''   of the underlying target AppCode object instance is returned.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Bindable(True)> _
    Public Property EventCodeString() As String
        Get
            ' The True argument asks Getter for the code text rather than the code object.
            Return CType(MyBase.Getter("EventCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The current EventCode is read to reach its list. The setter therefore relies on
            ' EventCode already holding a code object, and on Value being an entry in that list.
            EventCode = EventCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the ID of the user that initially added this record.
    ''' </summary>
    ''' <value>
    ''' String value
    ''' </value>
    ''' <returns>
    ''' String value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the name of the person who added the record."), _
     Bindable(True), _
     Caption("Added by"), _
     DBColumn("ADDOPER")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.AddedBy
        Get
            Return CType(MyBase.Getter("AddedBy"), String)
        End Get
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Provides access to the date this record was added.
    ''' </summary>
    ''' <value>
    ''' DateTime value
    ''' </value>
    ''' <returns>
    ''' DateTime value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This value property displays the date the record was added."), _
     Bindable(True), _
     Caption("Added on"), _
     DBColumn("ADDDATE")> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements Global.CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.AddedOn
        Get
            ' If the getter returns Nothing, CType yields the default DateTime rather than
            ' failing.
            Return CType(MyBase.Getter("AddedOn"), DateTime)
        End Get
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Provides access to the customer associated with this object.
    ''' </summary>
    ''' <value>
    '''   CALNENIX.API.CustomerInfo.ICustomer member interface
    '''   </value>
    ''' <returns>
    '''   CALNENIX.API.CustomerInfo.ICustomer type
    '''   </returns>
    ''' <remarks>
    '''   This list property corresponds to the CALNENIX.API.CustomerInfo.ICustomers member interface.
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    <Description("This list property displays the customer information."), _
     Bindable(True), _
     Caption("CustomerInfo")> _
    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ApplicationInfo.IApplicationEventCustomer.CustomerInfo
        Get
            ' The customer is resolved through the schema relationship on MasterCustomerId and
            ' SubCustomerId. It holds zero or one customer.
            Return Getter("CustomerInfo")
        End Get
    End Property

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a collection of PropertyDescriptor objects describing this object's
    ''' properties.
    ''' </summary>
    ''' <returns>
    ''' PropertyDescriptorCollection object
    ''' </returns>
    ''' <remarks>
    ''' Calls App.TypeCache.GetProperties()
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection


        ' The upper bound is 7, so the array holds 8 names, indexes 0 to 7. Adding a column means
        ' raising this bound.
        Dim columnNames(7) As String
        Dim bindingAttr(0) As Attribute

        columnNames(0) = "MasterCustomerId"
        columnNames(1) = "SubCustomerId"
        columnNames(2) = "OrganizationId"
        columnNames(3) = "OrganizationUnitId"
        columnNames(4) = "Subsystem"
        columnNames(5) = "EventCode"
        columnNames(6) = "AddedBy"
        columnNames(7) = "AddedOn"

        ' Only properties marked Bindable(True) are returned. That includes EventCodeString and
        ' CustomerInfo, which are not in the name list.
        bindingAttr(0) = New BindableAttribute(True)

        PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventCustomer)), bindingAttr)
        ' Sort puts the eight listed names first in the order given. Any other returned properties
        ' follow in name order.
        Return PropertyDescriptors.Sort(columnNames)

    End Function

#End Region

End Class

End Namespace

#End Region
