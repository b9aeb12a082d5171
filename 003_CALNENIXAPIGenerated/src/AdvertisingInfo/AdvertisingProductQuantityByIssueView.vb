' Exposes one row of an advertising-product quantity-by-issue view as a read-only business object
' whose values all come from the BusinessObject base. Each column-backed property passes its
' column name to the inherited Getter. Code-typed columns are offered twice: once as an ICode
' through the generic Getter(Of ICode), and once as a String through Getter with a second argument
' of True. Two quantity properties do not read columns at all. They return Friend fields that
' other code in the assembly has to assign. ContainerType links instances to
' AdvertisingProductQuantityByIssueViewList, and PropertyDescriptors sets the order in which the
' bindable properties are exposed.
Imports System.ComponentModel
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AdvertisingInfo

Namespace AdvertisingInfo
''' <summary>
''' Serializable is paired with the SerializationInfo constructor below, which hands all state
''' restoration to BusinessObject.
''' </summary>
<Serializable()> _
<Description("Advertising Product Quantity By Issue View")> _
Public Class AdvertisingProductQuantityByIssueView
    Inherits BusinessObject
	Implements IAdvertisingProductQuantityByIssueView

    ''' <summary>
    ''' Creates an instance with no container, row or schema, so every later Getter call depends on
    ''' how BusinessObject treats an object with none of these.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection without supplying a row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' The DataRow supplied here is what the Getter calls below read their column values from.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema rather than from a container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; passing info and context unchanged to the base keeps the
    ''' restored state the same as what BusinessObject wrote.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells base and collection code which list type holds these objects; it must stay in step
    ''' with the list class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(AdvertisingProductQuantityByIssueViewList)
        End Get
    End Property


    'Start of Advertising Product Quantity By Issue View property definitions

    Public Overridable ReadOnly Property AdvertisingProductId() As String Implements IAdvertisingProductQuantityByIssueView.AdvertisingProductId
        Get
            ' The column name must match the data source exactly, since the name string is the
            ' only link between this property and its value.
            Return Getter("AdvertisingProductId")
        End Get
    End Property

    ''' <summary>
    ''' The generic Getter returns the column already typed as ICode, so no conversion happens in
    ''' this class.
    ''' </summary>
    Public Overridable ReadOnly Property MediaCode() As ICode Implements IAdvertisingProductQuantityByIssueView.MediaCode
        Get
            Return Getter(Of ICode)("MediaCode")
        End Get
    End Property

    Public ReadOnly Property MediaCodeString() As String Implements IAdvertisingProductQuantityByIssueView.MediaCodeString
        Get
            ' Reads the same MediaCode column as the property above, but with True as the second
            ' argument and a String result. Unlike MediaCode it is not Overridable, so a subclass
            ' cannot change it.
            Return Getter("MediaCode", True)
        End Get
    End Property

    ''' <summary>
    ''' Description columns sit beside their matching code columns and are read separately, so each
    ''' can be null or differ on its own.
    ''' </summary>
    Public Overridable ReadOnly Property MediaDescription() As String Implements IAdvertisingProductQuantityByIssueView.MediaDescription
        Get
            Return Getter("MediaDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductCode() As String Implements IAdvertisingProductQuantityByIssueView.ProductCode
        Get
            Return Getter("ProductCode")
        End Get
    End Property

    Public Overridable ReadOnly Property AdTypeCode() As String Implements IAdvertisingProductQuantityByIssueView.AdTypeCode
        Get
            Return Getter("AdTypeCode")
        End Get
    End Property

    Public Overridable ReadOnly Property AdTypeDescription() As String Implements IAdvertisingProductQuantityByIssueView.AdTypeDescription
        Get
            Return Getter("AdTypeDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property AdSizeCode() As String Implements IAdvertisingProductQuantityByIssueView.AdSizeCode
        Get
            Return Getter("AdSizeCode")
        End Get
    End Property

    Public Overridable ReadOnly Property AdSizeDescription() As String Implements IAdvertisingProductQuantityByIssueView.AdSizeDescription
        Get
            Return Getter("AdSizeDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property AdColorWebmediaCode() As String Implements IAdvertisingProductQuantityByIssueView.AdColorWebmediaCode
        Get
            Return Getter("AdColorWebmediaCode")
        End Get
    End Property

    Public Overridable ReadOnly Property AdColorWebmediaDescription() As String Implements IAdvertisingProductQuantityByIssueView.AdColorWebmediaDescription
        Get
            Return Getter("AdColorWebmediaDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property IsAPremiumPositionProductFlag() As Boolean Implements IAdvertisingProductQuantityByIssueView.IsAPremiumPositionProductFlag
        Get
            ' For Boolean, Date, Long and Decimal properties, the result of the untyped Getter is
            ' converted to the declared type at run time, so a value that cannot convert fails on
            ' access and not at compile time.
            Return Getter("IsAPremiumPositionProductFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property IsARestrictedSaleProductFlag() As Boolean Implements IAdvertisingProductQuantityByIssueView.IsARestrictedSaleProductFlag
        Get
            Return Getter("IsARestrictedSaleProductFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property IsASurchargeProductFlag() As Boolean Implements IAdvertisingProductQuantityByIssueView.IsASurchargeProductFlag
        Get
            Return Getter("IsASurchargeProductFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property ShortName() As String Implements IAdvertisingProductQuantityByIssueView.ShortName
        Get
            Return Getter("ShortName")
        End Get
    End Property

    Public Overridable ReadOnly Property LongName() As String Implements IAdvertisingProductQuantityByIssueView.LongName
        Get
            Return Getter("LongName")
        End Get
    End Property

    Public Overridable ReadOnly Property AvailableDate() As Date Implements IAdvertisingProductQuantityByIssueView.AvailableDate
        Get
            ' Converted to Date in the same way; this getter does nothing of its own for an empty
            ' column.
            Return Getter("AvailableDate")
        End Get
    End Property

    Public Overridable ReadOnly Property ExpirationDate() As Date Implements IAdvertisingProductQuantityByIssueView.ExpirationDate
        Get
            Return Getter("ExpirationDate")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductStatusCode() As ICode Implements IAdvertisingProductQuantityByIssueView.ProductStatusCode
        Get
            ' Same ICode and String pairing as MediaCode; the String variant below reads this
            ' column with the True argument.
            Return Getter(Of ICode)("ProductStatusCode")
        End Get
    End Property

    Public ReadOnly Property ProductStatusCodeString() As String Implements IAdvertisingProductQuantityByIssueView.ProductStatusCodeString
        Get
            Return Getter("ProductStatusCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property ProductStatusDescription() As String Implements IAdvertisingProductQuantityByIssueView.ProductStatusDescription
        Get
            Return Getter("ProductStatusDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property ValidFlag() As Boolean Implements IAdvertisingProductQuantityByIssueView.ValidFlag
        Get
            Return Getter("ValidFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property MasterProductFlag() As Boolean Implements IAdvertisingProductQuantityByIssueView.MasterProductFlag
        Get
            Return Getter("MasterProductFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductTypeCode() As ICode Implements IAdvertisingProductQuantityByIssueView.ProductTypeCode
        Get
            ' Follows the same code and string pairing pattern as ProductStatusCode.
            Return Getter(Of ICode)("ProductTypeCode")
        End Get
    End Property

    Public ReadOnly Property ProductTypeCodeString() As String Implements IAdvertisingProductQuantityByIssueView.ProductTypeCodeString
        Get
            Return Getter("ProductTypeCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property ProductTypeDescription() As String Implements IAdvertisingProductQuantityByIssueView.ProductTypeDescription
        Get
            Return Getter("ProductTypeDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductClassCode() As ICode Implements IAdvertisingProductQuantityByIssueView.ProductClassCode
        Get
            ' Follows the same code and string pairing pattern again, for the product class
            ' column.
            Return Getter(Of ICode)("ProductClassCode")
        End Get
    End Property

    Public ReadOnly Property ProductClassCodeString() As String Implements IAdvertisingProductQuantityByIssueView.ProductClassCodeString
        Get
            Return Getter("ProductClassCode", True)
        End Get
    End Property

    Public Overridable ReadOnly Property ProductClassDescription() As String Implements IAdvertisingProductQuantityByIssueView.ProductClassDescription
        Get
            Return Getter("ProductClassDescription")
        End Get
    End Property

    Public Overridable ReadOnly Property SubProductId() As String Implements IAdvertisingProductQuantityByIssueView.SubProductId
        Get
            Return Getter("SubProductId")
        End Get
    End Property

    Public Overridable ReadOnly Property IssueSeq() As Long Implements IAdvertisingProductQuantityByIssueView.IssueSeq
        Get
            ' IssueSeq and SupplementSeq are returned as Long, so the column value must convert to
            ' a 64-bit integer.
            Return Getter("IssueSeq")
        End Get
    End Property

    Public Overridable ReadOnly Property SupplementSeq() As Long Implements IAdvertisingProductQuantityByIssueView.SupplementSeq
        Get
            Return Getter("SupplementSeq")
        End Get
    End Property

    Public Overridable ReadOnly Property IssueDate() As Date Implements IAdvertisingProductQuantityByIssueView.IssueDate
        Get
            Return Getter("IssueDate")
        End Get
    End Property

    Public Overridable ReadOnly Property Description() As String Implements IAdvertisingProductQuantityByIssueView.Description
        Get
            Return Getter("Description")
        End Get
    End Property

    Public Overridable ReadOnly Property Volume() As Decimal Implements IAdvertisingProductQuantityByIssueView.Volume
        Get
            ' Volume is converted to Decimal, which keeps the column's fractional digits and
            ' avoids floating-point rounding.
            Return Getter("Volume")
        End Get
    End Property

    Public Overridable ReadOnly Property FulfillDate() As Date Implements IAdvertisingProductQuantityByIssueView.FulfillDate
        Get
            Return Getter("FulfillDate")
        End Get
    End Property

    Public Overridable ReadOnly Property IsFulfilledFlag() As Boolean Implements IAdvertisingProductQuantityByIssueView.IsFulfilledFlag
        Get
            Return Getter("IsFulfilledFlag")
        End Get
    End Property

    Public Overridable ReadOnly Property RestrictedSaleQuantity() As Long Implements IAdvertisingProductQuantityByIssueView.RestrictedSaleQuantity
        Get
            ' RestrictedSaleQuantity and RestrictedSoldQuantity come straight from columns. This
            ' class does not combine them into the remaining quantity further down.
            Return Getter("RestrictedSaleQuantity")
        End Get
    End Property

    Public Overridable ReadOnly Property RestrictedSoldQuantity() As Long Implements IAdvertisingProductQuantityByIssueView.RestrictedSoldQuantity
        Get
            Return Getter("RestrictedSoldQuantity")
        End Get
    End Property

    Public Overridable ReadOnly Property AdPremiumPositionCode() As String Implements IAdvertisingProductQuantityByIssueView.AdPremiumPositionCode
        Get
            Return Getter("AdPremiumPositionCode")
        End Get
    End Property

    Public Overridable ReadOnly Property AdPremiumPositionDescription() As String Implements IAdvertisingProductQuantityByIssueView.AdPremiumPositionDescription
        Get
            Return Getter("AdPremiumPositionDescription")
        End Get
    End Property

    ''' <summary>
    ''' Friend, so any code in the same assembly can write it. It holds 0 until assigned, and it is
    ''' kept in a field rather than read from the row.
    ''' </summary>
    Friend _RestrictedRemainingForSaleQuantity As Long
    Public Overridable ReadOnly Property RestrictedRemainingForSaleQuantity() As Long Implements IAdvertisingProductQuantityByIssueView.RestrictedRemainingForSaleQuantity
        Get
            ' Returns whatever was last assigned to the field; no column and no arithmetic are
            ' involved.
            Return Me._RestrictedRemainingForSaleQuantity
        End Get
    End Property

    ''' <summary>
    ''' Also Friend and field-backed; it defaults to False, so the object reports nothing available
    ''' for sale until another piece of code sets it.
    ''' </summary>
    Friend _HasQuantityAvailableForSale As Boolean
    Public Overridable ReadOnly Property HasQuantityAvailableForSale() As Boolean Implements IAdvertisingProductQuantityByIssueView.HasQuantityAvailableForSale
        Get
            ' Not in the SortedNames list in PropertyDescriptors, so it has no place in that
            ' ordering, and neither has RestrictedRemainingForSaleQuantity.
            Return Me._HasQuantityAvailableForSale
        End Get
    End Property

    ''End of Advertising Product Quantity By Issue View property definitions


    ''' <summary>
    ''' Returns a <see cref="PropertyDescriptorCollection"/> with property descriptors for this
    ''' object's bindable properties in a predefined order.
    ''' </summary>
    ''' <returns>Sorted property descriptors</returns>
    ''' <remarks>Generated.</remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Properties
        Dim SortedNames As String() = New String(36) {"AdvertisingProductId", "MediaCode", "MediaDescription", "ProductCode", "AdTypeCode", "AdTypeDescription", "AdSizeCode", "AdSizeDescription", "AdColorWebmediaCode", "AdColorWebmediaDescription", "IsAPremiumPositionProductFlag", "IsARestrictedSaleProductFlag", "IsASurchargeProductFlag", "ShortName", "LongName", "AvailableDate", "ExpirationDate", "ProductStatusCode", "ProductStatusDescription", "ValidFlag", "MasterProductFlag", "ProductTypeCode", "ProductTypeDescription", "ProductClassCode", "ProductClassDescription", "SubProductId", "IssueSeq", "SupplementSeq", "IssueDate", "Description", "Volume", "FulfillDate", "IsFulfilledFlag", "RestrictedSaleQuantity", "RestrictedSoldQuantity", "AdPremiumPositionCode", "AdPremiumPositionDescription"}
        ' The name array above has an upper bound of 36, giving 37 slots that match the 37 names
        ' listed. VB requires the declared bound to agree with the initializer count, so adding a
        ' name means raising the bound. The *CodeString properties and the two field-backed
        ' properties are not listed. The single BindableAttribute(True) is passed with the type so
        ' that the returned descriptors are those of bindable properties.
        Dim Attributes As Attribute() = New Attribute(0) {New BindableAttribute(True)}

        ' Properties are looked up on the type that App.GetAPITypeForInterface returns for the
        ' interface, not on GetType(Me), and are then put into SortedNames order.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAdvertisingProductQuantityByIssueView)), Attributes).Sort(SortedNames)

    End Function
    
End Class
End Namespace
