' Represents one marketing list serve history record as a business object. Each property reads and
' writes through the base Getter and Setter, keyed by a name string that must match a Name defined
' in the collection's InitializeSchema; a mismatch would leave the property unmapped to any
' column. ContainerType links the item back to its collection class, and PropertyDescriptors
' returns the bindable properties in schema order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace MarketingInfo

  <Serializable()> _
  <Description("Marketing List Serve History")> _
  Public Class MarketingListServeHistory
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MarketingInfo.IMarketingListServeHistory

    Public Sub New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' The container is named as a concrete type here, not resolved through the interface
        ' registry as the collection does for its items.
        Return GetType(CALNENIX.API.Generated.MarketingInfo.MarketingListServeHistories)
      End Get
    End Property

    Public Overridable Property MarketingListServeHistoryId As Int64 Implements IMarketingListServeHistory.MarketingListServeHistoryId
      Get
        Return Getter("MarketingListServeHistoryId")
      End Get
      Set(value As Int64)
        Setter("MarketingListServeHistoryId", value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements IMarketingListServeHistory.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(value As String)
        Setter("OrganizationId", value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements IMarketingListServeHistory.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(value As String)
        Setter("OrganizationUnitId", value)
      End Set
    End Property

    Public Overridable Property EmailDate As Date Implements IMarketingListServeHistory.EmailDate
      Get
        Return Getter("EmailDate")
      End Get
      Set(value As Date)
        Setter("EmailDate", value)
      End Set
    End Property

    Public Overridable Property RecipientCount As Int64 Implements IMarketingListServeHistory.RecipientCount
      Get
        Return Getter("RecipientCount")
      End Get
      Set(value As Int64)
        Setter("RecipientCount", value)
      End Set
    End Property

    ''' <summary>
    ''' This property has no setter, so AddedBy cannot be written through the item, even though the
    ''' schema marks it as required.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IMarketingListServeHistory.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IMarketingListServeHistory.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable Property ListCode As String Implements IMarketingListServeHistory.ListCode
      Get
        Return Getter("ListCode")
      End Get
      Set(value As String)
        Setter("ListCode", value)
      End Set
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim attributes As Attribute()
      Dim properties As PropertyDescriptorCollection
      ' Dim ordered(7) creates eight slots, indexes 0 to 7, one for each schema property. The
      ' names follow the order in which InitializeSchema adds them.
      Dim ordered(7) As String
      attributes = New Attribute(0) {}

      ordered(0) = "MarketingListServeHistoryId"
      ordered(1) = "OrganizationId"
      ordered(2) = "OrganizationUnitId"
      ordered(3) = "EmailDate"
      ordered(4) = "RecipientCount"
      ordered(5) = "AddedBy"
      ordered(6) = "AddedOn"
      ordered(7) = "ListCode"
      ' The single-attribute filter keeps only properties marked Bindable(True).
      attributes(0) = New BindableAttribute(True)

      ' The properties are read from the type registered for the interface, which may be a type
      ' derived from this class.
      properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMarketingListServeHistory)), attributes)
      ' The bindable properties are sorted by the fixed name list, so bound grids and editors show
      ' them in schema order rather than in reflection order.
      Return properties.Sort(ordered)
    End Function

  End Class

End Namespace
