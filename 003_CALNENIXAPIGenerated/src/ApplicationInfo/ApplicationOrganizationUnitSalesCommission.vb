' Exposes one organization unit's sales-commission settings as a serializable, bindable business
' object. Each typed property reads and writes through the base class's keyed Getter and Setter,
' using its own property name as the key, and converts the stored object with CStr, CDec, CBool,
' CDate, CLng or a cast to ICode. The audit and concurrency values are read-only in this class.
' Most code-valued settings also have a String companion that reads the same key through a flagged
' Getter overload. That companion writes by looking the text up in the code's List and assigning
' the resulting code object through the typed property. PropertyDescriptors returns the bindable
' descriptors of the interface's concrete type in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
    ''' <summary>
    ''' The Serializable attribute works together with the SerializationInfo constructor below,
    ''' which hands deserialization straight to the base class constructor; the Description text is
    ''' what component-model tools show for this type.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("Application Organization Unit Sales Commission")>
    Public Class ApplicationOrganizationUnitSalesCommission
        Inherits BusinessObject
        Implements IApplicationOrganizationUnitSalesCommission

        ''' <summary>
        ''' None of the five constructors adds state of its own. Each passes its arguments unchanged
        ''' to the matching BusinessObject constructor, so what an instance holds depends only on
        ''' how the base handles a container, a data row, a schema or serialized data.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Names the collection class paired with this item type. It returns a Type and not
                ' an instance, so nothing is created here.
                Return GetType(ApplicationOrganizationUnitSalesCommissions)
            End Get
        End Property

