' Represents one commission entry on an order line as a business object whose every value is read
' and written by field name through the inherited Getter and Setter, so the property name, the
' string key passed to the base class and the entry in the sort list must stay identical. The
' class implements IOrderDetailCommission and reports OrderDetailCommissions as the collection
' type that holds it. Scalar fields, code fields, audit fields and related objects are all reached
' the same way. Two string companions wrap the code fields for display. A shared method builds the
' ordered set of bindable property descriptors a UI uses to lay out these fields.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Shared
Imports System.Runtime.Serialization
Imports CALNENIX.API.Utilities

Namespace OrderInfo
''' <summary>
''' Serializable works together with the constructor that takes SerializationInfo and
''' StreamingContext, which hands both to the base class so the fields survive serialization; the
''' Description text is the label a designer or grid shows for the type.
''' </summary>
<Serializable, System.ComponentModel.Description("Order Detail Commission")>
Public Class OrderDetailCommission
    Inherits BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderDetailCommission


#Region " Configuration "
    ''' <Summary>
    ''' Specifies the type of <see cref="BusinessObjectCollection"/> that can contain this business object.
    ''' </Summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' The base class reads this to know which collection type can contain this object, so
            ' the value must stay in step with the OrderDetailCommissions class.
            Return GetType(OrderDetailCommissions)
        End Get
    End Property

#End Region
#Region " Constructors "
    ''' <Summary>
    ''' This constructor is for pure default instances.
    ''' </Summary>
    Public Sub New()
        ' Passes nothing to the base class, so the object starts with no container, no row and no
        ' schema.
        MyBase.New()
    End Sub


    ''' <Summary>
    ''' This constructor is for empty instances, setting the container.
    ''' </Summary>
    ''' <Param name="Container">The collection containing this instance</Param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, which separates an empty instance that belongs to a container
        ' from the row-loaded form below that uses the same base constructor.
        MyBase.New(Container, Nothing)
    End Sub


    ''' <Summary>
    ''' This constructor is for instances loaded from existing data.
    ''' </Summary>
    ''' <Param name="Container">The collection containing this instance</Param>
    ''' <Param name="Row">The data row containing the data to load</Param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' The same base constructor as the container-only form, but with the row supplied, so
        ' field values come from Row rather than starting empty.
        MyBase.New(Container, Row)
    End Sub


    ''' <Summary>
    ''' This constructor is called by Sql2000 stored procedures that return instances.
    ''' </Summary>
    Public Sub New(ByVal Schema As ISchema)
        ' Hands the schema straight to the base class; this class adds no setup of its own for any
        ' constructor.
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the class using the serialized data.
    ''' </summary>
    ''' <param name="info">The serialized data</param>
    ''' <param name="context">The streaming context</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Needed for Serializable objects to be rebuilt; all restoring of field values is left to
        ' the base class.
        MyBase.New(info, context)
    End Sub

