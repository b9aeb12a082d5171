' Exposes one record of a temporary AR transaction detail set as a typed business object whose
' values all live in the field store inherited from BusinessObject. Each property reads and writes
' that store by field name through Getter and Setter, and the getters convert the stored value
' with CLng, CDec, CStr or CDate. The two currency fields hold code objects, and each has a
' companion String property that reads the field as text and turns a text value back into a code
' object. AddedBy and AddedOn can be read but not set here. The shared PropertyDescriptors method
' gives data binding a fixed column order for all seventeen fields.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace MiscellaneousInfo

<System.ComponentModel.Description("Tmp FAR670 AR Transaction Detail")> _
<Serializable()> _
Public Class TmpFAR670ARTransactionDetail
    Inherits BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail


#Region "Constructors"

    ''' <summary>
    ''' A parameterless constructor, left to the base class to initialise, with no container or data
    ''' row supplied here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is tied to its owning collection without any
    ''' existing data row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow owned by the given collection, so the property getters read that
    ''' row's values through Getter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, without a container or a row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Required by the Serializable attribute so that deserialization can rebuild the object; the
    ''' base class restores its state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Names the collection type that holds these objects, so that base-class code working
            ' from ContainerType produces a TmpFAR670ARTransactionDetails.
            Return GetType(TmpFAR670ARTransactionDetails)
        End Get
    End Property

