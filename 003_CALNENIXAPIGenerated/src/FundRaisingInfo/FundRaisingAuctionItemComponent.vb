' Wraps one record that links an auction item to a procurement detail. Every property reads or
' writes a named field through the inherited Getter and Setter, so this class keeps no fields of
' its own. Writable members carry the two ids, three flags, an image URL and comments. Audit
' fields and the related auction item and procurement detail objects are exposed read-only. A
' shared method returns the bindable property descriptors in a fixed display order.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
#End Region

Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, so instances can pass
    ''' through .NET runtime serialization.
    ''' </summary>
    <Serializable()> _
    <Description("Fund Raising Auction Item Component")> _
    Public Class FundRaisingAuctionItemComponent
        Inherits BusinessObject
        Implements IFundRaisingAuctionItemComponent

#Region " Constructor "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object is tied to a collection but starts with no
        ''' backing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Backs the object with an existing DataRow owned by the given collection.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the constructor shape .NET runtime serialization calls for ISerializable types;
        ''' removing it would break deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names FundRaisingAuctionItemComponents as the collection type for this object, so the
        ''' two classes must stay matched.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(FundRaisingAuctionItemComponents)
            End Get
        End Property
        
#End Region

#Region " Class Properties "

        ''' <summary>
        ''' The field-name strings passed to Getter and Setter must match the names the base class
        ''' stores; a typo only fails at run time.
        ''' </summary>
        Public Overridable Property FundRaisingAuctionItemId() As Long Implements IFundRaisingAuctionItemComponent.FundRaisingAuctionItemId
            Get
                Return CType(Me.Getter("FundRaisingAuctionItemId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("FundRaisingAuctionItemId", Value)
            End Set
        End Property

        Public Overridable Property FundRaisingProcurementDetailId() As Long Implements IFundRaisingAuctionItemComponent.FundRaisingProcurementDetailId
            Get
                Return CType(Me.Getter("FundRaisingProcurementDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("FundRaisingProcurementDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other getters, the Boolean getters return the Getter result without CType.
        ''' This relies on late-bound implicit conversion, which compiles only with Option Strict
        ''' Off.
        ''' </summary>
        Public Overridable Property TangibleFlag() As Boolean Implements IFundRaisingAuctionItemComponent.TangibleFlag
            Get
                Return Me.Getter("TangibleFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("TangibleFlag", Value)
            End Set
        End Property

        Public Overridable Property CertificateFlag() As Boolean Implements IFundRaisingAuctionItemComponent.CertificateFlag
            Get
                Return Me.Getter("CertificateFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("CertificateFlag", Value)
            End Set
        End Property

        Public Overridable Property CreateCertificateFlag() As Boolean Implements IFundRaisingAuctionItemComponent.CreateCertificateFlag
            Get
                Return Me.Getter("CreateCertificateFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("CreateCertificateFlag", Value)
            End Set
        End Property

        Public Overridable Property ImageUrl() As String Implements IFundRaisingAuctionItemComponent.ImageUrl
            Get
                Return CType(Me.Getter("ImageUrl"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("ImageUrl", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IFundRaisingAuctionItemComponent.Comments
            Get
                Return CType(Me.Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties have no setter and are not part of the interface,
        ''' so callers can read them but cannot change them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return CType(Me.Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime
            Get
                Return CType(Me.Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime
            Get
                Return CType(Me.Getter("ChangedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return CType(Me.Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Returns the related object stored under this key and cast to the interface, rather than
        ''' loading it from FundRaisingAuctionItemId here.
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingAuctionItemInfo As IFundRaisingAuctionItem Implements IFundRaisingAuctionItemComponent.FundRaisingAuctionItemInfo
            Get
                Return CType(Me.Getter("FundRaisingAuctionItemInfo"), IFundRaisingAuctionItem)
            End Get
        End Property

        Public Overridable ReadOnly Property FundRaisingProcurementDetailInfo As IFundRaisingProcurementDetail Implements IFundRaisingAuctionItemComponent.FundRaisingProcurementDetailInfo
            Get
                Return CType(Me.Getter("FundRaisingProcurementDetailInfo"), IFundRaisingProcurementDetail)
            End Get
        End Property

#End Region

#Region " Class Methods "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The bound 12 gives 13 slots, indexes 0 to 12. Adding a name means raising this bound
            ' as well.
            Dim lSortedList(12) As String
            Dim lAttributes(0) As Attribute
            lSortedList(0) = "FundRaisingAuctionItemId"
            lSortedList(1) = "FundRaisingProcurementDetailId"
            ' Quantity takes position 2 here although this class declares no Quantity property.
            ' Sorting only orders names that appear in the collection.
            lSortedList(2) = "Quantity"
            lSortedList(3) = "TangibleFlag"
            lSortedList(4) = "CertificateFlag"
            lSortedList(5) = "CreateCertificateFlag"
            lSortedList(6) = "ImageUrl"
            lSortedList(7) = "Comments"
            lSortedList(8) = "AddedBy"
            lSortedList(9) = "AddedOn"
            lSortedList(10) = "ChangedBy"
            lSortedList(11) = "ChangedOn"
            lSortedList(12) = "ConcurrencyId"

            ' The BindableAttribute(True) array goes to GetProperties along with the type, to
            ' request only the bindable properties.
            lAttributes(0) = New BindableAttribute(True)
            ' The type is resolved from the interface, not from this class.
            ' PropertyDescriptorCollection.Sort puts the listed names first in array order, for
            ' example FundRaisingAuctionItemId first and ConcurrencyId last. Any unlisted
            ' properties follow alphabetically.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingAuctionItemComponent)), lAttributes).Sort(lSortedList)
        End Function

#End Region

    End Class
End Namespace
