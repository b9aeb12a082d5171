' Represents one new-renewal detail row of a subscription audit as a business object whose values
' are read and written by string key through the base class Getter and Setter. Its key strings
' match the Name values that SubscriptionAuditNewRenewalDetails.InitializeSchema registers for
' SUB_AUDIT_NEW_RENEW_DETAIL, and ContainerType points back to that collection class. The shared
' PropertyDescriptors method returns the bindable properties in the same order in which the schema
' adds its columns. The collection's PropertyDescriptors looks for a method of that name by
' reflection on the mapped item type.
Namespace SubscriptionInfo

<Serializable(), _
 System.ComponentModel.Description("Subscription Audit New Renewal Detail")> _
Public Class SubscriptionAuditNewRenewalDetail
    Inherits API.Core.BusinessObject
    Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The item belongs to a collection but has no source row yet; Nothing fills the row argument.
    ''' </summary>
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    
    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor paired with the Serializable attribute; info and context go to
    ''' the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region ' New
#Region " Initialization Methods "

#End Region ' Initialization Methods
#Region "Properties"
    
    ''' <summary>
    ''' Returns the collection type whose InitializeSchema defines this item's columns.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(SubscriptionAuditNewRenewalDetails)
        End Get
    End Property

    ''' <summary>
    ''' The schema entry for this key is the only one with a key position (1), is required, and is
    ''' bounded to plus or minus 999999999999.
    ''' </summary>
    Public Overridable Property SubAuditNewRenewalDetailId() As Long Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.SubAuditNewRenewalDetailId
        Get
            Return Getter("SubAuditNewRenewalDetailId")
        End Get
        Set(ByVal Value As Long)
            Setter("SubAuditNewRenewalDetailId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the detail id above, this value is not required in the schema and is not part of the
    ''' key.
    ''' </summary>
    Public Overridable Property SubAuditNewRenewalId() As Long Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.SubAuditNewRenewalId
        Get
            Return Getter("SubAuditNewRenewalId")
        End Get
        Set(ByVal Value As Long)
            Setter("SubAuditNewRenewalId", Value)
        End Set
    End Property

    Public Overridable Property StatementDate() As Date Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.StatementDate
        Get
            Return Getter("StatementDate")
        End Get
        Set(ByVal Value As Date)
            Setter("StatementDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' The schema caps Paragraph at 5 characters and Detail1 at 50, and requires both.
    ''' </summary>
    Public Overridable Property Paragraph() As String Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.Paragraph
        Get
            Return Getter("Paragraph")
        End Get
        Set(ByVal Value As String)
            Setter("Paragraph", Value)
        End Set
    End Property

    Public Overridable Property Detail1() As String Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.Detail1
        Get
            Return Getter("Detail1")
        End Get
        Set(ByVal Value As String)
            Setter("Detail1", Value)
        End Set
    End Property

    ''' <summary>
    ''' These audit values have no setter here; the schema stores AddedBy in ADDOPER and ChangedBy
    ''' in MODOPER, each with an upper-case rule and up to 20 characters.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' The schema gives this value a default of 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
#End Region ' Properties
#Region " Methods "
    
    ''' <summary>
    ''' Passes a single Bindable(True) attribute and the App-mapped concrete type to
    ''' TypeCache.GetProperties; Sort(df) then puts the listed names first in array order, with any
    ''' others after them.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As System.Attribute = Nothing
        ' Matches the order in which InitializeSchema adds the columns; reordering this list
        ' changes the bound order, not the schema order.
        Dim df() As String = New String() { _
			"SubAuditNewRenewalDetailId", _
			"SubAuditNewRenewalId", _
			"StatementDate", _
			"Paragraph", _
			"Detail1", _
			"AddedBy", _
			"AddedOn", _
			"ChangedBy", _
			"ChangedOn", _
			"ConcurrencyId"}
        ReDim attributes(0)
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail)), attributes).Sort(df)
    End Function
#End Region ' Methods
End Class
End Namespace
