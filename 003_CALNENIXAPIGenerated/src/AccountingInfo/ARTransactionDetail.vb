' Holds one detail line of an AR transaction as a bindable business object whose values sit in the
' inherited store and are reached through Getter and Setter by column name. Each typed property
' casts the stored value on read and passes it to Setter on write. The two GL currencies also have
' string forms that read the display text and write by resolving the text through the currency's
' code list. A shared function returns the bindable properties in a fixed order, and the account
' description lives in a plain field outside the store.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports System.Collections.ObjectModel

Namespace AccountingInfo
<Serializable()> _
<Description("AR Transaction Detail")> _
Public Class ARTransactionDetail
    Inherits BusinessObject
    Implements CALNENIX.API.AccountingInfo.IARTransactionDetail

    ' Strongly typed IBOContainer
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Names ARTransactionDetails as the collection type that holds these objects, so
            ' container-typed code gets the strongly typed collection.
            Return GetType(ARTransactionDetails)
        End Get
    End Property

#Region " Contructors "
    ''' <summary>
    ''' Leaves all base state at its defaults, with no container, row or schema attached.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing as the row attaches the object to its container with no backing data row
        ' yet.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Binds the object to an existing DataRow of the container.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        ' Builds the object from a schema alone, with no container.
        MyBase.New(Schema)
    End Sub

    ' special constructor used for deserialization  
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The .NET formatter looks up this exact signature when it rebuilds a serialized object,
        ' and the base restores the state, so removing it breaks deserialization.
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Schema Properties "

    <Description("AR Transaction Number")> _
    Public Overridable Property ARTransactionNumber() As Long Implements IARTransactionDetail.ARTransactionNumber
        Get
            ' The key string must match the stored column name and the entry in
            ' PropertyDescriptors. CType turns a Nothing result into 0.
            Return CType(Getter("ARTransactionNumber"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("ARTransactionNumber", Value)
        End Set
    End Property

    <Description("Organization Id")> _
    Public Overridable Property OrganizationId() As String Implements IARTransactionDetail.OrganizationId
        Get
            ' A missing value comes back as Nothing, not as an empty string.
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    <Description("Account")> _
    Public Overridable Property Account() As String Implements IARTransactionDetail.Account
        Get
            Return CType(Getter("Account"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Account", Value)
        End Set
    End Property

    <Description("Transaction Function Code")> _
    Public Overridable Property TransactionFunctionCode() As String Implements IARTransactionDetail.TransactionFunctionCode
        Get
            Return CType(Getter("TransactionFunctionCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("TransactionFunctionCode", Value)
        End Set
    End Property

    <Description("Order Number")> _
    Public Overridable Property OrderNumber() As String Implements IARTransactionDetail.OrderNumber
        Get
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    <Description("Transaction Order Line")> _
    Public Overridable Property OrderLineNumber() As Integer Implements IARTransactionDetail.OrderLineNumber
        Get
            ' The line number is an Integer while the transaction numbers are Long, so the casts
            ' differ.
            Return CType(Getter("OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    <Description("Company Number")> _
    Public Overridable Property CompanyNumber() As String Implements IARTransactionDetail.CompanyNumber
        Get
            Return CType(Getter("CompanyNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CompanyNumber", Value)
        End Set
    End Property

    <Description("Base Amount")> _
    Public Overridable Property BaseAmount() As Decimal Implements IARTransactionDetail.BaseAmount
        Get
            ' Decimal keeps money amounts free of binary rounding.
            Return CType(Getter("BaseAmount"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseAmount", Value)
        End Set
    End Property

    <Description("Intercompany GL Transaction Number")> _
    Public Overridable Property IntercompanyGLTransactionNumber() As Long Implements IARTransactionDetail.IntercompanyGLTransactionNumber
        Get
            Return CType(Getter("IntercompanyGLTransactionNumber"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("IntercompanyGLTransactionNumber", Value)
        End Set
    End Property

    <Description("Intercompany GL Currency")> _
    Public Overridable Property IntercompanyGLCurrency() As ICode Implements IARTransactionDetail.IntercompanyGLCurrency
        Get
            ' Returns the code object itself. The string property below exposes the same stored
            ' value.
            Return CType(Getter("IntercompanyGLCurrency"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("IntercompanyGLCurrency", Value)
        End Set
    End Property
    ''' <summary>
    ''' The binding hint names the list a bound control should draw its currency choices from.
    ''' </summary>
    <ParenthesizePropertyName(True), DisplayNameAttribute("Intercompany GL Currency")> _
    <BindingHintAttribute("{ ""targetListName"" : ""IntercompanyGLCurrencyList""}")> _
    Public Property IntercompanyGLCurrencyString() As String Implements CALNENIX.API.AccountingInfo.IARTransactionDetail.IntercompanyGLCurrencyString
        Get
            ' Reads the same "IntercompanyGLCurrency" key with the True flag to get its string
            ' form, so both properties share one stored value.
            Return CType(Getter("IntercompanyGLCurrency", True), String)
        End Get
        Set(ByVal Value As String)
            ' Uses the list of the current code object to find the entry matching the text, then
            ' stores the result through the ICode setter. The current value must therefore be
            ' non-null before text is assigned.
            [IntercompanyGLCurrency] = [IntercompanyGLCurrency].List(Value).ToCodeObject()
        End Set
    End Property

    <Description("Intercompany GL Xrate")> _
    Public Overridable Property IntercompanyGLXrate() As Decimal Implements IARTransactionDetail.IntercompanyGLXrate
        Get
            ' The exchange rate is kept as a Decimal so the converted amounts keep full precision.
            Return CType(Getter("IntercompanyGLXrate"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("IntercompanyGLXrate", Value)
        End Set
    End Property

    <Description("Consolidated GL Transaction Number")> _
    Public Overridable Property ConsolidatedGLTransactionNumber() As Long Implements IARTransactionDetail.ConsolidatedGLTransactionNumber
        Get
            Return CType(Getter("ConsolidatedGLTransactionNumber"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("ConsolidatedGLTransactionNumber", Value)
        End Set
    End Property

    <Description("Consolidated GL Currency")> _
    Public Overridable Property ConsolidatedGLCurrency() As ICode Implements IARTransactionDetail.ConsolidatedGLCurrency
        Get
            Return CType(Getter("ConsolidatedGLCurrency"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ConsolidatedGLCurrency", Value)
        End Set
    End Property
    <ParenthesizePropertyName(True), DisplayNameAttribute("Consolidated GL Currency")> _
    <BindingHintAttribute("{ ""targetListName"" : ""ConsolidatedGLCurrencyList""}")> _
    Public Property ConsolidatedGLCurrencyString() As String Implements CALNENIX.API.AccountingInfo.IARTransactionDetail.ConsolidatedGLCurrencyString
        Get
            ' Like the intercompany currency, this reads the shared key with the True flag to get
            ' the string form.
            Return CType(Getter("ConsolidatedGLCurrency", True), String)
        End Get
        Set(ByVal Value As String)
            ' Resolves the text through the current consolidated currency's list, so that property
            ' must already hold a code object.
            [ConsolidatedGLCurrency] = [ConsolidatedGLCurrency].List(Value).ToCodeObject()
        End Set
    End Property

    <Description("Consolidated GL Xrate")> _
    Public Overridable Property ConsolidatedGLXrate() As Decimal Implements IARTransactionDetail.ConsolidatedGLXrate
        Get
            Return CType(Getter("ConsolidatedGLXrate"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("ConsolidatedGLXrate", Value)
        End Set
    End Property

    <Description("Added By")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IARTransactionDetail.AddedBy
        Get
            ' Has no setter, so this value only comes from whatever fills the store.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    <Description("Added On")> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IARTransactionDetail.AddedOn
        Get
            ' In VB, Date is the same type as DateTime, so the cast matches the declared return
            ' type.
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

#End Region

#Region " Child Properties "

    <Description("Account Info")> _
    Public Overridable ReadOnly Property AccountInfo() As IGLAccountMaster Implements IARTransactionDetail.AccountInfo
        Get
            ' The related account object is read from the store under the "AccountInfo" key and
            ' cannot be replaced through this object.
            Return CType(Getter("AccountInfo"), IGLAccountMaster)
        End Get
    End Property

#End Region

#Region " Property Descriptor Collection "

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The array order sets the order of the returned descriptors, and each name must match a
        ' property name exactly.
        Dim properties As String() = { _
                    "ARTransactionNumber", _
                    "OrganizationId", _
                    "Account", _
                    "TransactionFunctionCode", _
                    "OrderNumber", _
                    "OrderLineNumber", _
                    "CompanyNumber", _
                    "BaseAmount", _
                    "IntercompanyGLTransactionNumber", _
                    "IntercompanyGLCurrency", _
                    "IntercompanyGLXrate", _
                    "ConsolidatedGLTransactionNumber", _
                    "ConsolidatedGLCurrency", _
                    "ConsolidatedGLXrate", _
                    "AddedBy", _
                    "AddedOn"}

        ' Only properties marked Bindable(True) are returned.
        Dim attributes As Attribute() = {New BindableAttribute(True)}
        ' Looks up the type that App maps to IARTransactionDetail rather than using this class
        ' directly, so the descriptors follow whichever type is registered for the interface.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IARTransactionDetail)), attributes).Sort(properties)
    End Function

#End Region

#Region " Non-creatable child properties "
    ''' <summary>
    ''' Starts empty so the property does not return Nothing unless assigned. Friend access lets
    ''' code in the same assembly fill it without going through Setter.
    ''' </summary>
    Friend _AccountDescription As String = String.Empty

    ''' <summary>
    ''' The read-only expandable converter shows the value in property grids without allowing edits.
    ''' </summary>
    <TypeConverter(GetType(ReadOnlyExpandableObjectConverter))> _
    Public Overridable ReadOnly Property AccountDescription() As String Implements IARTransactionDetail.AccountDescription
        Get
            Return _AccountDescription
        End Get
    End Property
#End Region

End Class
End Namespace
