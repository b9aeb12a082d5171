' Exposes one membership renewal order as typed properties over a data row, converting each value
' the base class's Getter returns to the declared type. Most properties are read-only, and only
' ProductId and ShortName write back through Setter. The alternate membership lookup, the
' qualified rate structures and the order total are kept in fields rather than read from the row.
' The shared PropertyDescriptors function returns the bindable properties in a fixed order, and
' ContainerType names WebMembershipRenewalOrderViewList as the collection type for these objects.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.OrderInfo

Namespace WebInfo

<Serializable(), System.ComponentModel.Description("Web Membership Renewal Order View")> _
Public Class WebMembershipRenewalOrderView
    Inherits BusinessObject
    Implements IWebMembershipRenewalOrderView

    ''' <summary>
    ''' Backs AlternateMembershipLookup directly, so values set here bypass Getter and Setter; it
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Friend _AlternateMembershipLookup As ICode
    ''' <summary>
    ''' Starts as Nothing, so QualifiedRateStructures returns Nothing until this Friend field is
    ''' assigned; callers should check before iterating.
    ''' </summary>
    Friend _QualifiedRateStructures As ArrayList
    ''' <summary>
    ''' Initialised to String.Empty so OrderTotal returns an empty string rather than Nothing when
    ''' no total has been set.
    ''' </summary>
    Friend _OrderTotal As String = String.Empty

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row to the base constructor, so this object belongs to a collection
    ''' but is not yet bound to any row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Binds the object to an existing row and its owning collection in one step; the typed
    ''' properties below read from that row through Getter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; it hands the stream data
    ''' straight to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub


    ''' <summary>
    ''' Reports the list type that holds these objects, so base-class code can work with the
    ''' matching collection type.
    ''' </summary>
    Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(WebMembershipRenewalOrderViewList)
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String Implements IWebMembershipRenewalOrderView.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IWebMembershipRenewalOrderView.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber() As String Implements IWebMembershipRenewalOrderView.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
    End Property

    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IWebMembershipRenewalOrderView.ShipMasterCustomerId
        Get
            Return CStr(Getter("ShipMasterCustomerId"))
        End Get
    End Property

    ''' <summary>
    ''' CInt turns Nothing into 0, so an absent value reads as 0, while a DBNull value throws
    ''' InvalidCastException; BillSubCustomerId converts the same way.
    ''' </summary>
    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IWebMembershipRenewalOrderView.ShipSubCustomerId
        Get
            Return CInt(Getter("ShipSubCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property Details() As IWebMembershipRenewalOrderDetailViewList Implements IWebMembershipRenewalOrderView.Details
        Get
            Return CType(Getter("Details"), IWebMembershipRenewalOrderDetailViewList)
        End Get
    End Property

    ''' <summary>
    ''' One of only two writable row-backed properties here; the new value goes through Setter under
    ''' the same "ProductId" name that Getter reads.
    ''' </summary>
    Public Overridable Property ProductId() As Integer Implements IWebMembershipRenewalOrderView.ProductId
        Get
            Return CInt(Getter("ProductId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property Description() As String Implements IWebMembershipRenewalOrderView.Description
        Get
            Return CStr(Getter("Description"))
        End Get
    End Property

    Public Overridable ReadOnly Property ParentProduct() As String Implements IWebMembershipRenewalOrderView.ParentProduct
        Get
            Return CStr(Getter("ParentProduct"))
        End Get
    End Property

    Public Overridable ReadOnly Property MemberGroup() As ICode Implements IWebMembershipRenewalOrderView.MemberGroup
        Get
            Return CType(Getter("MemberGroup"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Reads the same "MemberGroup" entry as MemberGroup but passes True as Getter's second
    ''' argument and converts the result with CStr instead of casting to ICode; RateStructureString
    ''' and RateCodeString follow the same pattern.
    ''' </summary>
    Public ReadOnly Property MemberGroupString() As String Implements IWebMembershipRenewalOrderView.MemberGroupString
        Get
            Return CStr(Getter("MemberGroup", True))
        End Get
    End Property

    Public Overridable ReadOnly Property RateStructure() As ICode Implements IWebMembershipRenewalOrderView.RateStructure
        Get
            Return CType(Getter("RateStructure"), ICode)
        End Get
    End Property

    Public ReadOnly Property RateStructureString() As String Implements IWebMembershipRenewalOrderView.RateStructureString
        Get
            Return CStr(Getter("RateStructure", True))
        End Get
    End Property

    Public Overridable ReadOnly Property RateCode() As ICode Implements IWebMembershipRenewalOrderView.RateCode
        Get
            Return CType(Getter("RateCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property RateCodeString() As String Implements IWebMembershipRenewalOrderView.RateCodeString
        Get
            Return CStr(Getter("RateCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property CurrencyCode() As String Implements IWebMembershipRenewalOrderView.CurrencyCode
        Get
            Return CStr(Getter("CurrencyCode"))
        End Get
    End Property

    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements IWebMembershipRenewalOrderView.BillMasterCustomerId
        Get
            Return CStr(Getter("BillMasterCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements IWebMembershipRenewalOrderView.BillSubCustomerId
        Get
            Return CInt(Getter("BillSubCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductCode() As String Implements IWebMembershipRenewalOrderView.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
    End Property

    Public Overridable ReadOnly Property AlternateMemberships() As IWebMembershipRenewalProdAltViewList Implements IWebMembershipRenewalOrderView.AlternateMemberships
        Get
            Return CType(Getter("AlternateMemberships"), IWebMembershipRenewalProdAltViewList)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other code-typed properties, this one keeps its value in a field, so assigning it
    ''' does not go through Setter.
    ''' </summary>
    Public Overridable Property AlternateMembershipLookup() As ICode Implements IWebMembershipRenewalOrderView.AlternateMembershipLookup
        Get
            Return _AlternateMembershipLookup
        End Get
        Set(value As ICode)
            _AlternateMembershipLookup = value
        End Set
    End Property


    Public Overridable ReadOnly Property UserDefinedField1() As String Implements IWebMembershipRenewalOrderView.UserDefinedField1
        Get
            Return CStr(Getter("UserDefinedField1"))
        End Get
    End Property

    Public Overridable ReadOnly Property UserDefinedField2() As String Implements IWebMembershipRenewalOrderView.UserDefinedField2
        Get
            Return CStr(Getter("UserDefinedField2"))
        End Get
    End Property

    Public Overridable ReadOnly Property UserDefinedField3() As String Implements IWebMembershipRenewalOrderView.UserDefinedField3
        Get
            Return CStr(Getter("UserDefinedField3"))
        End Get
    End Property

    Public Overridable ReadOnly Property UserDefinedField4() As String Implements IWebMembershipRenewalOrderView.UserDefinedField4
        Get
            Return CStr(Getter("UserDefinedField4"))
        End Get
    End Property

    Public Overridable ReadOnly Property UserDefinedField5() As String Implements IWebMembershipRenewalOrderView.UserDefinedField5
        Get
            Return CStr(Getter("UserDefinedField5"))
        End Get
    End Property

    ''' <summary>
    ''' Returns the field itself, not a copy, so callers that add to or remove from the list change
    ''' the object's own state.
    ''' </summary>
    Public Overridable ReadOnly Property QualifiedRateStructures() As ArrayList Implements IWebMembershipRenewalOrderView.QualifiedRateStructures
        Get
            Return _QualifiedRateStructures
        End Get
    End Property

    ''' <summary>
    ''' Read-only from outside; the value can only change through the Friend field _OrderTotal.
    ''' </summary>
    Public Overridable ReadOnly Property OrderTotal() As String Implements IWebMembershipRenewalOrderView.OrderTotal
        Get
            Return _OrderTotal
        End Get
    End Property


    Public Overridable ReadOnly Property ShipLabelName() As String Implements IWebMembershipRenewalOrderView.ShipLabelName
        Get
            Return CStr(Getter("ShipLabelName"))
        End Get
    End Property

    ''' <summary>
    ''' CDate turns Nothing into Date.MinValue, so a missing cycle date reads as 1 January of year 1
    ''' rather than failing; CycleEndDate behaves the same way.
    ''' </summary>
    Public Overridable ReadOnly Property CycleBeginDate() As Date Implements IWebMembershipRenewalOrderView.CycleBeginDate
        Get
            Return CDate(Getter("CycleBeginDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property CycleEndDate() As Date Implements IWebMembershipRenewalOrderView.CycleEndDate
        Get
            Return CDate(Getter("CycleEndDate"))
        End Get
    End Property

    ''' <summary>
    ''' Writable like ProductId; reads and writes both use the "ShortName" key, so a value set here
    ''' is what the getter returns next.
    ''' </summary>
    Public Overridable Property ShortName() As String Implements IWebMembershipRenewalOrderView.ShortName
        Get
            Return CStr(Getter("ShortName"))
        End Get
        Set(ByVal Value As String)
            Setter("ShortName", Value)
        End Set
    End Property

    ''' <summary>
    ''' Always throws NotImplementedException in this class. Because the method is Overridable, a
    ''' working ChangeOrder must come from a derived class, and any call that reaches this body
    ''' fails.
    ''' </summary>
    Public Overridable Function ChangeOrder(ByVal SelectedProducts As Array) As IOrderMasters Implements IWebMembershipRenewalOrderView.ChangeOrder
        Throw New NotImplementedException(" ChangeOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Shared, so binding code can get the property list without an instance; the list is built for
    ''' the API type behind IWebMembershipRenewalOrderView.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A one-element attribute array holding BindableAttribute(True) is passed to GetProperties
        ' with the type.
        Dim customAttrs(0) As Attribute
        customAttrs(0) = New System.ComponentModel.BindableAttribute(True)

        ' Update property names for your implementation of sorting the properties
        Dim sortArray(23) As String
        ' The array is declared with upper bound 23, so it holds exactly these 24 names, indexes 0
        ' to 23. Details, AlternateMemberships, AlternateMembershipLookup,
        ' QualifiedRateStructures, OrderTotal and the three String variants are not listed.
        ' PropertyDescriptorCollection.Sort places the listed names first and sorts any other
        ' returned properties alphabetically after them.
        sortArray(0) = "OrganizationId"
        sortArray(1) = "OrganizationUnitId"
        sortArray(2) = "OrderNumber"
        sortArray(3) = "ShipMasterCustomerId"
        sortArray(4) = "ShipSubCustomerId"
        sortArray(5) = "ProductId"
        sortArray(6) = "Description"
        sortArray(7) = "ParentProduct"
        sortArray(8) = "MemberGroup"
        sortArray(9) = "RateStructure"
        sortArray(10) = "RateCode"
        sortArray(11) = "CurrencyCode"
        sortArray(12) = "BillMasterCustomerId"
        sortArray(13) = "BillSubCustomerId"
        sortArray(14) = "ProductCode"
        sortArray(15) = "UserDefinedField1"
        sortArray(16) = "UserDefinedField2"
        sortArray(17) = "UserDefinedField3"
        sortArray(18) = "UserDefinedField4"
        sortArray(19) = "UserDefinedField5"
        sortArray(20) = "ShipLabelName"
        sortArray(21) = "CycleBeginDate"
        sortArray(22) = "CycleEndDate"
        sortArray(23) = "ShortName"

        ' The type is looked up from the interface through App.GetAPITypeForInterface rather than
        ' taken from this class, and the sorted collection is returned.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebMembershipRenewalOrderView)), customAttrs).Sort(sortArray)
    End Function

End Class

End Namespace
