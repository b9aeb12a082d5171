' Exposes one read-only row of the BPA_PARAGRAPH_9_1_VW database view as a business object whose
' nine typed properties each read the underlying value through the inherited Getter, keyed by
' property name. Those key strings must match the Name values that
' BPAParagraph91ViewList.InitializeSchema registers, because the schema is what ties each name to
' a view column. ContainerType links each item back to its list class. The shared
' PropertyDescriptors supplies the bindable properties in a fixed display order, and the list's
' own PropertyDescriptors reaches it by reflection.
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo
<Serializable(),
Description("BPA Paragraph 9 1 View")> _
Public Class BPAParagraph91View
    Inherits BusinessObject
    Implements IBPAParagraph91View

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Taking a DataRow lets the owning collection wrap a row it has already loaded. The
    ''' single-argument collection constructor passes Nothing for the row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor required by the Serializable attribute, so a deserialized item is
    ''' rebuilt by the base class from the stored info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Ties the item to its collection type, so BPAParagraph91View and
            ' BPAParagraph91ViewList must stay in step when either is renamed.
            Return GetType(BPAParagraph91ViewList)
        End Get
    End Property

    '******************************************************
    '* Method: Organization Id
    '******************************************************
    Public Overridable ReadOnly Property OrganizationId() As String Implements IBPAParagraph91View.OrganizationId
        Get
            ' The key "OrganizationId" must equal the schema Name, not the column name ORG_ID. A
            ' mismatched key would not reach the ORG_ID column.
            Return CType(Getter("OrganizationId"), String)
        End Get
    End Property

    '******************************************************
    '* Method: Organization Unit Id
    '******************************************************
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IBPAParagraph91View.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
    End Property

    '******************************************************
    '* Method: Publication
    '******************************************************
    Public Overridable ReadOnly Property Publication() As String Implements IBPAParagraph91View.Publication
        Get
            Return CType(Getter("Publication"), String)
        End Get
    End Property

    '******************************************************
    '* Method: Statement Date
    '******************************************************
    Public Overridable ReadOnly Property StatementDate() As Date Implements IBPAParagraph91View.StatementDate
        Get
            ' Under CType, a Nothing from Getter becomes the default Date (midnight, 1 January of
            ' year 1) instead of raising an error.
            Return CType(Getter("StatementDate"), Date)
        End Get
    End Property

    '******************************************************
    '* Method: Average Annual Price
    '******************************************************
    Public Overridable ReadOnly Property AverageAnnualPrice() As Decimal Implements IBPAParagraph91View.AverageAnnualPrice
        Get
            ' If Getter yields Nothing, CType returns 0D for this property and for the other
            ' Decimal properties, so a missing value cannot be told apart from a real zero.
            Return CType(Getter("AverageAnnualPrice"), Decimal)
        End Get
    End Property

    '******************************************************
    '* Method: Qualified Non Paid
    '******************************************************
    Public Overridable ReadOnly Property QualifiedNonPaid() As Decimal Implements IBPAParagraph91View.QualifiedNonPaid
        Get
            Return CType(Getter("QualifiedNonPaid"), Decimal)
        End Get
    End Property

    '******************************************************
    '* Method: Qualified Paid
    '******************************************************
    Public Overridable ReadOnly Property QualifiedPaid() As Decimal Implements IBPAParagraph91View.QualifiedPaid
        Get
            Return CType(Getter("QualifiedPaid"), Decimal)
        End Get
    End Property

    '******************************************************
    '* Method: Post Expire
    '******************************************************
    Public Overridable ReadOnly Property PostExpire() As Decimal Implements IBPAParagraph91View.PostExpire
        Get
            Return CType(Getter("PostExpire"), Decimal)
        End Get
    End Property

    '******************************************************
    '* Method: Circulation Claim Year
    '******************************************************
    Public Overridable ReadOnly Property CirculationClaimYear() As String Implements IBPAParagraph91View.CirculationClaimYear
        Get
            ' Kept as a String because the schema declares this column as varchar. Callers must
            ' parse it themselves to get a numeric year.
            Return CType(Getter("CirculationClaimYear"), String)
        End Get
    End Property

    ''' <summary>
    ''' Properties are returned in the nOrder sequence rather than alphabetically. A new property
    ''' therefore needs its name added to nOrder to get a defined position.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        'GENERATED DO NOT MODIFY
        Dim nOrder As String() = New String() {"OrganizationId", "OrganizationUnitId", "Publication", "StatementDate", _
                                                     "AverageAnnualPrice", "QualifiedNonPaid", "QualifiedPaid", "PostExpire", _
                                                     "CirculationClaimYear"}
        ' A one-element attribute array holding Bindable(True) is passed as the filter, so only
        ' properties marked bindable are requested.
        Dim AttributeList(0) As Attribute
        AttributeList(0) = New BindableAttribute(True)
        ' The concrete type is resolved from the interface, so a different class registered for
        ' IBPAParagraph91View is described instead of this one. PropertyDescriptorCollection.Sort
        ' with a name array puts those names first, in array order, and sorts the rest after them.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBPAParagraph91View)), AttributeList).Sort(nOrder)
    End Function

End Class
End Namespace
