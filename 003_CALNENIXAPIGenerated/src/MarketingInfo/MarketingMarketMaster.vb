' Represents one marketing market record as a business object whose data lives in the base class.
' Each property reads and writes its column by name through Getter and Setter, casting the stored
' object to the declared type. The three code fields each have a string companion that turns text
' into a code object and then assigns it through the typed property, so both paths end in the same
' Setter call. Read-only properties expose audit columns, related collections and linked records.
' PropertyDescriptors supplies the bindable properties in a fixed order for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API


Namespace MarketingInfo

''' <summary>
''' Serializable works together with the SerializationInfo constructor below, so instances can
''' round-trip through .NET serialization.
''' </summary>
<System.Serializable, System.ComponentModel.Description("Marketing Market Master")> _
Public Class MarketingMarketMaster
    Inherits BusinessObject
    Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster

    ''' <summary>
    ''' Backing value for IsActive. It is Friend rather than Private so other code in the assembly
    ''' can set it. Nothing in this class assigns it, so here it keeps its default of False.
    ''' </summary>
    Friend _IsActive As Boolean

    ''' <summary>
    ''' Backing value for IsCodeValid, with the same Friend access and the same default of False as
    ''' _IsActive.
    ''' </summary>
    Friend _IsCodeValid As Boolean


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is cast to DataRow so that overload resolution picks the base constructor taking
        ' a container and a row. The object is attached to the container with no row passed.
        MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Hands info and context to the base class so it can restore state when the object is
        ' deserialized.
        MyBase.New(info, context)
    End Sub


    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Names the collection type that holds these objects. It has to stay in step with
            ' MarketingMarketMasters.
            Return GetType(MarketingMarketMasters)
        End Get
    End Property


    <DesignOnly(False)> _
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.OrganizationId
        Get
            ' Casts whatever Getter returns. For the Date, Boolean, Integer, Decimal and Long
            ' properties in this class, a Nothing result becomes that type's default value, for
            ' example False or 0, while a stored value of an unconvertible type makes CType throw.
            Return CType(Me.Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationId", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.OrganizationUnitId
        Get
            Return CType(Me.Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationUnitId", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property Description() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.Description
        Get
            Return CType(Me.Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Description", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property MarketDate() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.MarketDate
        Get
            Return CType(Me.Getter("MarketDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("MarketDate", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property CampaignCode() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.CampaignCode
        Get
            Return CType(Me.Getter("CampaignCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("CampaignCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Overloaded Property for a field of type CALNENIX.API.Core.Code
    ''' </summary>
    ''' <exclude />
    Property CampaignCodeString() As String
        Get
            ' Reads the same CampaignCode field through the Getter overload with a True flag, then
            ' converts the result to text with CStr.
            Return CStr(Me.Getter("CampaignCode", True))
        End Get
        Set(ByVal value As String)
            ' Looks the text up through the List of the CampaignCode object currently held and
            ' converts the match with ToCodeObject. The result is assigned through the
            ' CampaignCode property, so it reaches Setter exactly as a direct assignment would.
            ' Setting CampaignCodeString to "X" therefore ends as CampaignCode =
            ' CampaignCode.List("X").ToCodeObject.
            CampaignCode = CampaignCode.List(value).ToCodeObject
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property AgencyMasterCustomer() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.AgencyMasterCustomer
        Get
            Return CType(Me.Getter("AgencyMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("AgencyMasterCustomer", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property AgencySubCustomer() As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.AgencySubCustomer
        Get
            Return CType(Me.Getter("AgencySubCustomer"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("AgencySubCustomer", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property DepartmentCode() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.DepartmentCode
        Get
            Return CType(Me.Getter("DepartmentCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("DepartmentCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Overloaded Property for a field of type CALNENIX.API.Core.Code
    ''' </summary>
    ''' <exclude />
    Property DepartmentCodeString() As String
        Get
            Return CStr(Me.Getter("DepartmentCode", True))
        End Get
        Set(ByVal value As String)
            ' Uses the same lookup-then-assign path as CampaignCodeString, but goes through the
            ' DepartmentCode object's List, so the text is resolved against that code's list.
            DepartmentCode = DepartmentCode.List(value).ToCodeObject
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property PromotionCode() As ICode Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.PromotionCode
        Get
            Return CType(Me.Getter("PromotionCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("PromotionCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Overloaded Property for a field of type CALNENIX.API.Core.Code
    ''' </summary>
    ''' <exclude />
    Property PromotionCodeString() As String
        Get
            Return CStr(Me.Getter("PromotionCode", True))
        End Get
        Set(ByVal value As String)
            ' Uses the same lookup path as the other code strings, resolved through the
            ' PromotionCode object's List and assigned back through the PromotionCode property.
            PromotionCode = PromotionCode.List(value).ToCodeObject
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property MarketingCost() As Decimal Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.MarketingCost
        Get
            Return CType(Me.Getter("MarketingCost"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("MarketingCost", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.ActiveFlag
        Get
            Return CType(Me.Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("ActiveFlag", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property ValidFrom() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.ValidFrom
        Get
            Return CType(Me.Getter("ValidFrom"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("ValidFrom", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property ValidTo() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.ValidTo
        Get
            Return CType(Me.Getter("ValidTo"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("ValidTo", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.AddedBy
        Get
            ' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so
            ' callers of this class can only read them.
            Return CType(Me.Getter("AddedBy"), String)
        End Get
    End Property
    <DesignOnly(False)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.AddedOn
        Get
            Return CType(Me.Getter("AddedOn"), Date)
        End Get
    End Property
    <DesignOnly(False)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.ChangedBy
        Get
            Return CType(Me.Getter("ChangedBy"), String)
        End Get
    End Property
    <DesignOnly(False)> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.ChangedOn
        Get
            Return CType(Me.Getter("ChangedOn"), Date)
        End Get
    End Property
    <DesignOnly(True)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.ConcurrencyId
        Get
            ' DesignOnly(True) marks ConcurrencyId as design-time only, unlike every other
            ' property here. It is read-only, so callers cannot change the stored value through
            ' this class.
            Return CType(Me.Getter("ConcurrencyId"), Long)
        End Get
    End Property
    <DesignOnly(False), Browsable(False)> _
    Public Overridable ReadOnly Property MailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.MailMasters
        Get
            ' Browsable(False) hides this collection from property browsers. The value is whatever
            ' Getter holds for MailMasters, cast to the collection interface.
            Return CType(Me.Getter("MailMasters"), CALNENIX.API.MarketingInfo.IMarketingMailMasters)
        End Get
    End Property
    <DesignOnly(False), Browsable(False)> _
    Public Overridable ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingMarketDetails Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.Details
        Get
            Return CType(Me.Getter("Details"), CALNENIX.API.MarketingInfo.IMarketingMarketDetails)
        End Get
    End Property
    <DesignOnly(False), Browsable(False)> _
    Public Overridable ReadOnly Property AgencyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.AgencyCustomerInfo
        Get
            ' Like the other linked records, AgencyCustomerInfo is read-only. Only
            ' AgencyMasterCustomer and AgencySubCustomer are settable here.
            Return CType(Me.Getter("AgencyCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property
    <DesignOnly(False)> _
    Public Overridable Property MarketCode() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.MarketCode
        Get
            Return CType(Me.Getter("MarketCode"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("MarketCode", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable ReadOnly Property IsActive() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.IsActive
        Get
            ' Returns the Friend field, not the ActiveFlag column. Nothing in this class keeps the
            ' two in step.
            Return _IsActive
        End Get
    End Property
    <DesignOnly(False)> _
    Public Overridable ReadOnly Property IsCodeValid() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.IsCodeValid
        Get
            ' Returns the Friend field _IsCodeValid directly. No check against MarketCode happens
            ' in this getter.
            Return _IsCodeValid
        End Get
    End Property
    ''' <exclude />
    <DesignOnly(False), Browsable(False)> _
    Public Overridable ReadOnly Property MarketUsageList() As CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.MarketUsageList
        Get
            Return CType(Me.Getter("MarketUsageList"), CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList)
        End Get
    End Property
    <DesignOnly(False)> _
    Public Overridable Property QualifiesForFreeShippingFlag() As Boolean Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.QualifiesForFreeShippingFlag
        Get
            Return CType(Me.Getter("QualifiesForFreeShippingFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("QualifiesForFreeShippingFlag", Value)
        End Set
    End Property
    <DesignOnly(False)> _
    Public Overridable Property FreeShippingId() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.FreeShippingId
        Get
            Return CType(Me.Getter("FreeShippingId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("FreeShippingId", Value)
        End Set
    End Property

    <DesignOnly(False), Browsable(False)> _
    Public Overridable ReadOnly Property FreeShippingInfo() As CALNENIX.API.OrderInfo.IOrderFreeShipping Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.FreeShippingInfo
        Get
            ' FreeShippingInfo is read-only. Of the free-shipping members, only FreeShippingId and
            ' QualifiesForFreeShippingFlag can be set from this class.
            Return CType(Me.Getter("FreeShippingInfo"), CALNENIX.API.OrderInfo.IOrderFreeShipping)
        End Get
    End Property


    Public Overridable Sub CalculateResults(ByVal ProspectResult As Long, ByVal CustomerResult As Long, ByVal TotalAmount As Double, ByVal ListCost As Double, ByVal TotalNoOfOrders As Long, ByVal TotalNoOfPeople As Long, ByVal CustomerClass As String, ByVal CustomerStatus As String, ByVal RecordType As String, ByVal Subsystem As String, ByVal ListCode As String, ByVal MarketCode As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Responses As Long, ByVal ListEffectiveNess As Double) Implements CALNENIX.API.MarketingInfo.IMarketingMarketMaster.CalculateResults
        ' The method is Overridable, and this implementation throws on every call without reading
        ' any of its sixteen parameters. Callers only get results from an override in a subclass.
        Throw New NotImplementedException(" CalculateResults is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Builds the descriptor list used for binding. It filters the properties of the API type
    ''' registered for IMarketingMarketMaster down to bindable ones, then orders them by the names
    ''' array.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Attrs As Attribute()
        Dim descriptors As PropertyDescriptorCollection
        ' Declaring names(20) gives 21 slots, indices 0 through 20, which matches the 21
        ' assignments below. Adding a name means raising this bound first.
        Dim names(20) As String

        ' Attrs holds exactly one element, the single attribute used as the filter.
        ReDim Attrs(0)

        names(0) = "OrganizationId"
        names(1) = "OrganizationUnitId"
        names(2) = "Description"
        names(3) = "MarketDate"
        names(4) = "CampaignCode"
        names(5) = "AgencyMasterCustomer"
        names(6) = "AgencySubCustomer"
        names(7) = "DepartmentCode"
        names(8) = "PromotionCode"
        names(9) = "MarketingCost"
        names(10) = "ActiveFlag"
        names(11) = "ValidFrom"
        names(12) = "ValidTo"
        names(13) = "AddedBy"
        names(14) = "AddedOn"
        names(15) = "ChangedBy"
        names(16) = "ChangedOn"
        names(17) = "ConcurrencyId"
        names(18) = "MarketCode"
        names(19) = "QualifiesForFreeShippingFlag"
        names(20) = "FreeShippingId"
        ' Only properties carrying Bindable(True) are meant to pass the filter. None of the
        ' properties in this class declare Bindable, so which ones pass depends on the type that
        ' GetAPITypeForInterface returns.
        Attrs(0) = New System.ComponentModel.BindableAttribute(True)
        ' Properties are fetched from the API type that App maps to the interface, not from this
        ' class directly.
        descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMarketMaster)), Attrs)
        ' PropertyDescriptorCollection.Sort puts descriptors whose names appear in the array
        ' first, in array order: OrganizationId, then OrganizationUnitId, and so on. Any other
        ' returned descriptor, such as MailMasters or IsActive, follows in alphabetical order.
        ' Names with no matching descriptor are skipped.
        Return descriptors.Sort(names)
    End Function

End Class

End Namespace
