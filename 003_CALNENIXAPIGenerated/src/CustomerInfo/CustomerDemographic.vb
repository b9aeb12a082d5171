' Represents one customer demographic record as a business object whose values are read and
' written by name through the inherited getter and setter. The code-typed properties hold ICode
' objects. Their String companions let a caller assign a code by its key, which is looked up in
' the list of the current code. The audit and concurrency values have no setters here.
' PropertyDescriptors gives data binding a bindable descriptor set in a fixed display order.
' ContainerType names CustomerDemographics as the collection these items belong to.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports CALNENIX.Shared

Namespace CustomerInfo
<Serializable()> _
<System.ComponentModel.Description("Customer Demographic")> _
Public Class CustomerDemographic
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerDemographic

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so only the container is supplied.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Reported to the base class as the collection type for this item, pairing it with
    ''' CustomerDemographics.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerDemographics)
        End Get
    End Property

#Region "Properties"

    Public Overridable Property CustomerDemographicId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.CustomerDemographicId
        Get
            Return getter("CustomerDemographicId")
        End Get
        Set(ByVal Value As Long)
            setter("CustomerDemographicId", Value)
        End Set
    End Property
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.MasterCustomerId
        Get
            Return getter("MasterCustomerId")
        End Get
        Set(ByVal Value As String)
            setter("MasterCustomerId", Value)
        End Set
    End Property
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.SubCustomerId
        Get
            Return getter("SubCustomerId")
        End Get
        Set(ByVal Value As Integer)
            setter("SubCustomerId", Value)
        End Set
    End Property
    Public Overridable Property DemographicCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.DemographicCode
        Get
            Return getter("DemographicCode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            setter("DemographicCode", Value)
        End Set
    End Property
    Public Property DemographicCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.DemographicCodeString
        Get
            ' Reads the same DemographicCode key as the ICode property, but passes an extra True
            ' to getter and hands the result back as a String.
            Return getter("DemographicCode", True)
        End Get
        Set(ByVal Value As String)
            ' Setting by string does not write the key directly. The key is looked up as an entry
            ' in the list of the current DemographicCode, turned into a code object with
            ' ToCodeObject, and stored through the DemographicCode property, so it takes the same
            ' setter path as assigning an ICode. DemographicCode must already be non-Nothing,
            ' since its List is where the lookup runs.
            Dim objWebCode As CALNENIX.API.Core.ICodeEntry

            objWebCode = DemographicCode.List.Item(Value)
            DemographicCode = objWebCode.ToCodeObject()

        End Set
    End Property
    Public Overridable Property DemographicSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.DemographicSubcode
        Get
            Return getter("DemographicSubcode")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            setter("DemographicSubcode", Value)
        End Set
    End Property
    Public Property DemographicSubcodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.DemographicSubcodeString
        Get
            Return getter("DemographicSubcode", True)
        End Get
        Set(ByVal Value As String)
            ' Same lookup-and-assign sequence as DemographicCodeString, run against the list of
            ' the current DemographicSubcode.
            Dim objWebCode As CALNENIX.API.Core.ICodeEntry

            objWebCode = DemographicSubcode.List.Item(Value)
            DemographicSubcode = objWebCode.ToCodeObject()

        End Set
    End Property
    Public Overridable Property UserD1() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.UserD1
        Get
            Return getter("UserD1")
        End Get
        Set(ByVal Value As Date)
            setter("UserD1", Value)
        End Set
    End Property
    Public Overridable Property UserD2() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.UserD2
        Get
            Return getter("UserD2")
        End Get
        Set(ByVal Value As Date)
            setter("UserD2", Value)
        End Set
    End Property
    Public Overridable Property UserN1() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.UserN1
        Get
            Return getter("UserN1")
        End Get
        Set(ByVal Value As Long)
            setter("UserN1", Value)
        End Set
    End Property
    Public Overridable Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.Comments
        Get
            Return getter("Comments")
        End Get
        Set(ByVal Value As String)
            setter("Comments", Value)
        End Set
    End Property
    ''' <summary>
    ''' The audit and concurrency values are exposed without setters, so callers can read them but
    ''' this class offers no way to assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.AddedBy
        Get
            Return getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.AddedOn
        Get
            Return getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.ChangedBy
        Get
            Return getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.ChangedOn
        Get
            Return getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.ConcurrencyId
        Get
            Return getter("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' Unlike the data properties, this flag is kept in a plain field rather than through getter
    ''' and setter, and it is not among the names PropertyDescriptors orders.
    ''' </summary>
    Public Overridable Property SelectConnectionForWalker() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerDemographic.SelectConnectionForWalker
        Get
            Return _SelectConnectionForWalker
        End Get
        Set(ByVal Value As Boolean)
            _SelectConnectionForWalker = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared Friend, so code elsewhere in the assembly can set the flag without going through
    ''' the property.
    ''' </summary>
    Friend _SelectConnectionForWalker As Boolean
#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds the descriptor collection used for binding. It fetches, through App.TypeCache, the
    ''' properties of the type App.GetAPITypeForInterface returns for ICustomerDemographic, passing
    ''' a BindableAttribute(True) argument, then orders them by the name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim pdcBase As System.ComponentModel.PropertyDescriptorCollection
        ' VB array sizes are upper indexes, so (13) gives the 14 slots filled below and (0) gives
        ' one attribute slot.
        Dim arrProperties(13) As String
        Dim arrAttributes(0) As System.Attribute

        arrProperties(0) = "CustomerDemographicId"
        arrProperties(1) = "MasterCustomerId"
        arrProperties(2) = "SubCustomerId"
        arrProperties(3) = "DemographicCode"
        arrProperties(4) = "DemographicSubcode"
        arrProperties(5) = "UserD1"
        arrProperties(6) = "UserD2"
        arrProperties(7) = "UserN1"
        arrProperties(8) = "Comments"
        arrProperties(9) = "AddedBy"
        arrProperties(10) = "AddedOn"
        arrProperties(11) = "ChangedBy"
        arrProperties(12) = "ChangedOn"
        arrProperties(13) = "ConcurrencyId"

        '--------------------------------------------------------------
        ' add any attributes here which need to be included in the
        'pdc.
        arrAttributes(0) = New System.ComponentModel.BindableAttribute(True)

        '--------------------------------------------------------------
        ' changed to use GetProperties rather than TypeDescriptor to hit cache
        pdcBase = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDemographic)), arrAttributes)
        ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
        ' descriptors first in this exact order and any others after them alphabetically.
        ' DemographicCodeString, for example, is not named, so if present it falls behind
        ' ConcurrencyId.
        Return pdcBase.Sort(arrProperties)

    End Function

#End Region

End Class
End Namespace