#Region "Generated properties"

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property ARTransactionNumber() As Long Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.ARTransactionNumber
        Get
            ' The field name passed to Getter must match the stored column name exactly, and CLng
            ' then converts the untyped value to the declared Long.
            Return CLng(Getter("ARTransactionNumber"))
        End Get
        Set(ByVal Value As Long)
            ' All writes go through Setter with the same field name as the getter, so the read and
            ' write sides of a property stay paired.
            Setter("ARTransactionNumber", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property Account() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.Account
        Get
            Return CStr(Getter("Account"))
        End Get
        Set(ByVal Value As String)
            Setter("Account", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property TransactionFunctionCode() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.TransactionFunctionCode
        Get
            Return CStr(Getter("TransactionFunctionCode"))
        End Get
        Set(ByVal Value As String)
            Setter("TransactionFunctionCode", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property OrderNumber() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property OrderLineNumber() As Decimal Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.OrderLineNumber
        Get
            ' The getter converts with CDec, so an integer that is stored comes back as a Decimal,
            ' for example 3 becomes 3D.
            Return CDec(Getter("OrderLineNumber"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("OrderLineNumber", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property CompanyNumber() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.CompanyNumber
        Get
            Return CStr(Getter("CompanyNumber"))
        End Get
        Set(ByVal Value As String)
            Setter("CompanyNumber", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property BaseAmount() As Decimal Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.BaseAmount
        Get
            Return CDec(Getter("BaseAmount"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("BaseAmount", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property IntercompanyGLTransactionNumber() As Long Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.IntercompanyGLTransactionNumber
        Get
            Return CLng(Getter("IntercompanyGLTransactionNumber"))
        End Get
        Set(ByVal Value As Long)
            Setter("IntercompanyGLTransactionNumber", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property IntercompanyGLCurrency() As ICode Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.IntercompanyGLCurrency
        Get
            ' This field holds a code object, so the generic Getter returns it already typed as
            ' ICode instead of converting it afterwards.
            Return Getter(Of ICode)("IntercompanyGLCurrency")
        End Get
        Set(ByVal Value As ICode)
            Setter("IntercompanyGLCurrency", Value)
        End Set
    End Property

    ''' <summary>
    ''' A text view of the same IntercompanyGLCurrency field, for callers that work with the
    ''' currency as a string.
    ''' </summary>
    Public Property IntercompanyGLCurrencyString() As String
        Get
            ' Reads the same field name as the ICode property, with an extra True argument to
            ' Getter that the code-object getter does not pass.
            Return Getter(Of String)("IntercompanyGLCurrency", True)
        End Get
        Set(ByVal Value As String)
            ' Finds Value in the List reached from the current code object and converts the match
            ' with ToCodeObject. It then assigns through the ICode property, so the stored field
            ' always receives a code object and never raw text.
            IntercompanyGLCurrency = IntercompanyGLCurrency.List(Value).ToCodeObject
        End Set
    End Property

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property IntercompanyGLExchangeRate() As Decimal Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.IntercompanyGLExchangeRate
        Get
            Return CDec(Getter("IntercompanyGLExchangeRate"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("IntercompanyGLExchangeRate", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property ConsolidatedGLTransactionNumber() As Long Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.ConsolidatedGLTransactionNumber
        Get
            Return CLng(Getter("ConsolidatedGLTransactionNumber"))
        End Get
        Set(ByVal Value As Long)
            Setter("ConsolidatedGLTransactionNumber", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property ConsolidatedGLCurrency() As ICode Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.ConsolidatedGLCurrency
        Get
            Return Getter(Of ICode)("ConsolidatedGLCurrency")
        End Get
        Set(ByVal Value As ICode)
            Setter("ConsolidatedGLCurrency", Value)
        End Set
    End Property

    Public Property ConsolidatedGLCurrencyString() As String
        Get
            ' The same pattern as IntercompanyGLCurrencyString, applied to the consolidated
            ' currency field.
            Return Getter(Of String)("ConsolidatedGLCurrency", True)
        End Get
        Set(ByVal Value As String)
            ' Looks up the text through the current ConsolidatedGLCurrency's List and stores the
            ' resulting code object through the typed property.
            ConsolidatedGLCurrency = ConsolidatedGLCurrency.List(Value).ToCodeObject
        End Set
    End Property

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property ConsolidatedGLExchangeRate() As Decimal Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.ConsolidatedGLExchangeRate
        Get
            Return CDec(Getter("ConsolidatedGLExchangeRate"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("ConsolidatedGLExchangeRate", Value)
        End Set
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property


    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property ReportingJobId() As String Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail.ReportingJobId
        Get
            Return CStr(Getter("ReportingJobId"))
        End Get
        Set(ByVal Value As String)
            Setter("ReportingJobId", Value)
        End Set
    End Property


    ''' <summary>
    ''' Builds the descriptor collection that data binding uses for this type, with the columns in
    ''' declaration order rather than alphabetical order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' In VB the array bound is the last index, so Names(16) holds seventeen entries, indexed 0
        ' through 16, one for each property that has an interface member.
        Dim Names(16) As String
        ' A one-element attribute array, with the single Bindable attribute placed at index 0.
        Dim Attr(0) As Attribute
        ' The string currency companions are not in this list, because only the field names that
        ' match the interface properties are used.
        Names(0) = "ARTransactionNumber"
        Names(1) = "OrganizationId"
        Names(2) = "Account"
        Names(3) = "TransactionFunctionCode"
        Names(4) = "OrderNumber"
        Names(5) = "OrderLineNumber"
        Names(6) = "CompanyNumber"
        Names(7) = "BaseAmount"
        Names(8) = "IntercompanyGLTransactionNumber"
        Names(9) = "IntercompanyGLCurrency"
        Names(10) = "IntercompanyGLExchangeRate"
        Names(11) = "ConsolidatedGLTransactionNumber"
        Names(12) = "ConsolidatedGLCurrency"
        Names(13) = "ConsolidatedGLExchangeRate"
        Names(14) = "AddedBy"
        Names(15) = "AddedOn"
        Names(16) = "ReportingJobId"
        ' BindableAttribute(True) matches the attribute placed on each interface property, and it
        ' is passed to GetProperties together with the resolved type.
        Attr(0) = New System.ComponentModel.BindableAttribute(True)
        ' The descriptors are fetched for the type resolved from the interface rather than for
        ' this class directly. PropertyDescriptorCollection.Sort(Names) then puts the named
        ' properties first in array order and sorts any others alphabetically after them.
        Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactionDetail)), Attr).Sort(Names)
    End Function

#End Region

End Class

End Namespace