#Region " Public Properties "

        ''' <summary>
        ''' The Organization ID value property.
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements IApplicationOrganizationUnitSalesCommission.OrganizationId
            Get
                ' The key passed to Getter and Setter is the property name, and the same spelling
                ' appears in the PropertyDescriptors name list. Renaming one side alone breaks
                ' that link. CStr returns Nothing when the stored value is Nothing.
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Organization Unit ID value property.
        ''' </summary>
        Public Overridable Property OrganizationUnitId As String Implements IApplicationOrganizationUnitSalesCommission.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Added By value property.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IApplicationOrganizationUnitSalesCommission.AddedBy
            Get
                ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter in this
                ' class, so callers cannot change them through this type.
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        ''' <summary>
        ''' The Added On value property.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As Date Implements IApplicationOrganizationUnitSalesCommission.AddedOn
            Get
                ' CDate turns a stored Nothing into the default Date value, midnight of 1 January
                ' of year 1, rather than failing. A stored object that cannot convert to Date
                ' raises InvalidCastException.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        ''' <summary>
        ''' The Changed By value property.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationOrganizationUnitSalesCommission.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        ''' <summary>
        ''' The Changed On value property.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As Date Implements IApplicationOrganizationUnitSalesCommission.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' The Concurrency ID value property.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IApplicationOrganizationUnitSalesCommission.ConcurrencyId
            Get
                ' CLng reads a stored Nothing as 0. A fractional number is rounded to even, so 2.5
                ' becomes 2.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' The Default Commission Percent value property.
        ''' </summary>
        Public Overridable Property DefaultCommissionPercent As Decimal Implements IApplicationOrganizationUnitSalesCommission.DefaultCommissionPercent
            Get
                ' CDec of Nothing gives 0, so an unset percent reads as 0 and not as missing.
                Return CDec(Getter("DefaultCommissionPercent"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("DefaultCommissionPercent", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Commission Method Code code property.
        ''' </summary>
        Public Overridable Property CommissionMethodCode As ICode Implements IApplicationOrganizationUnitSalesCommission.CommissionMethodCode
            Get
                ' DirectCast requires the stored object to implement ICode; any other type raises
                ' InvalidCastException instead of being converted.
                Return DirectCast(Getter("CommissionMethodCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CommissionMethodCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Commission Method Code string property.
        ''' </summary>
        Public Property CommissionMethodCodeString As String
            Get
                ' Reads the same CommissionMethodCode key as the typed property, through the
                ' Getter overload that takes True, and casts that result to String.
                Return CStr(Getter("CommissionMethodCode", True))
            End Get
            Set(ByVal Value As String)
                ' Looks Value up in the List reached from the current code object and assigns the
                ' resulting code object to CommissionMethodCode. The change therefore passes
                ' through the typed setter and the same Setter key, and the text itself is never
                ' stored.
                CommissionMethodCode = CommissionMethodCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' The Subsystem code property.
        ''' </summary>
        Public Overridable Property Subsystem As ICode Implements IApplicationOrganizationUnitSalesCommission.Subsystem
            Get
                Return DirectCast(Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Subsystem string property.
        ''' </summary>
        Public Property SubsystemString As String
            Get
                Return CStr(Getter("Subsystem", True))
            End Get
            Set(ByVal Value As String)
                ' Follows the same lookup-and-assign pattern, routed through the Subsystem
                ' property.
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' The Default Agency Commission Percent value property.
        ''' </summary>
        Public Overridable Property DefaultAgencyCommissionPercent As Decimal Implements IApplicationOrganizationUnitSalesCommission.DefaultAgencyCommissionPercent
            Get
                Return CDec(Getter("DefaultAgencyCommissionPercent"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("DefaultAgencyCommissionPercent", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Net Price Subtracts Coupon Amount Flag value property.
        ''' </summary>
        Public Overridable Property NetPriceSubtractsCouponAmountFlag As Boolean Implements IApplicationOrganizationUnitSalesCommission.NetPriceSubtractsCouponAmountFlag
            Get
                ' CBool of Nothing gives False, so an unset flag reads as off. A stored number
                ' converts as True when nonzero and False when zero.
                Return CBool(Getter("NetPriceSubtractsCouponAmountFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("NetPriceSubtractsCouponAmountFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Default Commission Percent Rule code property.
        ''' </summary>
        Public Overridable Property DefaultCommissionPercentRuleCode As ICode Implements IApplicationOrganizationUnitSalesCommission.DefaultCommissionPercentRuleCode
            Get
                Return DirectCast(Getter("DefaultCommissionPercentRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DefaultCommissionPercentRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Default Commission Percent Rule code string property.
        ''' </summary>
        Public Property DefaultCommissionPercentRuleCodeString As String Implements IApplicationOrganizationUnitSalesCommission.DefaultCommissionPercentRuleCodeString
            Get
                ' Unlike the other String companions in this class, this one is bound to an
                ' interface member, so callers holding only the interface can read and set the
                ' rule as text.
                Return CStr(Getter("DefaultCommissionPercentRuleCode", True))
            End Get
            Set(ByVal Value As String)
                DefaultCommissionPercentRuleCode = DefaultCommissionPercentRuleCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' The Order Sales Rep Assign code property.
        ''' </summary>
        Public Overridable Property OrderSalesRepAssignCode As ICode Implements IApplicationOrganizationUnitSalesCommission.OrderSalesRepAssignCode
            Get
                Return DirectCast(Getter("OrderSalesRepAssignCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("OrderSalesRepAssignCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Order Sales Rep Assign code string property.
        ''' </summary>
        Public Property OrderSalesRepAssignCodeString As String
            Get
                Return CStr(Getter("OrderSalesRepAssignCode", True))
            End Get
            Set(ByVal Value As String)
                ' The text is resolved through OrderSalesRepAssignCode's List before it is
                ' assigned, just as with the other code strings.
                OrderSalesRepAssignCode = OrderSalesRepAssignCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' The Create Zero Percent Commission Flag value property.
        ''' </summary>
        Public Overridable Property CreateZeroPercentCommissionFlag As Boolean Implements IApplicationOrganizationUnitSalesCommission.CreateZeroPercentCommissionFlag
            Get
                Return CBool(Getter("CreateZeroPercentCommissionFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CreateZeroPercentCommissionFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Add Order Creator As Order Sales Rep Flag value property.
        ''' </summary>
        Public Overridable Property AddOrderCreatorAsOrderSalesRepFlag As Boolean Implements IApplicationOrganizationUnitSalesCommission.AddOrderCreatorAsOrderSalesRepFlag
            Get
                Return CBool(Getter("AddOrderCreatorAsOrderSalesRepFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AddOrderCreatorAsOrderSalesRepFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Sales Commission Payment Rule code property.
        ''' </summary>
        Public Overridable Property SalesCommissionPaymentRuleCode As ICode Implements IApplicationOrganizationUnitSalesCommission.SalesCommissionPaymentRuleCode
            Get
                Return DirectCast(Getter("SalesCommissionPaymentRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("SalesCommissionPaymentRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Sales Commission Payment Rule code string property.
        ''' </summary>
        Public Property SalesCommissionPaymentRuleCodeString As String
            Get
                Return CStr(Getter("SalesCommissionPaymentRuleCode", True))
            End Get
            Set(ByVal Value As String)
                ' The payment-rule strings follow the same pattern: a lookup through the code's
                ' List, then assignment through the typed property.
                SalesCommissionPaymentRuleCode = SalesCommissionPaymentRuleCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' The Agency Commission Payment Rule code property.
        ''' </summary>
        Public Overridable Property AgencyCommissionPaymentRuleCode As ICode Implements IApplicationOrganizationUnitSalesCommission.AgencyCommissionPaymentRuleCode
            Get
                Return DirectCast(Getter("AgencyCommissionPaymentRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AgencyCommissionPaymentRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Agency Commission Payment Rule code string property.
        ''' </summary>
        Public Property AgencyCommissionPaymentRuleCodeString As String
            Get
                Return CStr(Getter("AgencyCommissionPaymentRuleCode", True))
            End Get
            Set(ByVal Value As String)
                AgencyCommissionPaymentRuleCode = AgencyCommissionPaymentRuleCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' The Auto Assign Sales Rep value property.
        ''' </summary>
        Public Overridable Property AutoAssignSalesRepFlag As Boolean Implements IApplicationOrganizationUnitSalesCommission.AutoAssignSalesRepFlag
            Get
                Return CBool(Getter("AutoAssignSalesRepFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AutoAssignSalesRepFlag", Value)
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Shared and Overloads, so calling it through this type hides any base PropertyDescriptors
        ''' and needs no instance.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The order of these names fixes the order of the returned descriptors. The String
            ' companion properties are not named here, so any of them that pass the filter follow
            ' the nineteen listed ones.
            Dim val() As String = {"OrganizationId", "OrganizationUnitId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "DefaultCommissionPercent", "CommissionMethodCode", "Subsystem", "DefaultAgencyCommissionPercent", "NetPriceSubtractsCouponAmountFlag", "DefaultCommissionPercentRuleCode", "OrderSalesRepAssignCode", "CreateZeroPercentCommissionFlag", "AddOrderCreatorAsOrderSalesRepFlag", "SalesCommissionPaymentRuleCode", "AgencyCommissionPaymentRuleCode", "AutoAssignSalesRepFlag"}
            ' Only properties marked Bindable(True) are returned.
            Dim attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
            ' Resolves the concrete type registered for the interface, then reads its properties
            ' through App's type cache with that attribute filter.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitSalesCommission)), attributes)
            ' Sort with a name array puts the named descriptors first, in array order, and the
            ' rest after them in default, usually alphabetical, order. For example, OrganizationId
            ' comes first and AutoAssignSalesRepFlag comes last among the listed names.
            Return pdc.Sort(val)
        End Function

    End Class

End Namespace
