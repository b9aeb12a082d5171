' Models one booth record of an exhibition product as a serializable business object, with its
' booth, size, customer, order, pricing and directory columns plus related objects. Most
' properties keep no storage of their own: each get and set goes through the base class Getter and
' Setter, keyed by a column name, and the result is converted with CLng, CDec, CStr, CInt, CBool,
' CDate or CType. The exhibitor range, name and friend or competitor collections sit instead in
' Friend fields, which nothing in this class assigns, so their values come from other code in the
' assembly. The shared PropertyDescriptors method returns the bindable properties in a fixed
' column order for data binding.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Reflection
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.CodeDom
Imports CALNENIX.API.Core
Imports System.Data.SqlTypes

Imports TCMS = CALNENIX.Common.MessageHandlerService
Imports TCRS = CALNENIX.Common.ResourceService
Imports TCES = CALNENIX.Common.Events.EventService
Imports TCCS = CALNENIX.Common.ConfigurationService


Namespace ExhibitionInfo
    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below so instances can be
    ''' serialized and restored, and the Description text is what component-model tools show for the
    ''' type.
    ''' </summary>
    <System.Serializable()>
    <System.ComponentModel.Description("Exhibition Product Booth")>
    Public Class ExhibitionProductBooth
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth

#Region " Fields "
        ''' <summary>
        ''' Kept outside the Getter store and exposed only through the read-only BoothStartNumber,
        ''' so it stays 0 until code in the assembly assigns it; Setter calls never change it.
        ''' </summary>
        Friend _BoothStartNumber As Integer
        Friend _BoothEndNumber As Integer
        ''' <summary>
        ''' Both booth collections start as Nothing and are returned as they stand by
        ''' ExhibitorCompetitors and ExhibitorFriends, so callers should expect Nothing until they
        ''' are filled.
        ''' </summary>
        Friend _ExhibitorCompetitors As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
        Friend _ExhibitorFriends As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
        ''' <summary>
        ''' Initialised to String.Empty so ExhibitorName returns an empty string rather than Nothing
        ''' before any assignment.
        ''' </summary>
        Friend _ExhibitorName As String = String.Empty
        ''' <summary>
        ''' Like the booth collections, these relationship collections are Nothing until assigned
        ''' and are only read, never built, in this class.
        ''' </summary>
        Friend _ExhibitorCompetitorRelationships As CALNENIX.API.CustomerInfo.ICustomerRelationships
        Friend _ExhibitorFriendRelationships As CALNENIX.API.CustomerInfo.ICustomerRelationships
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Creates a detached object; the base constructor decides its initial state.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes Nothing as the row, so the object belongs to the given collection without an
        ''' existing data row behind it.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Binds the object to an existing DataRow and its owning collection; the column names used
        ''' by Getter and Setter below must match that row's data.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor; the base class restores state from the SerializationInfo,
        ''' and this class adds nothing of its own.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Proprerties "
        ''' <summary>
        ''' Names ExhibitionProductBooths as the collection type that holds these objects.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(ExhibitionProductBooths)
            End Get
        End Property

        ''' <summary>
        ''' Each value is fetched by column name and converted with CLng, so a stored value that
        ''' cannot convert to Long makes the getter throw rather than return a default.
        ''' </summary>
        Public Overridable Property ProductId() As Long Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ProductId
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property Location() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.Location
            Get
                Return CType(Getter("Location"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("Location", Value)
            End Set
        End Property

        ''' <summary>
        ''' String form of the Location code: the getter asks Getter for the same column with True
        ''' as the second argument, while the setter turns the text back into a code object.
        ''' </summary>
        Public Property LocationString() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.LocationString
            Get
                Return CStr(Getter("Location", True))
            End Get
            Set(ByVal Value As String)
                ' Calls List on the current Location object with the text, converts the match with
                ' ToCodeObject, and assigns through the Location property so the change still goes
                ' through Setter under the same column name.
                Location = Location.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property BoothNumber() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothNumber
            Get
                Return CStr(Getter("BoothNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("BoothNumber", Value)
            End Set
        End Property

        Public Overridable Property BoothProductId() As Long Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothProductId
            Get
                Return CLng(Getter("BoothProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("BoothProductId", Value)
            End Set
        End Property

        Public Overridable Property BoothTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothTypeCode
            Get
                Return CType(Getter("BoothTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("BoothTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same string-to-code pattern as LocationString, applied to the BoothTypeCode column.
        ''' </summary>
        Public Property BoothTypeCodeString() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothTypeCodeString
            Get
                Return CStr(Getter("BoothTypeCode", True))
            End Get
            Set(ByVal Value As String)
                BoothTypeCode = BoothTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Length, Width, AdjustmentSquareUnits and SquareUnits are separate stored columns;
        ''' nothing here computes SquareUnits from Length and Width, so changing one does not update
        ''' another.
        ''' </summary>
        Public Overridable Property Length() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.Length
            Get
                Return CDec(Getter("Length"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("Length", Value)
            End Set
        End Property

        Public Overridable Property Width() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.Width
            Get
                Return CDec(Getter("Width"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("Width", Value)
            End Set
        End Property

        Public Overridable Property AdjustmentSquareUnits() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.AdjustmentSquareUnits
            Get
                Return CDec(Getter("AdjustmentSquareUnits"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("AdjustmentSquareUnits", Value)
            End Set
        End Property

        Public Overridable Property SquareUnits() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.SquareUnits
            Get
                Return CDec(Getter("SquareUnits"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("SquareUnits", Value)
            End Set
        End Property

        ''' <summary>
        ''' MasterCustomerId and SubCustomerId are stored as separate columns, a String and an
        ''' Integer, and are set independently.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.SubCustomerId
            Get
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrderNumber and OrderLineNumber are independent columns; setting one does not check or
        ''' update the other.
        ''' </summary>
        Public Overridable Property OrderNumber() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.OrderNumber
            Get
                Return CStr(Getter("OrderNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.OrderLineNumber
            Get
                Return CInt(Getter("OrderLineNumber"))
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property FreeBadges() As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.FreeBadges
            Get
                Return CInt(Getter("FreeBadges"))
            End Get
            Set(ByVal Value As Integer)
                Setter("FreeBadges", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit columns AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so this
        ''' class only reads them; CDate throws if the stored value cannot convert to a date.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only here, unlike ExhibitionProductBoothId, so this class offers no way to change
        ''' the concurrency value.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Code-object column with a matching BoothPricingCodeString property that parses text
        ''' through the same List and ToCodeObject pattern.
        ''' </summary>
        Public Overridable Property BoothPricingCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothPricingCode
            Get
                Return CType(Getter("BoothPricingCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("BoothPricingCode", Value)
            End Set
        End Property

        Public Property BoothPricingCodeString() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothPricingCodeString
            Get
                Return CStr(Getter("BoothPricingCode", True))
            End Get
            Set(ByVal Value As String)
                BoothPricingCode = BoothPricingCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Converted with CBool, so the stored value must be convertible to Boolean or the getter
        ''' throws.
        ''' </summary>
        Public Overridable Property BoothRateLinkFlag() As Boolean Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothRateLinkFlag
            Get
                Return CBool(Getter("BoothRateLinkFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("BoothRateLinkFlag", Value)
            End Set
        End Property

        Public Overridable Property Signage() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.Signage
            Get
                Return CStr(Getter("Signage"))
            End Get
            Set(ByVal Value As String)
                Setter("Signage", Value)
            End Set
        End Property

        ''' <summary>
        ''' The record identifier is settable, unlike ConcurrencyId and the audit columns.
        ''' </summary>
        Public Overridable Property ExhibitionProductBoothId() As Long Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitionProductBoothId
            Get
                Return CLng(Getter("ExhibitionProductBoothId"))
            End Get
            Set(ByVal Value As Long)
                Setter("ExhibitionProductBoothId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Orders, ExhibitorCustomer, CustomerInfo, ProductInfo, BoothRequests, BoothProductInfo
        ''' and LocationInfo are read through Getter under names that do not appear in the sort list
        ''' of PropertyDescriptors, and none of them has a setter.
        ''' </summary>
        Public Overridable ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.Orders
            Get
                Return CType(Getter("Orders"), CALNENIX.API.OrderInfo.IOrderDetail)
            End Get
        End Property

        Public Overridable ReadOnly Property ExhibitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitorCustomer
            Get
                Return CType(Getter("ExhibitorCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field directly instead of calling Getter, so its value depends only
        ''' on what other code in the assembly has assigned.
        ''' </summary>
        Public Overridable ReadOnly Property BoothStartNumber() As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothStartNumber
            Get
                Return _BoothStartNumber
            End Get
        End Property

        Public Overridable ReadOnly Property BoothEndNumber() As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothEndNumber
            Get
                Return _BoothEndNumber
            End Get
        End Property

        Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property BoothRequests() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothRequests
            Get
                Return CType(Getter("BoothRequests"), CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
            End Get
        End Property

        Public Overridable ReadOnly Property BoothProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.BoothProductInfo
            Get
                Return CType(Getter("BoothProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property LocationInfo() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.LocationInfo
            Get
                Return CType(Getter("LocationInfo"), CALNENIX.API.ExhibitionInfo.IExhibitionProductLocation)
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored collection itself, not a copy, so changes made through it act on the
        ''' same object other callers see.
        ''' </summary>
        Public Overridable ReadOnly Property ExhibitorCompetitors() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitorCompetitors
            Get
                Return _ExhibitorCompetitors
            End Get
        End Property

        Public Overridable ReadOnly Property ExhibitorFriends() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitorFriends
            Get
                Return _ExhibitorFriends
            End Get
        End Property

        ''' <summary>
        ''' Returns String.Empty until the Friend field is assigned.
        ''' </summary>
        Public Overridable ReadOnly Property ExhibitorName() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitorName
            Get
                Return _ExhibitorName
            End Get
        End Property

        Public Overridable ReadOnly Property ExhibitorCompetitorRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitorCompetitorRelationships
            Get
                Return _ExhibitorCompetitorRelationships
            End Get
        End Property

        Public Overridable ReadOnly Property ExhibitorFriendRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.ExhibitorFriendRelationships
            Get
                Return _ExhibitorFriendRelationships
            End Get
        End Property

        ''' <summary>
        ''' SortAs, DirectoryName and DirectoryDescription are plain string columns and are the last
        ''' three entries in the PropertyDescriptors sort order.
        ''' </summary>
        Public Overridable Property SortAs() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.SortAs
            Get
                Return CStr(Getter("SortAs"))
            End Get
            Set(ByVal Value As String)
                Setter("SortAs", Value)
            End Set
        End Property

        Public Overridable Property DirectoryName() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.DirectoryName
            Get
                Return CStr(Getter("DirectoryName"))
            End Get
            Set(ByVal Value As String)
                Setter("DirectoryName", Value)
            End Set
        End Property

        Public Overridable Property DirectoryDescription() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth.DirectoryDescription
            Get
                Return CStr(Getter("DirectoryDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("DirectoryDescription", Value)
            End Set
        End Property

#End Region
#Region " Methods "

        ''' <summary>
        ''' Always throws NotImplementedException at this level; because it is Overridable, only a
        ''' derived class that overrides it can do any work, and calling it on this class directly
        ''' fails.
        ''' </summary>
        Public Overridable Function ResetExhibitorCompetitors() As Boolean
            Throw New System.NotImplementedException(" ResetExhibitorCompetitors is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Same as ResetExhibitorCompetitors: always throws at this level.
        ''' </summary>
        Public Overridable Function ResetExhibitorFriends() As Boolean
            Throw New System.NotImplementedException(" ResetExhibitorFriends is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region
#Region " Property Descriptors "

        ''' <summary>
        ''' Builds the descriptor list for data binding by fetching the properties of the type
        ''' resolved from the booth interface, keeping only those that pass the Bindable filter, and
        ''' ordering them by the fixed name list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim Sort() As String
            Dim Filter() As System.Attribute
            Dim Properties As System.ComponentModel.PropertyDescriptorCollection

            ' ReDim sets the upper bound, so Sort(25) holds 26 names (indexes 0 to 25) and
            ' Filter(0) holds one attribute; adding a name means raising this bound as well.
            ReDim Sort(25)
            ReDim Filter(0)

            ' The order here is the display order; for example ProductId comes first and
            ' DirectoryDescription last, and the string-form and related-object properties are
            ' left out of this list.
            Sort(0) = "ProductId"
            Sort(1) = "Location"
            Sort(2) = "BoothNumber"
            Sort(3) = "BoothProductId"
            Sort(4) = "BoothTypeCode"
            Sort(5) = "Length"
            Sort(6) = "Width"
            Sort(7) = "AdjustmentSquareUnits"
            Sort(8) = "SquareUnits"
            Sort(9) = "MasterCustomerId"
            Sort(10) = "SubCustomerId"
            Sort(11) = "OrderNumber"
            Sort(12) = "OrderLineNumber"
            Sort(13) = "FreeBadges"
            Sort(14) = "AddedBy"
            Sort(15) = "AddedOn"
            Sort(16) = "ChangedBy"
            Sort(17) = "ChangedOn"
            Sort(18) = "ConcurrencyId"
            Sort(19) = "BoothPricingCode"
            Sort(20) = "BoothRateLinkFlag"
            Sort(21) = "Signage"
            Sort(22) = "ExhibitionProductBoothId"
            Sort(23) = "SortAs"
            Sort(24) = "DirectoryName"
            Sort(25) = "DirectoryDescription"

            ' Bindable(True) is the only filter attribute, so it decides which properties
            ' GetProperties returns.
            Filter(0) = New System.ComponentModel.BindableAttribute(True)

            ' The property set comes from the type that App.GetAPITypeForInterface returns for
            ' IExhibitionProductBooth, not from GetType(Me), and
            ' Global.App.TypeCache.GetProperties applies the Bindable filter to it.
            Properties = Global.App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth)), Filter)
            ' PropertyDescriptorCollection.Sort puts the names listed in Sort first, in the given
            ' order, and places any remaining properties after them in default sort order; it
            ' returns a new collection and leaves Properties unchanged.
            Return Properties.Sort(Sort)

        End Function

#End Region

    End Class
End Namespace