#End Region
#Region " Property Getters/Setters (readwrite) "
    ''' <summary>
    ''' Properties marked Browsable.Never are kept out of browsing by designers and grids, while the
    ''' Browsable.Always ones are shown; the pairing, not the property type, decides what a grid
    ''' displays.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property OrderDetailCommissionId() As Long Implements IOrderDetailCommission.OrderDetailCommissionId
        Get
            ' Getter returns an Object that CType narrows to Long; a Nothing result becomes 0
            ' because Visual Basic converts Nothing to the default of a value type.
            Return CType(Getter("OrderDetailCommissionId"), Long)
        End Get
        Set(ByVal Value As Long)
            ' The string key must match the one used by the getter, or the value is written under
            ' one name and read back from another.
            Setter("OrderDetailCommissionId", Value)
        End Set
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property OrganizationId() As String Implements IOrderDetailCommission.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property OrganizationUnitId() As String Implements IOrderDetailCommission.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property


    ''' <summary>
    ''' Order Number
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Always), System.ComponentModel.ReadOnly(True)> _
    Public Overridable Property OrderNumber() As String Implements IOrderDetailCommission.OrderNumber
        Get
            ' Shown in grids but marked ReadOnly(True), so a property grid will not edit it even
            ' though code can still call the setter.
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property


    ''' <summary>
    ''' Line Number
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Always), System.ComponentModel.ReadOnly(True)> _
    Public Overridable Property OrderLineNumber() As Decimal Implements IOrderDetailCommission.OrderLineNumber
        Get
            ' Narrowed to Decimal rather than an integer type, so any fractional line number
            ' passes through unchanged.
            Return CType(Getter("OrderLineNumber"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("OrderLineNumber", Value)
        End Set
    End Property


    ''' <summary>
    ''' ProductContractInfo.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property ProductContractId() As Long Implements IOrderDetailCommission.ProductContractId
        Get
            Return CType(Getter("ProductContractId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("ProductContractId", Value)
        End Set
    End Property


    ''' <summary>
    ''' Commission Type
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property CommissionTypeCode() As CALNENIX.API.Core.ICode Implements IOrderDetailCommission.CommissionTypeCode
        Get
            ' Returns the code object itself; the string form for display comes from the companion
            ' CommissionTypeCodeString property.
            Return CType(Getter("CommissionTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CommissionTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Used to set and get the name of the property for the UI when the ValueMember value is required.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Always), System.ComponentModel.ReadOnly(True), System.ComponentModel.DisplayName("Commission Type")> _
    Public Property CommissionTypeCodeString As String
        Get
            ' The extra True argument selects a second form of the stored code that is narrowed to
            ' String, which is what a grid binds to instead of the ICode object.
            Return CType(Getter("CommissionTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Looks Value up in the List of the code currently held and stores the code object
            ' that lookup yields, so CommissionTypeCode must already hold a code before this
            ' setter is used, or the List call has nothing to run on.
            Me.CommissionTypeCode = Me.CommissionTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property SalesForceAutomationSalesRepSubsystemId() As Long Implements IOrderDetailCommission.SalesForceAutomationSalesRepSubsystemId
        Get
            Return CType(Getter("SalesForceAutomationSalesRepSubsystemId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("SalesForceAutomationSalesRepSubsystemId", Value)
        End Set
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property SalesForceAutomationSalesTerritorySalesRepId() As Long Implements IOrderDetailCommission.SalesForceAutomationSalesTerritorySalesRepId
        Get
            Return CType(Getter("SalesForceAutomationSalesTerritorySalesRepId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("SalesForceAutomationSalesTerritorySalesRepId", Value)
        End Set
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property CommissionCustomerMasterCustomerId() As String Implements IOrderDetailCommission.CommissionCustomerMasterCustomerId
        Get
            Return CType(Getter("CommissionCustomerMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CommissionCustomerMasterCustomerId", Value)
        End Set
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property CommissionCustomerSubCustomerId() As Integer Implements IOrderDetailCommission.CommissionCustomerSubCustomerId
        Get
            ' Integer rather than Long, unlike the other identifiers in this class; a Nothing
            ' result converts to 0.
            Return CType(Getter("CommissionCustomerSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("CommissionCustomerSubCustomerId", Value)
        End Set
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property SalesRepSalesTerritory() As String Implements IOrderDetailCommission.SalesRepSalesTerritory
        Get
            Return CType(Getter("SalesRepSalesTerritory"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SalesRepSalesTerritory", Value)
        End Set
    End Property


    ''' <summary>
    ''' Sales Team
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Always), System.ComponentModel.ReadOnly(True), System.ComponentModel.DisplayName("Sales Team")> _
    Public Overridable Property SalesRepSalesTeam() As String Implements IOrderDetailCommission.SalesRepSalesTeam
        Get
            Return CType(Getter("SalesRepSalesTeam"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SalesRepSalesTeam", Value)
        End Set
    End Property


    ''' <summary>
    ''' Assigned To Ship To
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property AssignedToShipCustomerFlag() As Boolean Implements IOrderDetailCommission.AssignedToShipCustomerFlag
        Get
            ' Each of the three Assigned flags is narrowed to Boolean independently, so a Nothing
            ' result reads as False.
            Return CType(Getter("AssignedToShipCustomerFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("AssignedToShipCustomerFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Assigned To Bill To
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property AssignedToBillCustomerFlag() As Boolean Implements IOrderDetailCommission.AssignedToBillCustomerFlag
        Get
            Return CType(Getter("AssignedToBillCustomerFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("AssignedToBillCustomerFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Assigned To Product
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property AssignedToProductFlag() As Boolean Implements IOrderDetailCommission.AssignedToProductFlag
        Get
            Return CType(Getter("AssignedToProductFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("AssignedToProductFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' A decimal number indicating what percent of the commission each sales rep will receive.
    '''   Based on either proportionally amount or percent depending on order type.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property CommissionSplitPercent() As Decimal Implements IOrderDetailCommission.CommissionSplitPercent
        Get
            ' Stored and returned as given; nothing here checks its range or that the splits for a
            ' line add up to any total.
            Return CType(Getter("CommissionSplitPercent"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("CommissionSplitPercent", Value)
        End Set
    End Property


    ''' <summary>
    ''' Defines what method the calculation used in order to recieve the CommissionPercent.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property CommissionSplitCalcCode() As CALNENIX.API.Core.ICode Implements IOrderDetailCommission.CommissionSplitCalcCode
        Get
            ' Holds the code for how the split percent was reached; it is paired with
            ' CommissionSplitCalcCodeString for display.
            Return CType(Getter("CommissionSplitCalcCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CommissionSplitCalcCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Used to set and get the name of the property for the UI when the ValueMember value is required.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Always), System.ComponentModel.ReadOnly(True), System.ComponentModel.DisplayName("Split Percent Calc Code")> _
    Public Property CommissionSplitCalcCodeString As String
        Get
            ' Same pattern as CommissionTypeCodeString, with True selecting the string form of the
            ' stored code for the grid.
            Return CType(Getter("CommissionSplitCalcCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Resolves Value through the current code's own List before converting it with
            ' ToCodeObject, so a code must already be present for the setter to work.
            Me.CommissionSplitCalcCode = Me.CommissionSplitCalcCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Stores any comments from the user associated with this record.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property Comments() As String Implements IOrderDetailCommission.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property


    ''' <summary>
    ''' The audit properties from here through ConcurrencyId have getters only, so this class gives
    ''' callers no way to set them.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IOrderDetailCommission.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderDetailCommission.AddedOn
        Get
            ' Narrowed to Date; a Nothing result comes back as the default Date value rather than
            ' as Nothing.
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderDetailCommission.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderDetailCommission.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property


    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderDetailCommission.ConcurrencyId
        Get
            ' Read-only and listed last but one in the sort order, just before
            ' SalesForceAutomationSalesRepId.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Read-write and declared after the audit fields, matching its place as the last entry,
    ''' Sorts(24), in the descriptor order.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable Property SalesForceAutomationSalesRepId() As Long Implements IOrderDetailCommission.SalesForceAutomationSalesRepId
        Get
            Return CType(Getter("SalesForceAutomationSalesRepId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("SalesForceAutomationSalesRepId", Value)
        End Set
    End Property

#End Region
#Region " Property Getters/Setters (readonly) "
    ''' <summary>
    ''' The properties in this region expose related objects under their own keys and have no
    ''' setters, so they can only be read through Getter.
    ''' </summary>
    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property CommissionCustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderDetailCommission.CommissionCustomerInfo
        Get
            Return CType(Getter("CommissionCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property CommissionDetails As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetails Implements IOrderDetailCommission.CommissionDetails
        Get
            ' Cast to the IOrderDetailCommissionDetails interface, so callers see the detail set
            ' only through that contract.
            Return CType(Getter("CommissionDetails"), CALNENIX.API.OrderInfo.IOrderDetailCommissionDetails)
        End Get
    End Property

    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property OrderDetailInfo As CALNENIX.API.OrderInfo.IOrderDetail Implements IOrderDetailCommission.OrderDetailInfo
        Get
            Return CType(Getter("OrderDetailInfo"), CALNENIX.API.OrderInfo.IOrderDetail)
        End Get
    End Property

    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property OrderAdvertisingDetailInfo As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail Implements IOrderDetailCommission.OrderAdvertisingDetailInfo
        Get
            ' Returned as the IOrderAdvertisingDetail interface, read from the same Getter as the
            ' plain order detail above but under its own key.
            Return CType(Getter("OrderAdvertisingDetailInfo"), CALNENIX.API.OrderInfo.IOrderAdvertisingDetail)
        End Get
    End Property

    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property SalesRepCustomerInfo As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep Implements IOrderDetailCommission.SalesRepCustomerInfo
        Get
            Return CType(Getter("SalesRepCustomerInfo"), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
        End Get
    End Property

    <System.ComponentModel.Browsable(Browsable.Never)> _
    Public Overridable ReadOnly Property SalesTerritorySalesRepCustomerInfo As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep Implements IOrderDetailCommission.SalesTerritorySalesRepCustomerInfo
        Get
            ' Like the other related objects, the value the Getter returns is cast straight to the
            ' interface type.
            Return CType(Getter("SalesTerritorySalesRepCustomerInfo"), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep)
        End Get
    End Property

#End Region
#Region " PropertyDescriptors "

    ''' <Summary>
    ''' Returns a PropertyDescriptorCollection objects used to bind bindable objects to the UI.
    ''' </Summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' In Visual Basic the 24 is the upper bound, so the array has 25 slots, indexes 0 to 24,
        ' one for each read-write and audit property; the two CodeString properties and the
        ' related objects are not listed.
        Dim Sorts(24) As String
        ' A one-element array, since a single attribute is used to select properties.
        Dim Attr(0) As System.Attribute
        ' The order of these names is the order the sorted collection puts first, so moving a line
        ' here moves the field in any UI bound to the result.
        Sorts(0) = "OrderDetailCommissionId"
        Sorts(1) = "OrganizationId"
        Sorts(2) = "OrganizationUnitId"
        Sorts(3) = "OrderNumber"
        Sorts(4) = "OrderLineNumber"
        Sorts(5) = "ProductContractId"
        ' The sort uses the code property's name, not CommissionTypeCodeString, so the display
        ' companion receives no set place from this list.
        Sorts(6) = "CommissionTypeCode"
        Sorts(7) = "SalesForceAutomationSalesRepSubsystemId"
        Sorts(8) = "SalesForceAutomationSalesTerritorySalesRepId"
        Sorts(9) = "CommissionCustomerMasterCustomerId"
        Sorts(10) = "CommissionCustomerSubCustomerId"
        Sorts(11) = "SalesRepSalesTerritory"
        Sorts(12) = "SalesRepSalesTeam"
        Sorts(13) = "AssignedToShipCustomerFlag"
        Sorts(14) = "AssignedToBillCustomerFlag"
        Sorts(15) = "AssignedToProductFlag"
        Sorts(16) = "CommissionSplitPercent"
        ' As with the commission type, the order is given for the ICode property rather than its
        ' string companion.
        Sorts(17) = "CommissionSplitCalcCode"
        Sorts(18) = "Comments"
        Sorts(19) = "AddedBy"
        Sorts(20) = "AddedOn"
        Sorts(21) = "ChangedBy"
        Sorts(22) = "ChangedOn"
        Sorts(23) = "ConcurrencyId"
        Sorts(24) = "SalesForceAutomationSalesRepId"

        ' BindableAttribute(True) is the attribute handed to GetProperties, which is meant to
        ' limit the result to properties marked as bindable.
        Attr(0) = New System.ComponentModel.BindableAttribute(True)

        ' The type is resolved from the interface through App.GetAPITypeForInterface instead of
        ' being this class, so descriptors follow whatever concrete type is mapped to
        ' IOrderDetailCommission. PropertyDescriptorCollection.Sort with a name array puts those
        ' names first in the given order and then sorts the rest by its default order.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderDetailCommission)), Attr).Sort(Sorts)
    End Function

#End Region
End Class
End Namespace
