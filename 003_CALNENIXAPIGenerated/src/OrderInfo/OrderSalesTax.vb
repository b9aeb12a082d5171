' Business object for one order sales tax record; nearly every property reads and writes a named
' field through the base class's Getter and Setter instead of keeping its own storage. Each
' code-typed field appears as a pair: an ICode property, and a String companion that reads the
' same field in string form and writes back through the ICode property, so both views share one
' stored value. Audit and concurrency values are read-only here, and two descriptive strings live
' in Friend fields outside the Getter/Setter store. A shared method returns the bindable property
' descriptors in a fixed column order.
Option Strict On
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Data
Imports CALNENIX.API.PropertySupport
Imports CALNENIX.API.AccountingInfo

Namespace OrderInfo

    ''' <summary>
    ''' Marked Serializable so instances can go through .NET serialization; the matching constructor
    ''' below receives the stored state.
    ''' </summary>
    <Serializable()> _
    <Description("Order Sales Tax")> _
    Public Class OrderSalesTax
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderSalesTax

#Region "Abstract and other overrides"
        ''' <summary>
        ''' The parameterless constructor leaves all setup to the base class.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Builds an object that belongs to a collection but has no backing row; Nothing is passed
        ''' as the row.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its owning collection, so the Getter
        ''' calls read that row's data.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates the object from a schema alone, with no container or row.
        ''' </summary>
        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that hands the serialized state straight to the base class.
        ''' </summary>
        Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base class which collection type holds these objects, here the plural
        ''' OrderSalesTaxes.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(OrderSalesTaxes)
            End Get
        End Property

#End Region

#Region "Properties"
        ''' <summary>
        ''' Because the getter casts with CType, a Nothing from Getter becomes 0 rather than an
        ''' error; a value of another unconvertible type throws InvalidCastException.
        ''' </summary>
        Public Overridable Property OrderSalesTaxId As Int64 Implements CALNENIX.API.OrderInfo.IOrderSalesTax.OrderSalesTaxId
            Get
                Return CType(Getter("OrderSalesTaxId"), Int64)
            End Get
            Set(ByVal Value As Int64)
                Setter("OrderSalesTaxId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the code object itself; CalcMethodCodeString below is a second view of this same
        ''' stored field.
        ''' </summary>
        Public Overridable Property CalcMethodCode As ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTax.CalcMethodCode
            Get
                Return CType(Getter("CalcMethodCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CalcMethodCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The getter passes True to Getter for the same "CalcMethodCode" field and casts the
        ''' result to String. The setter sends the text to List on the current code object, converts
        ''' the match with ToCodeObject, and assigns it through CalcMethodCode, so the change still
        ''' goes through Setter.
        ''' </summary>
        Public Property CalcMethodCodeString As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.CalcMethodCodeString
            Get
                Return CType(Getter("CalcMethodCode", True), String)
            End Get
            Set(ByVal Value As String)
                CalcMethodCode = CalcMethodCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' TaxCategoryCode and TaxCategoryCodeString share one stored field, like the other
        ''' code/string pairs.
        ''' </summary>
        Public Overridable Property TaxCategoryCode As ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTax.TaxCategoryCode
            Get
                Return CType(Getter("TaxCategoryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("TaxCategoryCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Writing text runs a lookup through TaxCategoryCode.List and then assigns the resulting
        ''' code object, so this setter depends on that lookup succeeding.
        ''' </summary>
        Public Property TaxCategoryCodeString As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.TaxCategoryCodeString
            Get
                Return CType(Getter("TaxCategoryCode", True), String)
            End Get
            Set(ByVal Value As String)
                TaxCategoryCode = TaxCategoryCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' TaxLevelCode follows the same pairing, with TaxLevelCodeString as its text form.
        ''' </summary>
        Public Overridable Property TaxLevelCode As ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTax.TaxLevelCode
            Get
                Return CType(Getter("TaxLevelCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("TaxLevelCode", Value)
            End Set
        End Property

        Public Property TaxLevelCodeString As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.TaxLevelCodeString
            Get
                Return CType(Getter("TaxLevelCode", True), String)
            End Get
            Set(ByVal Value As String)
                TaxLevelCode = TaxLevelCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property County As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.County
            Get
                Return CType(Getter("County"), String)
            End Get
            Set(ByVal Value As String)
                Setter("County", Value)
            End Set
        End Property

        Public Overridable Property City As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.City
            Get
                Return CType(Getter("City"), String)
            End Get
            Set(ByVal Value As String)
                Setter("City", Value)
            End Set
        End Property

        ''' <summary>
        ''' PostalLow and PostalHigh are stored as plain strings. This class does not check their
        ''' order or format.
        ''' </summary>
        Public Overridable Property PostalLow As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.PostalLow
            Get
                Return CType(Getter("PostalLow"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PostalLow", Value)
            End Set
        End Property

        Public Overridable Property PostalHigh As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.PostalHigh
            Get
                Return CType(Getter("PostalHigh"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PostalHigh", Value)
            End Set
        End Property

        ''' <summary>
        ''' CType turns a Nothing from Getter into Date.MinValue. No check here keeps
        ''' EffectiveBeginDate before EffectiveEndDate.
        ''' </summary>
        Public Overridable Property EffectiveBeginDate As Date Implements CALNENIX.API.OrderInfo.IOrderSalesTax.EffectiveBeginDate
            Get
                Return CType(Getter("EffectiveBeginDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("EffectiveBeginDate", Value)
            End Set
        End Property

        Public Overridable Property EffectiveEndDate As Date Implements CALNENIX.API.OrderInfo.IOrderSalesTax.EffectiveEndDate
            Get
                Return CType(Getter("EffectiveEndDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("EffectiveEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' TaxPct is stored as given, with no range check in this class.
        ''' </summary>
        Public Overridable Property TaxPct As Decimal Implements CALNENIX.API.OrderInfo.IOrderSalesTax.TaxPct
            Get
                Return CType(Getter("TaxPct"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("TaxPct", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Nothing from Getter becomes False after CType.
        ''' </summary>
        Public Overridable Property PosFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderSalesTax.PosFlag
            Get
                Return CType(Getter("PosFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("PosFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters here, so
        ''' callers can only read the values already held in the field store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.OrderInfo.IOrderSalesTax.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.OrderInfo.IOrderSalesTax.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is exposed read-only, so it cannot be edited through this interface.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements CALNENIX.API.OrderInfo.IOrderSalesTax.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property

        Public Overridable Property ShippingTaxableFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderSalesTax.ShippingTaxableFlag
            Get
                Return CType(Getter("ShippingTaxableFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ShippingTaxableFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' This child collection is read-only: the reference comes from Getter and is cast to the
        ''' interface, and callers cannot replace it through this object.
        ''' </summary>
        Public Overridable ReadOnly Property ARTransactionTaxes As Global.CALNENIX.API.AccountingInfo.IARTransactionTaxes Implements Global.CALNENIX.API.OrderInfo.IOrderSalesTax.ARTransactionTaxes
            Get
                Return CType(Getter("ARTransactionTaxes"), CALNENIX.API.AccountingInfo.IARTransactionTaxes)
            End Get
        End Property

        Public Overridable Property CountryCode As ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTax.CountryCode
            Get
                Return CType(Getter("CountryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CountryCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The text form of CountryCode, resolved through CountryCode.List, like the other String
        ''' companions.
        ''' </summary>
        Public Property CountryCodeString As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.CountryCodeString
            Get
                Return CType(Getter("CountryCode", True), String)
            End Get
            Set(ByVal Value As String)
                CountryCode = CountryCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property CompanyNumber As ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTax.CompanyNumber
            Get
                Return CType(Getter("CompanyNumber"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CompanyNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' CompanyNumber is code-typed despite its name, so setting it from text uses the same List
        ''' and ToCodeObject lookup as the other code fields.
        ''' </summary>
        Public Property CompanyNumberString As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.CompanyNumberString
            Get
                Return CType(Getter("CompanyNumber", True), String)
            End Get
            Set(ByVal Value As String)
                CompanyNumber = CompanyNumber.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property StateCode As ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTax.StateCode
            Get
                Return CType(Getter("StateCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("StateCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Setting StateCodeString replaces the StateCode object with the lookup result for the
        ''' given text.
        ''' </summary>
        Public Property StateCodeString As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.StateCodeString
            Get
                Return CType(Getter("StateCode", True), String)
            End Get
            Set(ByVal Value As String)
                StateCode = StateCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property LiabilityAccount As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.LiabilityAccount
            Get
                Return CType(Getter("LiabilityAccount"), String)
            End Get
            Set(ByVal Value As String)
                Setter("LiabilityAccount", Value)
            End Set
        End Property

        ''' <summary>
        ''' This Friend field is kept outside the Getter/Setter store and starts as an empty string.
        ''' Only code in the same assembly can change it, and it is not in the PropertyDescriptors
        ''' column list.
        ''' </summary>
        Friend _LiabilityAccountDescription As String = String.Empty
        Public Overridable ReadOnly Property LiabilityAccountDescription As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.LiabilityAccountDescription
            Get
                Return _LiabilityAccountDescription
            End Get
        End Property

        ''' <summary>
        ''' Like the description above, this key text is a plain Friend field that defaults to empty
        ''' and is not saved through Setter.
        ''' </summary>
        Friend _KeyValue As String = String.Empty
        Public Overridable ReadOnly Property KeyValue As String Implements CALNENIX.API.OrderInfo.IOrderSalesTax.KeyValue
            Get
                Return _KeyValue
            End Get
        End Property


#End Region

#Region "Functions and Subs"
        ''' <summary>
        ''' This method always throws NotImplementedException. Because it is Overridable, a working
        ''' version has to come from an override, as the message indicates.
        ''' </summary>
        Public Overridable Function ResetAccount() As Boolean Implements CALNENIX.API.OrderInfo.IOrderSalesTax.ResetAccount
            Throw New NotImplementedException(" ResetAccount is not implemeted in the generated layer.  Please use the base layer method.")
        End Function


#End Region

#Region "Property Descriptors"
        ''' <summary>
        ''' Shared and Shadows, so it hides any base member of the same name rather than overriding
        ''' it. Callers get the result from the class, not from an instance.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Cols(23) declares 24 slots, indexes 0 through 23, one for each persisted column name
            ' below; adding a column means enlarging this bound too.
            Dim Cols(23) As String
            ' A single-element array holding the one filter attribute.
            Dim Attributes(0) As Attribute
            Cols(0) = "OrderSalesTaxId"
            Cols(1) = "OrganizationId"
            Cols(2) = "OrganizationUnitId"
            Cols(3) = "CalcMethodCode"
            Cols(4) = "TaxCategoryCode"
            Cols(5) = "TaxLevelCode"
            Cols(6) = "County"
            Cols(7) = "City"
            Cols(8) = "PostalLow"
            Cols(9) = "PostalHigh"
            Cols(10) = "EffectiveBeginDate"
            Cols(11) = "EffectiveEndDate"
            Cols(12) = "TaxPct"
            Cols(13) = "PosFlag"
            Cols(14) = "AddedBy"
            Cols(15) = "AddedOn"
            Cols(16) = "ChangedBy"
            Cols(17) = "ChangedOn"
            Cols(18) = "ConcurrencyId"
            Cols(19) = "ShippingTaxableFlag"
            Cols(20) = "CountryCode"
            Cols(21) = "CompanyNumber"
            Cols(22) = "StateCode"
            Cols(23) = "LiabilityAccount"
            ' Only properties marked Bindable(True) are passed through by the GetProperties call
            ' below.
            Attributes(0) = New BindableAttribute(True)
            ' Looks up the API type registered for IOrderSalesTax and gets its bindable properties
            ' from the type cache. The result therefore depends on that type, not necessarily on
            ' this class.
            Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties((App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderSalesTax))), Attributes)

            ' PropertyDescriptorCollection.Sort with a name array puts the named properties first
            ' in array order, then the rest alphabetically. For example, OrderSalesTaxId comes
            ' first and LiabilityAccount 24th, and a bindable CalcMethodCodeString or KeyValue
            ' would follow after them by name.
            Return Props.Sort(Cols)
        End Function

#End Region


    End Class
End Namespace
