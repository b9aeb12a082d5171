' Represents one exhibition product as a data-bound business object whose column values are read
' and written through the base class's Getter and Setter, keyed by field name. Code-typed fields
' are exposed twice: as an ICode object and as a string form that resolves text through that
' code's own List. Related collections and records are read-only and fetched by name through
' Getter. The exception is the space credits, which come from a field that code in the same
' assembly must fill. The shared PropertyDescriptors method gives binding code the bindable
' properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Namespace ExhibitionInfo
''' <Summary>
''' Exhibition Product
''' </Summary>
<Serializable()> _
<Description("Exhibition Product")> _
Public Class ExhibitionProduct 
    Inherits BusinessObject
    Implements API.ExhibitionInfo.IExhibitionProduct


    ''' <summary>
    ''' Parameterless constructor, leaving all setup to the base class.
    ''' </summary>
    Sub New()
        MyBase.new()
    End Sub


    ''' <summary>
    ''' Attaches the new product to an owning collection before any row data is present.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    ''' <summary>
    ''' Builds the product inside its owning collection over an existing DataRow, handing both to
    ''' the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub


    ''' <summary>
    ''' Creates the product from a schema object rather than a container, passing it straight to the
    ''' base class.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' Has the signature that the .NET runtime uses when rebuilding an ISerializable object, so
    ''' deserialisation of this Serializable class can reach the base class's restore logic.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' Names ExhibitionProducts as the collection type for this object, so code that works from the
    ''' item to its container gets the matching collection class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(ExhibitionProducts)
        End Get
    End Property
    #Region " Property Procedures "


    ''' <summary>
    ''' Like every stored property below, reads and writes go through the base Getter and Setter
    ''' using the field name as a string key. Renaming the property without changing the key leaves
    ''' it pointing at the old name, and the same string also appears in PropertyDescriptors' sort
    ''' list.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property ProductId As Long Implements API.ExhibitionInfo.IExhibitionProduct.ProductId
        Get
            Return Getter(Of Long)("ProductId")
        End Get
        Set(value As Long)
            Setter(Of Long)("ProductId", value)
        End Set
    End Property


    ''' <summary>
    ''' Holds the booth type as a code object; BoothTypeCodeString below reads and writes the same
    ''' "BoothTypeCode" key.
    ''' </summary>
    <Description("Booth Type")> _
    <Bindable(True)> _
    Public Overridable Property BoothTypeCode As ICode Implements API.ExhibitionInfo.IExhibitionProduct.BoothTypeCode
        Get
            Return Getter(Of ICode)("BoothTypeCode")
        End Get
        Set(value As ICode)
            Setter(Of ICode)("BoothTypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Gives a text view of BoothTypeCode by reading the same key with an extra True argument, so
    ''' both properties share one stored value.
    ''' </summary>
    <Bindable(True)> _
    Public Property BoothTypeCodeString As String Implements API.ExhibitionInfo.IExhibitionProduct.BoothTypeCodeString
        Get
            Return Getter(Of String)("BoothTypeCode", True)
        End Get
        Set(value As String)
            ' Resolves the text through the List of the code object currently held, then converts
            ' the match back with ToCodeObject. It assigns through BoothTypeCode so the normal
            ' Setter path runs, which means BoothTypeCode must already hold an object before this
            ' setter is used.
            Me.BoothTypeCode = Me.BoothTypeCode.List.Item(value).ToCodeObject
        End Set
    End Property


    ''' <summary>
    ''' StartDate, EndDate, LastRegistrationDate and LastRefundDate are each stored under their own
    ''' key as non-nullable DateTime values.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property StartDate As DateTime Implements API.ExhibitionInfo.IExhibitionProduct.StartDate
        Get
            Return Getter(Of DateTime)("StartDate")
        End Get
        Set(value As DateTime)
            Setter(Of DateTime)("StartDate", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property EndDate As DateTime Implements API.ExhibitionInfo.IExhibitionProduct.EndDate
        Get
            Return Getter(Of DateTime)("EndDate")
        End Get
        Set(value As DateTime)
            Setter(Of DateTime)("EndDate", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property LastRegistrationDate As DateTime Implements API.ExhibitionInfo.IExhibitionProduct.LastRegistrationDate
        Get
            Return Getter(Of DateTime)("LastRegistrationDate")
        End Get
        Set(value As DateTime)
            Setter(Of DateTime)("LastRegistrationDate", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property LastRefundDate As DateTime Implements API.ExhibitionInfo.IExhibitionProduct.LastRefundDate
        Get
            Return Getter(Of DateTime)("LastRefundDate")
        End Get
        Set(value As DateTime)
            Setter(Of DateTime)("LastRefundDate", value)
        End Set
    End Property


    ''' <summary>
    ''' Boolean flag stored under its own key; its effect on inventory is decided by code that reads
    ''' it, not here.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property EnforceInventoryFlag As Boolean Implements API.ExhibitionInfo.IExhibitionProduct.EnforceInventoryFlag
        Get
            Return Getter(Of Boolean)("EnforceInventoryFlag")
        End Get
        Set(value As Boolean)
            Setter(Of Boolean)("EnforceInventoryFlag", value)
        End Set
    End Property


    ''' <summary>
    ''' The master facility customer is typed String, while FacilitySubCustomer is typed Integer, so
    ''' the two parts of a facility customer reference are not interchangeable.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property FacilityMasterCustomer As String Implements API.ExhibitionInfo.IExhibitionProduct.FacilityMasterCustomer
        Get
            Return Getter(Of String)("FacilityMasterCustomer")
        End Get
        Set(value As String)
            Setter(Of String)("FacilityMasterCustomer", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property FacilitySubCustomer As Integer Implements API.ExhibitionInfo.IExhibitionProduct.FacilitySubCustomer
        Get
            Return Getter(Of Integer)("FacilitySubCustomer")
        End Get
        Set(value As Integer)
            Setter(Of Integer)("FacilitySubCustomer", value)
        End Set
    End Property


    ''' <summary>
    ''' MinFreeBadgesPrimary and MinFreeBadgesShare are separate Integer fields, one for the primary
    ''' exhibitor and one for sharers.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property MinFreeBadgesPrimary As Integer Implements API.ExhibitionInfo.IExhibitionProduct.MinFreeBadgesPrimary
        Get
            Return Getter(Of Integer)("MinFreeBadgesPrimary")
        End Get
        Set(value As Integer)
            Setter(Of Integer)("MinFreeBadgesPrimary", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property MinFreeBadgesShare As Integer Implements API.ExhibitionInfo.IExhibitionProduct.MinFreeBadgesShare
        Get
            Return Getter(Of Integer)("MinFreeBadgesShare")
        End Get
        Set(value As Integer)
            Setter(Of Integer)("MinFreeBadgesShare", value)
        End Set
    End Property


    ''' <summary>
    ''' Code object described as the minimum quantity rule; FreeBadgeRuleCodeString below shares its
    ''' "FreeBadgeRuleCode" key.
    ''' </summary>
    <Description("Minimum Qty rule")> _
    <Bindable(True)> _
    Public Overridable Property FreeBadgeRuleCode As ICode Implements API.ExhibitionInfo.IExhibitionProduct.FreeBadgeRuleCode
        Get
            Return Getter(Of ICode)("FreeBadgeRuleCode")
        End Get
        Set(value As ICode)
            Setter(Of ICode)("FreeBadgeRuleCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Text view of FreeBadgeRuleCode, read from the same key with the True argument.
    ''' </summary>
    <Bindable(True)> _
    Public Property FreeBadgeRuleCodeString As String Implements API.ExhibitionInfo.IExhibitionProduct.FreeBadgeRuleCodeString
        Get
            Return Getter(Of String)("FreeBadgeRuleCode", True)
        End Get
        Set(value As String)
            ' Looks the text up in the current rule code's List, so FreeBadgeRuleCode must already
            ' hold an object for this to resolve.
            Me.FreeBadgeRuleCode = Me.FreeBadgeRuleCode.List.Item(value).ToCodeObject
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property FreeBadgesPer As Integer Implements API.ExhibitionInfo.IExhibitionProduct.FreeBadgesPer
        Get
            Return Getter(Of Integer)("FreeBadgesPer")
        End Get
        Set(value As Integer)
            Setter(Of Integer)("FreeBadgesPer", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property FreeBadgePerSquareUnit As Integer Implements API.ExhibitionInfo.IExhibitionProduct.FreeBadgePerSquareUnit
        Get
            Return Getter(Of Integer)("FreeBadgePerSquareUnit")
        End Get
        Set(value As Integer)
            Setter(Of Integer)("FreeBadgePerSquareUnit", value)
        End Set
    End Property


    ''' <summary>
    ''' PointsPerDollar and PointsPerSquareUnit are Decimal so they can carry fractional rates,
    ''' while PointsPerBooth and PointsThisProduct are Long whole counts.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property PointsPerDollar As Decimal Implements API.ExhibitionInfo.IExhibitionProduct.PointsPerDollar
        Get
            Return Getter(Of Decimal)("PointsPerDollar")
        End Get
        Set(value As Decimal)
            Setter(Of Decimal)("PointsPerDollar", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property PointsPerBooth As Long Implements API.ExhibitionInfo.IExhibitionProduct.PointsPerBooth
        Get
            Return Getter(Of Long)("PointsPerBooth")
        End Get
        Set(value As Long)
            Setter(Of Long)("PointsPerBooth", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property PointsPerSquareUnit As Decimal Implements API.ExhibitionInfo.IExhibitionProduct.PointsPerSquareUnit
        Get
            Return Getter(Of Decimal)("PointsPerSquareUnit")
        End Get
        Set(value As Decimal)
            Setter(Of Decimal)("PointsPerSquareUnit", value)
        End Set
    End Property


    <Description("")> _
    <Bindable(True)> _
    Public Overridable Property PointsThisProduct As Long Implements API.ExhibitionInfo.IExhibitionProduct.PointsThisProduct
        Get
            Return Getter(Of Long)("PointsThisProduct")
        End Get
        Set(value As Long)
            Setter(Of Long)("PointsThisProduct", value)
        End Set
    End Property


    ''' <summary>
    ''' Booth pricing code object; BoothPricingCodeString reads and writes the same
    ''' "BoothPricingCode" key.
    ''' </summary>
    <Description("Booth pricing")> _
    <Bindable(True)> _
    Public Overridable Property BoothPricingCode As ICode Implements API.ExhibitionInfo.IExhibitionProduct.BoothPricingCode
        Get
            Return Getter(Of ICode)("BoothPricingCode")
        End Get
        Set(value As ICode)
            Setter(Of ICode)("BoothPricingCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Text view of BoothPricingCode, sharing its stored value through the same key.
    ''' </summary>
    <Bindable(True)> _
    Public Property BoothPricingCodeString As String Implements API.ExhibitionInfo.IExhibitionProduct.BoothPricingCodeString
        Get
            Return Getter(Of String)("BoothPricingCode", True)
        End Get
        Set(value As String)
            ' Resolves the text via the List of the pricing code object already held, then assigns
            ' through BoothPricingCode so its Setter runs.
            Me.BoothPricingCode = Me.BoothPricingCode.List.Item(value).ToCodeObject
        End Set
    End Property


    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so callers can read these audit
    ''' fields but cannot change them through this class.
    ''' </summary>
    <Description("Added By")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy As String Implements API.ExhibitionInfo.IExhibitionProduct.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property


    <Description("Added On")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn As DateTime Implements API.ExhibitionInfo.IExhibitionProduct.AddedOn
        Get
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property


    <Description("Changed By")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property ChangedBy As String Implements API.ExhibitionInfo.IExhibitionProduct.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property


    <Description("Changed On")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property ChangedOn As DateTime Implements API.ExhibitionInfo.IExhibitionProduct.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property


    ''' <summary>
    ''' Read-only concurrency value, exposed so callers can see it but never set it through this
    ''' object.
    ''' </summary>
    <Description("Concurrency Id")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.ExhibitionInfo.IExhibitionProduct.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property


    ''' <summary>
    ''' CustomerPoints, Locations, SpaceReductionFees, BoothRequests and ProductBooths are child
    ''' collections fetched by name through Getter and typed to their API interfaces; none has a
    ''' setter here.
    ''' </summary>
    <Description("Exhibition Customer Points")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property CustomerPoints As API.ExhibitionInfo.IExhibitionCustomerPoints Implements API.ExhibitionInfo.IExhibitionProduct.CustomerPoints
        Get
            Return Getter(Of API.ExhibitionInfo.IExhibitionCustomerPoints)("CustomerPoints")
        End Get
    End Property


    <Description("Exhibition Product Locations")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property Locations As API.ExhibitionInfo.IExhibitionProductLocations Implements API.ExhibitionInfo.IExhibitionProduct.Locations
        Get
            Return Getter(Of API.ExhibitionInfo.IExhibitionProductLocations)("Locations")
        End Get
    End Property


    <Description("Exhibition Event Space Cancellation Fees")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property SpaceReductionFees As API.ExhibitionInfo.IExhibitionSpaceReductionFees Implements API.ExhibitionInfo.IExhibitionProduct.SpaceReductionFees
        Get
            Return Getter(Of API.ExhibitionInfo.IExhibitionSpaceReductionFees)("SpaceReductionFees")
        End Get
    End Property


    ''' <summary>
    ''' Related product record, returned through Getter under the "ProductInfo" key as an IProduct.
    ''' </summary>
    <Description("")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property ProductInfo As API.ProductInfo.IProduct Implements API.ExhibitionInfo.IExhibitionProduct.ProductInfo
        Get
            Return Getter(Of API.ProductInfo.IProduct)("ProductInfo")
        End Get
    End Property


    <Description("Exhibition Booth Requests")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property BoothRequests As API.ExhibitionInfo.IExhibitionBoothRequests Implements API.ExhibitionInfo.IExhibitionProduct.BoothRequests
        Get
            Return Getter(Of API.ExhibitionInfo.IExhibitionBoothRequests)("BoothRequests")
        End Get
    End Property


    ''' <summary>
    ''' Free-text booth location; it is the last name in PropertyDescriptors' explicit sort order.
    ''' </summary>
    <Description("Booth Location (Pavilion/Booth)")> _
    <Bindable(True)> _
    Public Overridable Property Location As String Implements API.ExhibitionInfo.IExhibitionProduct.Location
        Get
            Return Getter(Of String)("Location")
        End Get
        Set(value As String)
            Setter(Of String)("Location", value)
        End Set
    End Property


    ''' <summary>
    ''' Backing store for SpaceCredits, declared Friend so code in the same assembly can assign it;
    ''' it stays Nothing until that happens.
    ''' </summary>
    Friend _SpaceCredits As API.ExhibitionInfo.IExhibitionSpaceCredits

    ''' <summary>
    ''' Unlike the other related collections, this one bypasses Getter and returns the Friend field
    ''' directly, so its value depends entirely on whoever filled _SpaceCredits.
    ''' </summary>
    <Description("Exhibition Event Space Credits")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property SpaceCredits As API.ExhibitionInfo.IExhibitionSpaceCredits Implements API.ExhibitionInfo.IExhibitionProduct.SpaceCredits
        Get
            Return _SpaceCredits
        End Get
    End Property


    ''' <summary>
    ''' Facility customer record, fetched by name through Getter as an ICustomer.
    ''' </summary>
    <Description("Facility Customer Info")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property FacilityCustomerInfo As API.CustomerInfo.ICustomer Implements API.ExhibitionInfo.IExhibitionProduct.FacilityCustomerInfo
        Get
            Return Getter(Of API.CustomerInfo.ICustomer)("FacilityCustomerInfo")
        End Get
    End Property


    <Description("Exhibition Product Booths")> _
    <Bindable(True)> _
    Public Overridable ReadOnly Property ProductBooths As API.ExhibitionInfo.IExhibitionProductBooths Implements API.ExhibitionInfo.IExhibitionProduct.ProductBooths
        Get
            Return Getter(Of API.ExhibitionInfo.IExhibitionProductBooths)("ProductBooths")
        End Get
    End Property

    #End Region

    #Region "Property Descriptors"

    ''' <summary>
    ''' Shared and Shadows, so calls made through ExhibitionProduct get this list rather than the
    ''' base class's method of the same name.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Fixes the display order for the plain stored fields. The well-known
        ' PropertyDescriptorCollection.Sort(String()) places these names first in this order and
        ' then the rest in default order, which is usually alphabetical. For example,
        ' BoothTypeCodeString, CustomerPoints and SpaceCredits are bindable but unlisted, so they
        ' follow Location.
        Dim SortOrder As String() = New String() {"ProductId", _
                                                    "BoothTypeCode", _
                                                    "StartDate", _
                                                    "EndDate", _
                                                    "LastRegistrationDate", _
                                                    "LastRefundDate", _
                                                    "EnforceInventoryFlag", _
                                                    "FacilityMasterCustomer", _
                                                    "FacilitySubCustomer", _
                                                    "MinFreeBadgesPrimary", _
                                                    "MinFreeBadgesShare", _
                                                    "FreeBadgeRuleCode", _
                                                    "FreeBadgesPer", _
                                                    "FreeBadgePerSquareUnit", _
                                                    "PointsPerDollar", _
                                                    "PointsPerBooth", _
                                                    "PointsPerSquareUnit", _
                                                    "PointsThisProduct", _
                                                    "BoothPricingCode", _
                                                    "AddedBy", _
                                                    "AddedOn", _
                                                    "ChangedBy", _
                                                    "ChangedOn", _
                                                    "ConcurrencyId", _
                                                    "Location"}
        Dim BoundOnly(0) As Attribute
        Dim Props As PropertyDescriptorCollection

        ' Builds the single-attribute filter so that only properties marked Bindable(True) are
        ' requested; every property in this class carries that mark, while ContainerType does not.
        BoundOnly(0) = New BindableAttribute(True)
        ' Maps the IExhibitionProduct interface to its API type before asking the type cache for
        ' properties, so the descriptors come from whatever class App registers for that
        ' interface.
        Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ExhibitionInfo.IExhibitionProduct)), BoundOnly)
        ' Returns a sorted copy ordered by SortOrder rather than the cache's own order.
        Return Props.Sort(SortOrder)
    End Function


    #End Region
End Class
End Namespace
