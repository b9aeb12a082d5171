' Represents one subscription audit history record as a business object whose data values are read
' and written by string key through the base class Getter and Setter. An instance can be tied to a
' containing collection and to an existing DataRow. ContainerType names SubscriptionAuditHistories
' as the collection that holds these items. TotalQualified is the one value in this class kept
' outside that key-based store, in a Friend field. The shared PropertyDescriptors method gives
' data-binding code the bindable properties of whatever concrete type the App maps to the item
' interface, in a fixed order.
Namespace SubscriptionInfo

<Serializable(), _
 System.ComponentModel.Description("Subscription Audit History")> _
Public Class SubscriptionAuditHistory
    Inherits API.Core.BusinessObject
    Implements API.SubscriptionInfo.ISubscriptionAuditHistory

    ''' <summary>
    ''' Backs TotalQualified and is not stored through Setter, so it stays at the Long default of 0
    ''' until code in the same assembly, which Friend access allows, assigns it.
    ''' </summary>
    Friend _TotalQualified As Long
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Attaches the new item to a collection with no source row yet; Nothing fills the row argument
    ''' of the two-argument base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    
    ''' <summary>
    ''' Uses the same base constructor as the container-only overload, but passes a real DataRow
    ''' instead of Nothing.
    ''' </summary>
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    
    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; it forwards info and
    ''' context to the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region ' New
#Region " Initialization Methods "

#End Region ' Initialization Methods
#Region "Properties"
    
    ''' <summary>
    ''' Returns the collection type for this item, not an instance of it.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(SubscriptionAuditHistories)
        End Get
    End Property

    ''' <summary>
    ''' Each data property passes a string key to Getter and Setter, and only that key reaches the
    ''' base class, so the key and the property must be edited together.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements API.SubscriptionInfo.ISubscriptionAuditHistory.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements API.SubscriptionInfo.ISubscriptionAuditHistory.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property ParentProduct() As String Implements API.SubscriptionInfo.ISubscriptionAuditHistory.ParentProduct
        Get
            Return Getter("ParentProduct")
        End Get
        Set(ByVal Value As String)
            Setter("ParentProduct", Value)
        End Set
    End Property

    Public Overridable Property StatementDate() As Date Implements API.SubscriptionInfo.ISubscriptionAuditHistory.StatementDate
        Get
            Return Getter("StatementDate")
        End Get
        Set(ByVal Value As Date)
            Setter("StatementDate", Value)
        End Set
    End Property

    Public Overridable Property PostExpire() As Decimal Implements API.SubscriptionInfo.ISubscriptionAuditHistory.PostExpire
        Get
            Return Getter("PostExpire")
        End Get
        Set(ByVal Value As Decimal)
            Setter("PostExpire", Value)
        End Set
    End Property

    Public Overridable Property AverageAnnualPrice() As Decimal Implements API.SubscriptionInfo.ISubscriptionAuditHistory.AverageAnnualPrice
        Get
            Return Getter("AverageAnnualPrice")
        End Get
        Set(ByVal Value As Decimal)
            Setter("AverageAnnualPrice", Value)
        End Set
    End Property

    Public Overridable Property QualifiedNonPaid() As Decimal Implements API.SubscriptionInfo.ISubscriptionAuditHistory.QualifiedNonPaid
        Get
            Return Getter("QualifiedNonPaid")
        End Get
        Set(ByVal Value As Decimal)
            Setter("QualifiedNonPaid", Value)
        End Set
    End Property

    Public Overridable Property CirculationClaimYear() As Decimal Implements API.SubscriptionInfo.ISubscriptionAuditHistory.CirculationClaimYear
        Get
            Return Getter("CirculationClaimYear")
        End Get
        Set(ByVal Value As Decimal)
            Setter("CirculationClaimYear", Value)
        End Set
    End Property

    Public Overridable Property QualifiedPaid() As Decimal Implements API.SubscriptionInfo.ISubscriptionAuditHistory.QualifiedPaid
        Get
            Return Getter("QualifiedPaid")
        End Get
        Set(ByVal Value As Decimal)
            Setter("QualifiedPaid", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties below have no setter, so through this class and its interface they can
    ''' only be read.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.SubscriptionInfo.ISubscriptionAuditHistory.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements API.SubscriptionInfo.ISubscriptionAuditHistory.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements API.SubscriptionInfo.ISubscriptionAuditHistory.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.SubscriptionInfo.ISubscriptionAuditHistory.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.SubscriptionInfo.ISubscriptionAuditHistory.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' Returned straight from the Friend field rather than through Getter, and absent from the name
    ''' list in PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property TotalQualified() As Long Implements API.SubscriptionInfo.ISubscriptionAuditHistory.TotalQualified
        Get
            Return _TotalQualified
        End Get
    End Property
#End Region ' Properties
#Region " Methods "
    
    ''' <summary>
    ''' Builds a one-element attribute array holding Bindable(True) and passes it, with the concrete
    ''' type the App maps to the item interface, to TypeCache.GetProperties. Sort(df) then puts the
    ''' listed names first in array order, followed by any other properties in the collection's
    ''' default order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As System.Attribute = Nothing
        ' A name listed here only fixes its position; Sort reorders the descriptors it is given
        ' and adds none that the lookup did not return.
        Dim df() As String = New String() { _
			"OrganizationId", _
			"OrganizationUnitId", _
			"ParentProduct", _
			"StatementDate", _
			"PostExpire", _
			"AverageAnnualPrice", _
			"QualifiedNonPaid", _
			"CirculationClaimYear", _
			"QualifiedPaid", _
			"AddedBy", _
			"AddedOn", _
			"ChangedBy", _
			"ChangedOn", _
			"ConcurrencyId"}
        ' ReDim with upper bound 0 gives exactly one slot, replacing the Nothing the array was
        ' declared with.
        ReDim attributes(0)
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionAuditHistory)), attributes).Sort(df)
    End Function
#End Region ' Methods
End Class
End Namespace
