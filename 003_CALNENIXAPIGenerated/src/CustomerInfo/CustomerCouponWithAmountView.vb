Imports CALNENIX.API.Core

Namespace CustomerInfo
	''' <summary>
	''' Serializable pairs with the (info, context) constructor below, and both are needed for
	''' binary serialization of this object.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Customer Coupon With Amount View")> _
	Public Class CustomerCouponWithAmountView                     
		Inherits CALNENIX.API.Core.BusinessObject                      
		Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView                        
		
		''' <summary>
		''' CouponValue is read only from this field, never from Getter, so it stays an empty string
		''' until code in this assembly assigns it.
		''' </summary>
		Friend _CouponValue As String = String.Empty                    

		''' <summary>
		''' Creates a new object
		''' </summary>
		''' <remarks></remarks>
        Public Sub New()
            ' This creates an object with no container and no row.
            MyBase.New()
        End Sub
        
        ''' <summary>
		''' Creates a new object and marks it as new        
		''' </summary>
		''' <param name="Container"></param>
		''' <remarks></remarks>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' The typed Nothing makes the call bind to the base constructor that takes a DataRow,
            ' passing no row.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        ''' <summary>
		''' Creates a new object and marks it as existing.
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		''' <remarks></remarks>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            ' When a row is given, values are read through Getter from that row.
            MyBase.New(Container, Row)
        End Sub
        
        ''' <summary>Creates a new object with a copy of CALNENIX.API.Core.Schema</summary>
        ''' <param name="Schema"></param>
		''' <remarks></remarks>
        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            ' This builds the object from a schema instead of from a container and row.
            MyBase.New(Schema)
        End Sub
            
        ''' <summary>
		''' Deserialization constructor
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks></remarks>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization finds this constructor by its signature, so its parameter types must
        ' stay as they are.
        MyBase.New(info, context)
    End Sub

    ''' <value>Serialization Property Name</value>
    ''' <remarks>used internally for serialization and cloning</remarks>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' This names the list class rather than this class, so the two must stay matched for
            ' serialization and cloning.
            Return GetType(CustomerCouponWithAmountViewList)
        End Get
    End Property


        
    ''' <value>CouponId Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("CouponId Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [CouponId]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.CouponId
        Get
            Return CType(Getter("CouponId"), String)
        End Get
    End Property
    ''' <value>CouponCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("CouponCode Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [CouponCode]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.CouponCode
        Get
            Return CType(Getter("CouponCode"), String)
        End Get
    End Property
    ''' <value>MasterCustomerId Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("MasterCustomerId Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [MasterCustomerId]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
    End Property
    ''' <value>SubCustomerId Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("SubCustomerId Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [SubCustomerId]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), String)
        End Get
    End Property
    ''' <value>OriginalOrderNumber Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("OriginalOrderNumber Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [OriginalOrderNumber]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.OriginalOrderNumber
        Get
            Return CType(Getter("OriginalOrderNumber"), String)
        End Get
    End Property
    ''' <value>OriginalOrderLineNumber Key DB Type is int</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("OriginalOrderLineNumber Key DB Type is int")> _
    Public Overridable ReadOnly Property [OriginalOrderLineNumber]() As Decimal          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.OriginalOrderLineNumber
        Get
            ' The column is an int but the property is Decimal, so CType converts the value. If
            ' Getter returns Nothing, the result is 0, the same as a stored 0.
            Return CType(Getter("OriginalOrderLineNumber"), Decimal)
        End Get
    End Property
    ''' <value>TargetOrderNumber Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("TargetOrderNumber Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [TargetOrderNumber]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.TargetOrderNumber
        Get
            Return CType(Getter("TargetOrderNumber"), String)
        End Get
    End Property
    ''' <value>TargetOrderLineNumber Key DB Type is int</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("TargetOrderLineNumber Key DB Type is int")> _
    Public Overridable ReadOnly Property [TargetOrderLineNumber]() As Decimal          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.TargetOrderLineNumber
        Get
            ' As with OriginalOrderLineNumber, this converts to Decimal, and Nothing becomes 0.
            Return CType(Getter("TargetOrderLineNumber"), Decimal)
        End Get
    End Property
    ''' <value>StatusCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("StatusCode Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [StatusCode]() As CALNENIX.API.Core.ICode          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.StatusCode
        Get
            ' This casts to ICode, so a value of another type throws InvalidCastException.
            Return CType(Getter("StatusCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property
        
    ''' <value>StatusCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("StatusCode Key DB Type is varchar")> _
    Public ReadOnly Property [StatusCodeString]() As String          
        Get
            ' This reads the same field as StatusCode, with the second Getter argument set to
            ' True, and casts to String instead of ICode. It is not part of the interface and is
            ' not Overridable.
            Return CType(Getter("StatusCode", True), String)
        End Get
    End Property
    
    ''' <value>StatusDate Key DB Type is datetime</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("StatusDate Key DB Type is datetime")> _
    Public Overridable ReadOnly Property [StatusDate]() As Date          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.StatusDate
        Get
            ' If Getter returns Nothing, CType gives Date.MinValue, so an unset date cannot be
            ' told apart from that value.
            Return CType(Getter("StatusDate"), Date)
        End Get
    End Property
    ''' <value>ExpirationDate Key DB Type is datetime</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("ExpirationDate Key DB Type is datetime")> _
    Public Overridable ReadOnly Property [ExpirationDate]() As Date          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.ExpirationDate
        Get
            ' Nothing becomes Date.MinValue here as well.
            Return CType(Getter("ExpirationDate"), Date)
        End Get
    End Property
    ''' <value>ValueRuleCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("ValueRuleCode Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [ValueRuleCode]() As CALNENIX.API.Core.ICode          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.ValueRuleCode
        Get
            Return CType(Getter("ValueRuleCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property
        
    ''' <value>ValueRuleCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("ValueRuleCode Key DB Type is varchar")> _
    Public ReadOnly Property [ValueRuleCodeString]() As String          
        Get
            ' This is the String form of ValueRuleCode, read with the True argument. It is not
            ' part of the interface.
            Return CType(Getter("ValueRuleCode", True), String)
        End Get
    End Property
    
    ''' <value>ValuePercent Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("ValuePercent Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [ValuePercent]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.ValuePercent
        Get
            ' The value stays a String despite its name, and no numeric conversion is done here.
            Return CType(Getter("ValuePercent"), String)
        End Get
    End Property
    ''' <value>ValueAmount Key DB Type is decimal</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("ValueAmount Key DB Type is decimal")> _
    Public Overridable ReadOnly Property [ValueAmount]() As Decimal          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.ValueAmount
        Get
            ' If Getter returns Nothing, CType gives 0, so a missing amount reads the same as a
            ' zero amount.
            Return CType(Getter("ValueAmount"), Decimal)
        End Get
    End Property
    ''' <value>OrderScopeRuleCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("OrderScopeRuleCode Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [OrderScopeRuleCode]() As CALNENIX.API.Core.ICode          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.OrderScopeRuleCode
        Get
            Return CType(Getter("OrderScopeRuleCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property
        
    ''' <value>OrderScopeRuleCode Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("OrderScopeRuleCode Key DB Type is varchar")> _
    Public ReadOnly Property [OrderScopeRuleCodeString]() As String          
        Get
            ' This is the String form of OrderScopeRuleCode, read with the True argument. It is
            ' not part of the interface.
            Return CType(Getter("OrderScopeRuleCode", True), String)
        End Get
    End Property
    
    ''' <value>Description Key DB Type is varchar</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("Description Key DB Type is varchar")> _
    Public Overridable ReadOnly Property [Description]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
    End Property
    ''' <value>CouponValue</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("CouponValue")> _
    Public Overridable ReadOnly Property [CouponValue]() As String          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.CouponValue
        Get
            ' This value comes from the field above, not from the row, unlike the other
            ' properties.
            Return _CouponValue
        End Get
    End Property
    ''' <value>EarnedDate Key DB Type is datetime</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("EarnedDate Key DB Type is datetime")> _
    Public Overridable ReadOnly Property [EarnedDate]() As Date          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.EarnedDate
        Get
            ' Nothing becomes Date.MinValue here as well.
            Return CType(Getter("EarnedDate"), Date)
        End Get
    End Property
    ''' <value>ConsumedDate Key DB Type is datetime</value>
    ''' <remarks>Internal implementation.</remarks>
    <System.ComponentModel.Description("ConsumedDate Key DB Type is datetime")> _
    Public Overridable ReadOnly Property [ConsumedDate]() As Date          Implements CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView.ConsumedDate
        Get
            ' Nothing becomes Date.MinValue here as well.
            Return CType(Getter("ConsumedDate"), Date)
        End Get
    End Property

    ''' <summary>Creates a new PropertyDescriptionCollection with sort order</summary>
    ''' <remarks>Internal implementation.</remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are upper indices, so 17 gives the 18 slots 0 to 17 filled below; naming
        ' another property here needs a larger bound, or the new line throws
        ' IndexOutOfRangeException.
        Dim SortOrder As String() = New String(17) {}
        Dim Filters() As System.Attribute = New System.Attribute(0) {}
        ' CouponValue and the String variants of the code properties are not named in this order.
        SortOrder(0) = "CouponId"
        SortOrder(1) = "CouponCode"
        SortOrder(2) = "MasterCustomerId"
        SortOrder(3) = "SubCustomerId"
        SortOrder(4) = "OriginalOrderNumber"
        SortOrder(5) = "OriginalOrderLineNumber"
        SortOrder(6) = "TargetOrderNumber"
        SortOrder(7) = "TargetOrderLineNumber"
        SortOrder(8) = "StatusCode"
        SortOrder(9) = "StatusDate"
        SortOrder(10) = "ExpirationDate"
        SortOrder(11) = "ValueRuleCode"
        SortOrder(12) = "ValuePercent"
        SortOrder(13) = "ValueAmount"
        SortOrder(14) = "OrderScopeRuleCode"
        SortOrder(15) = "Description"
        SortOrder(16) = "EarnedDate"
        SortOrder(17) = "ConsumedDate"
        ' This single BindableAttribute(True) is the only filter passed to GetProperties.
        Filters(0) = New System.ComponentModel.BindableAttribute(True)
        ' Properties are looked up on the type that GetAPITypeForInterface returns for the
        ' interface, not on this class directly, and are then put in the order of SortOrder.
        Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView)), Filters).Sort(SortOrder)
    End Function

    End Class
End Namespace
