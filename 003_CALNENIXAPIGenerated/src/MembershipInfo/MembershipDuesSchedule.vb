' Represents one membership dues schedule as a business object whose data lives in the inherited
' field storage. Each property reads and writes that storage by field name through Getter and
' Setter. Code-valued fields are exposed twice: once as an ICode and once as a String, and both
' forms share the same stored field. The related details, order details, pricing list and
' associates are read-only and cast to their interfaces. PropertyDescriptors supplies property
' descriptors in a fixed display order for callers that bind to this type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.ProductInfo

Namespace MembershipInfo
''' <summary>
''' Serializable works together with the SerializationInfo/StreamingContext constructor below, which
''' hands the stored state to the base class when an instance is deserialized.
''' </summary>
<Serializable>
<Description("Membership Dues Schedule")>
Public Class MembershipDuesSchedule
    Inherits BusinessObject
    Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is passed as the row, so this form differs from the next constructor only in
        ' having no DataRow to start from.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection type that holds these objects, so the base class can relate a schedule
    ''' to a MembershipDuesSchedules container.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(MembershipDuesSchedules)
        End Get
    End Property

    Public Overridable Property ScheduleId() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ScheduleId
        Get
            Return CStr(Getter("ScheduleId"))
        End Get
        Set(Value As String)
            Setter("ScheduleId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property Description() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        Set(Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ActiveFlag
        Get
            ' CBool turns a Nothing result into False, so an unset flag reads as False.
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable Property BasisCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.BasisCategoryCode
        Get
            Return CType(Getter("BasisCategoryCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
            Setter("BasisCategoryCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Reads the same BasisCategoryCode field as the ICode property above, with True passed to
    ''' Getter, so the two views never hold separate values.
    ''' </summary>
    Public Property BasisCategoryCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.BasisCategoryCodeString
        Get
            Return CStr(Getter("BasisCategoryCode", True))
        End Get
        Set(Value As String)
            ' The lookup goes through the List of the current BasisCategoryCode, so a code object
            ' must already be present before a string is assigned. The result is assigned through
            ' the ICode property, which means Setter always stores an ICode and never the raw
            ' string.
            BasisCategoryCode = BasisCategoryCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property BasisTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.BasisTypeCode
        Get
            Return CType(Getter("BasisTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
            Setter("BasisTypeCode", Value)
        End Set
    End Property
    Public Property BasisTypeCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.BasisTypeCodeString
        Get
            ' Same pattern as BasisCategoryCodeString: the getter reads the shared BasisTypeCode
            ' field with the True flag.
            Return CStr(Getter("BasisTypeCode", True))
        End Get
        Set(Value As String)
            BasisTypeCode = BasisTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property LimitAssociatesFlag() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.LimitAssociatesFlag
        Get
            Return CBool(Getter("LimitAssociatesFlag"))
        End Get
        Set(Value As Boolean)
            Setter("LimitAssociatesFlag", Value)
        End Set
    End Property

    Public Overridable Property DefaultAssociatesAllowed() As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.DefaultAssociatesAllowed
        Get
            ' CInt turns a Nothing result into 0.
            Return CInt(Getter("DefaultAssociatesAllowed"))
        End Get
        Set(Value As Integer)
            Setter("DefaultAssociatesAllowed", Value)
        End Set
    End Property

    Public Overridable Property ScheduleApproachCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ScheduleApproachCode
        Get
            Return CType(Getter("ScheduleApproachCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
            Setter("ScheduleApproachCode", Value)
        End Set
    End Property
    Public Property ScheduleApproachCodeString As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ScheduleApproachCodeString
        Get
            Return CStr(Getter("ScheduleApproachCode", True))
        End Get
        Set(Value As String)
            ' As with the other string setters, this resolves Value against the list of the
            ' current ScheduleApproachCode and stores the resulting code object.
            ScheduleApproachCode = ScheduleApproachCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The audit fields from here down to ConcurrencyId have no setter, so code outside the base
    ''' class cannot change them through this type.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.AddedOn
        Get
            ' CDate turns a Nothing result into the default Date rather than raising an error.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' The related collections have no setter. CType throws InvalidCastException if Getter returns
    ''' an object that does not implement the requested interface.
    ''' </summary>
    Public Overridable ReadOnly Property Details() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.Details
        Get
            Return CType(Getter("Details"), CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.OrderDetails
        Get
            Return CType(Getter("OrderDetails"), CALNENIX.API.OrderInfo.IOrderDetails)
        End Get
    End Property

    Public Overridable ReadOnly Property ProductPricingList() As CALNENIX.API.ProductInfo.IProductPricingList Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.ProductPricingList
        Get
            Return CType(Getter("ProductPricingList"), CALNENIX.API.ProductInfo.IProductPricingList)
        End Get
    End Property

    ''' <summary>
    ''' Friend lets code in the same assembly set this flag, while outside callers only see the
    ''' read-only property. The value is held in this field rather than in Getter storage, and it
    ''' does not appear in PropertyDescriptors' ordered list.
    ''' </summary>
    Friend _IsPricingLinkedToSchedule As Boolean

    Public Overridable ReadOnly Property IsPricingLinkedToSchedule() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.IsPricingLinkedToSchedule
        Get
            Return _IsPricingLinkedToSchedule
        End Get
    End Property

    Public Overridable ReadOnly Property AssociatesBySchedule() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedule.AssociatesBySchedule
        Get
            Return CType(Getter("AssociatesBySchedule"), CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates)
        End Get
    End Property

    ''' <summary>
    ''' Builds the descriptor collection for the API type registered for IMembershipDuesSchedule and
    ''' orders it by the fixed name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 14 gives 15 slots, one for each stored field in the list below. The
        ' string code views, the related collections and IsPricingLinkedToSchedule are not listed.
        Dim OrderedList(14) As String
        Dim PropertyAttributes(0) As Attribute

        OrderedList(0) = "ScheduleId"
        OrderedList(1) = "OrganizationId"
        OrderedList(2) = "OrganizationUnitId"
        OrderedList(3) = "Description"
        OrderedList(4) = "ActiveFlag"
        OrderedList(5) = "BasisCategoryCode"
        OrderedList(6) = "BasisTypeCode"
        OrderedList(7) = "LimitAssociatesFlag"
        OrderedList(8) = "DefaultAssociatesAllowed"
        OrderedList(9) = "ScheduleApproachCode"
        OrderedList(10) = "AddedBy"
        OrderedList(11) = "AddedOn"
        OrderedList(12) = "ChangedBy"
        OrderedList(13) = "ChangedOn"
        OrderedList(14) = "ConcurrencyId"
        ' This single-element attribute array is passed to TypeCache.GetProperties together with
        ' the resolved type.
        PropertyAttributes(0) = New BindableAttribute(True)
        ' PropertyDescriptorCollection.Sort with a name array puts the listed names first in array
        ' order and the remaining properties after them alphabetically. For example, ScheduleId
        ' comes first and ConcurrencyId fifteenth, while a property such as Details, if returned,
        ' would follow ConcurrencyId.
        Return APP.TypeCache.GetProperties(APP.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)), PropertyAttributes).Sort(OrderedList)
    End Function

End Class
End Namespace
