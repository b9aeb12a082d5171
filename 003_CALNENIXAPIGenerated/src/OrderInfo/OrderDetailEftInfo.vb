' Exposes one order line's electronic funds transfer settings as a serializable business object
' whose values live in the base BusinessObject. Nearly every property reads and writes its value
' by key through Getter and Setter. Each typed getter converts the stored value with CType, so
' when Getter yields Nothing the result is 0, False or the default DateTime for value types. Two
' String properties offer the code-valued fields as text, and one property keeps its value in a
' local field instead. The shared PropertyDescriptors supplies a fixed display order for data
' binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
	<Serializable(), System.ComponentModel.Description("Order Detail Eft Info")>
	Public Class OrderDetailEftInfo
	    Inherits BusinessObject
	    Implements IOrderDetailEftInfo

#Region " CLASS MEMBERS "

#End Region

#Region "CONSTRUCTORS"

        ''' <summary>
        ''' With no explicit base call, VB runs the base parameterless constructor, so no container,
        ''' row or schema is attached here.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object joins Container without any source DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that goes with the Serializable attribute; restoring state
        ''' is left entirely to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "PROPERTIES"

        ''' <summary>
        ''' Overrides the base member so the holding collection type is reported as
        ''' OrderDetailEftInfoList.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(OrderDetailEftInfoList)
            End Get
        End Property

        Public Overridable Property OrderNumber As String Implements IOrderDetailEftInfo.OrderNumber
            Get
                ' The key string passed to Getter and Setter, not the property name, is what
                ' selects the stored value, so the two must be kept in step when either is
                ' renamed.
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber As Decimal Implements IOrderDetailEftInfo.OrderLineNumber
            Get
                ' CType of a Nothing value yields 0, so an unset line number reads the same as
                ' line zero.
                Return CType(Getter("OrderLineNumber"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property RoutingNumber As String Implements IOrderDetailEftInfo.RoutingNumber
            Get
                Return CType(Getter("RoutingNumber"), String)
            End Get
            Set(Value As String)
                Setter("RoutingNumber", Value)
            End Set
        End Property

        Public Overridable Property BankName As String Implements IOrderDetailEftInfo.BankName
            Get
                Return CType(Getter("BankName"), String)
            End Get
            Set(Value As String)
                Setter("BankName", Value)
            End Set
        End Property

        Public Overridable Property BankAccountNumber As String Implements IOrderDetailEftInfo.BankAccountNumber
            Get
                Return CType(Getter("BankAccountNumber"), String)
            End Get
            Set(Value As String)
                Setter("BankAccountNumber", Value)
            End Set
        End Property

        Public Overridable Property BeginDate As DateTime Implements IOrderDetailEftInfo.BeginDate
            Get
                ' A missing value converts to the default DateTime rather than failing, so callers
                ' cannot tell an unset date from that default by this property alone.
                Return CType(Getter("BeginDate"), DateTime)
            End Get
            Set(Value As DateTime)
                Setter("BeginDate", Value)
            End Set
        End Property

        Public Overridable Property EndDate As DateTime Implements IOrderDetailEftInfo.EndDate
            Get
                Return CType(Getter("EndDate"), DateTime)
            End Get
            Set(Value As DateTime)
                Setter("EndDate", Value)
            End Set
        End Property

        Public Overridable Property PrenoteRequiredFlag As Boolean Implements IOrderDetailEftInfo.PrenoteRequiredFlag
            Get
                ' A missing value converts to False, so an unset flag reads as not required.
                Return CType(Getter("PrenoteRequiredFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("PrenoteRequiredFlag", Value)
            End Set
        End Property

        Public Overridable Property PrenoteDate As DateTime Implements IOrderDetailEftInfo.PrenoteDate
            Get
                Return CType(Getter("PrenoteDate"), DateTime)
            End Get
            Set(Value As DateTime)
                Setter("PrenoteDate", Value)
            End Set
        End Property

        Public Overridable Property EftEndReasonCode As ICode Implements IOrderDetailEftInfo.EftEndReasonCode
            Get
                Return CType(Getter("EftEndReasonCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("EftEndReasonCode", Value)
            End Set
        End Property

        Public Property EftEndReasonCodeString As String Implements IOrderDetailEftInfo.EftEndReasonCodeString
            Get
                ' Reads the same EftEndReasonCode key through the two-argument Getter with True
                ' and converts with CStr, so the text does not come from converting the ICode
                ' property above.
                Return CStr(Getter("EftEndReasonCode", True))
            End Get
            set(value As String)
                ' Looks value up in the List reached through the current EftEndReasonCode, turns
                ' the match into a code object and assigns it through the ICode property, so the
                ' write still ends in Setter.
                EftEndReasonCode = EftEndReasonCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property LastInstallmentDate As DateTime Implements IOrderDetailEftInfo.LastInstallmentDate
            Get
                Return CType(Getter("LastInstallmentDate"), DateTime)
            End Get
            Set(Value As DateTime)
                Setter("LastInstallmentDate", Value)
            End Set
        End Property

        Public Overridable Property BaseLastInstallmentAmount As Decimal Implements IOrderDetailEftInfo.BaseLastInstallmentAmount
            Get
                Return CType(Getter("BaseLastInstallmentAmount"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("BaseLastInstallmentAmount", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties have no setter, so callers of this class can read
        ''' them but cannot write them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IOrderDetailEftInfo.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As DateTime Implements IOrderDetailEftInfo.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IOrderDetailEftInfo.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IOrderDetailEftInfo.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IOrderDetailEftInfo.ConcurrencyId
            Get
                ' Read as Long through CType, so the stored value must convert to a whole number.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property AccountTypeCode As ICode Implements IOrderDetailEftInfo.AccountTypeCode
            Get
                Return CType(Getter("AccountTypeCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("AccountTypeCode", Value)
            End Set
        End Property

        Public Property AccountTypeCodeString As String Implements IOrderDetailEftInfo.AccountTypeCodeString
            Get
                ' Same pattern as EftEndReasonCodeString: the text comes from the two-argument
                ' Getter on AccountTypeCode.
                Return CStr(Getter("AccountTypeCode", True))
            End Get
            set(value As String)
                AccountTypeCode = AccountTypeCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other values, this is held in a Friend field outside the Getter/Setter store,
        ''' starts as String.Empty, and can be read or set directly by other code in the same
        ''' assembly.
        ''' </summary>
        Friend _BankAccountNumberEncrypted As String = String.Empty
        Public Overridable Property BankAccountNumberEncrypted As String Implements IOrderDetailEftInfo.BankAccountNumberEncrypted
            Get
                Return _BankAccountNumberEncrypted
            End Get
            Set(Value As String)
                _BankAccountNumberEncrypted = Value
            End Set
        End Property

        Public Overridable Property CustomerEftInfoId As Long Implements IOrderDetailEftInfo.CustomerEftInfoId
            Get
                Return CType(Getter("CustomerEftInfoId"), Long)
            End Get
            Set(Value As Long)
                Setter("CustomerEftInfoId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property OrderDetail As IOrderDetail Implements IOrderDetailEftInfo.OrderDetail
            Get
                Return CType(Getter("OrderDetail"), IOrderDetail)
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            '*** The following line of code is the template code to return a property descriptor collection where the Sort method
            '*** of the System.ComponentModel.PropertyDescriptorCollection class will be used to supply a sorted collection of
            '*** property descriptor values
            Dim arrSortedProperties As String() = {"OrderNumber", "OrderLineNumber", "RoutingNumber", "BankName", "BankAccountNumber", "BeginDate", "EndDate", "PrenoteRequiredFlag", "PrenoteDate", "EftEndReasonCode", "LastInstallmentDate", "BaseLastInstallmentAmount", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "AccountTypeCode", "CustomerEftInfoId"}
            ' Only properties marked Bindable(True) are kept in the collection.
            Dim attribFilter As Attribute() = New Attribute() {New System.ComponentModel.BindableAttribute(True)}
            ' Descriptors are read from the concrete type registered for IOrderDetailEftInfo,
            ' through the cached type lookup rather than from this class directly.
            Dim objS As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderDetailEftInfo)), attribFilter)
            Dim objProperties As System.ComponentModel.PropertyDescriptorCollection = objS.Sort(arrSortedProperties)
            Return objProperties
        End Function

#End Region

#Region "METHODS"

#End Region

    End Class
End Namespace
