' A business object holding one competitor advertisement recorded against a customer, where each
' property reads and writes a named field through the base class Getter and Setter. The
' constructors forward to BusinessObject to build an empty record, a record inside a collection
' (with or without a backing data row), a record from a schema, or one restored from serialized
' data. Typed getters convert the stored value with CLng, CStr, CInt, CDate or CType. Audit,
' concurrency and advertiser fields expose only getters. A shared function supplies bindable
' property descriptors in a fixed field order.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core

Namespace AdvertisingInfo
    <Description("Advertising Customer Competitor Ad")> _
    <Serializable()>
    Public Class AdvertisingCustomerCompetitorAd
        Inherits BusinessObject
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the record to a collection but passes Nothing as the row, so no existing data
        ''' row backs it at creation.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Deserialization path: hands the serialized state and context straight to the base class,
        ''' which restores the fields.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection type, AdvertisingCustomerCompetitorAds, that owns records of this
        ''' class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(AdvertisingCustomerCompetitorAds)
            End Get
        End Property

        <DisplayName("AdvertisingCustomerCompetitorAdId")>
        Public Overridable Property AdvertisingCustomerCompetitorAdId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.AdvertisingCustomerCompetitorAdId
            Get
                ' The field value is converted with CLng, so the identifier is read as a 64-bit
                ' Long even though the storage type is not declared here.
                Return CLng(Getter("AdvertisingCustomerCompetitorAdId"))
            End Get
            Set
                Setter("AdvertisingCustomerCompetitorAdId", Value)
            End Set
        End Property

        <DisplayName("MasterCustomerId")>
        Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        <DisplayName("SubCustomerId")>
        Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.SubCustomerId
            Get
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set
                Setter("SubCustomerId", Value)
            End Set
        End Property

        <DisplayName("CompetitorJournalCode")>
        Public Overridable Property CompetitorJournalCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.CompetitorJournalCode
            Get
                ' The stored value is cast to ICode, so the field holds a code object rather than
                ' its text; CompetitorJournalCodeString gives the string view.
                Return CType(Getter("CompetitorJournalCode"), CALNENIX.API.Core.ICode)
            End Get
            Set
                Setter("CompetitorJournalCode", Value)
            End Set
        End Property

        Public Property CompetitorJournalCodeString As String
            Get
                ' Uses the Getter overload that takes True, unlike the typed property above, and
                ' converts that result to a string.
                Return CStr(Getter("CompetitorJournalCode", True))
            End Get
            Set
                ' Looks up Value in the List exposed by the current code object, converts the
                ' match to a code object, then assigns it through the typed property so it still
                ' goes through Setter. A code object must already be set, because the list is read
                ' from it.
                CompetitorJournalCode = CompetitorJournalCode.List(Value).ToCodeObject
            End Set
        End Property

        <DisplayName("JournalIssueDate")>
        Public Overridable Property JournalIssueDate As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.JournalIssueDate
            Get
                Return CDate(Getter("JournalIssueDate"))
            End Get
            Set
                Setter("JournalIssueDate", Value)
            End Set
        End Property

        <DisplayName("AdTypeSizeDescription")>
        Public Overridable Property AdTypeSizeDescription As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.AdTypeSizeDescription
            Get
                Return CStr(Getter("AdTypeSizeDescription"))
            End Get
            Set
                Setter("AdTypeSizeDescription", Value)
            End Set
        End Property

        <DisplayName("PremiumPositionDescription")>
        Public Overridable Property PremiumPositionDescription As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.PremiumPositionDescription
            Get
                Return CStr(Getter("PremiumPositionDescription"))
            End Get
            Set
                Setter("PremiumPositionDescription", Value)
            End Set
        End Property

        <DisplayName("AdPage")>
        Public Overridable Property AdPage As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.AdPage
            Get
                Return CStr(Getter("AdPage"))
            End Get
            Set
                Setter("AdPage", Value)
            End Set
        End Property

        <DisplayName("Comments")>
        Public Overridable Property Comments As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' No setter is declared for AddedBy, AddedOn, ChangedBy, ChangedOn or ConcurrencyId, so
        ''' this class offers no way to write them.
        ''' </summary>
        <DisplayName("AddedBy")>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        <DisplayName("AddedOn")>
        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        <DisplayName("ChangedBy")>
        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        <DisplayName("ChangedOn")>
        Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        <DisplayName("ConcurrencyId")>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored advertiser cast to ICustomer; this property is not named in the sort
        ''' order used by PropertyDescriptors.
        ''' </summary>
        <DisplayName("AdvertiserInfo")>
        Public Overridable ReadOnly Property AdvertiserInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd.AdvertiserInfo
            Get
                Return CType(Getter("AdvertiserInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property


        ''' <summary>
        ''' Builds the property descriptors used for data binding. It filters on
        ''' BindableAttribute(True), takes the properties of the API type resolved for the
        ''' interface, and sorts them by the names in Props.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Sort order for the descriptors. Names listed here come first, in this order, and
            ' PropertyDescriptorCollection.Sort places any remaining descriptors after them
            ' alphabetically.
            Dim Props() As String = {"AdvertisingCustomerCompetitorAdId", "MasterCustomerId", "SubCustomerId", "CompetitorJournalCode", "JournalIssueDate", "AdTypeSizeDescription", "PremiumPositionDescription", "AdPage", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ' A VB array bound of 0 gives exactly one element, which holds the single attribute
            ' filter.
            Dim Attributes(0) As Attribute

            Attributes(0) = New BindableAttribute(True)

            ' The interface is first resolved to its API type, so the descriptors come from the
            ' type that App maps to IAdvertisingCustomerCompetitorAd rather than from the
            ' interface itself.
            Return CType(App.TypeCache.GetProperties( _
                                     App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd)), Attributes).Sort(Props), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
