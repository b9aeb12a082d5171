' Exposes one membership renewal product price as a read-only view object. Row-backed values such
' as ProductId, RateCode and Price are read on demand through the base class Getter by name.
' Display values such as YourPrice, the formatted strings and the Has flags sit in Friend fields,
' which only code in the same assembly can assign. An instance is built by one of its
' constructors, optionally bound to a container collection and a DataRow, and it reports through
' ContainerType the list type that holds it. PropertyDescriptors supplies bindable property
' metadata in a fixed order for data binding.
Option Strict On
Option Explicit On
Imports System.ComponentModel

Namespace WebInfo

  <Serializable(), Description("Web Membership Renewal Prod Price View")> _
  Public Class WebMembershipRenewalProdPriceView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView

#Region " Business Methods "

#Region " Fields "
    ''' <summary>
    ''' Selection state is kept only in this object, not in the underlying row, and IsSelected reads
    ''' and writes it directly.
    ''' </summary>
    Friend _IsSelected As Boolean
    ''' <summary>
    ''' Holds a price separate from Price, which comes through Getter. It stays 0 until assembly
    ''' code assigns it, because YourPrice has no setter.
    ''' </summary>
    Friend _YourPrice As Decimal
    ''' <summary>
    ''' The string fields start as String.Empty, so their read-only properties return an empty
    ''' string rather than Nothing before anything assigns them.
    ''' </summary>
    Friend _YourPriceFormatted As String = String.Empty
    Friend _PriceFormatted As String = String.Empty
    Friend _BenefitSummary As String = String.Empty
    Friend _FormattedRateCodePrice As String = String.Empty
    ''' <summary>
    ''' The flags default to False. Nothing in this class derives them from Chapters, SIGs or
    ''' Donations, so they hold only what assembly code stores here. HasChaptersAndSIGs is its own
    ''' field and is not computed from the other two.
    ''' </summary>
    Friend _HasChapters As Boolean
    Friend _HasSIGs As Boolean
    Friend _HasDonations As Boolean
    Friend _HasChaptersAndSIGs As Boolean
#End Region

#Region " Properties and Methods "

#Region " Properties "

#Region " Data Properties "

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property ProductId As Long Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.ProductId
      Get
        ' Getter looks the value up by name in the base object. If it yields Nothing, CType to
        ' Long gives 0 under VB conversion rules instead of throwing.
        Return CType(Getter("ProductId"), Long)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property RateStructure As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.RateStructure
      Get
        ' Returns the code object form of the value, while RateStructureString reads the same name
        ' as text.
        Return CType(Getter("RateStructure"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public ReadOnly Property RateStructureString As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.RateStructureString
      Get
        ' Passing True to Getter asks for the string form of RateStructure, so this property and
        ' RateStructure are two views of one stored value. Unlike RateStructure, it is not
        ' Overridable.
        Return CType(Getter("RateStructure", True), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property RateCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.RateCode
      Get
        Return CType(Getter("RateCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public ReadOnly Property RateCodeString As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.RateCodeString
      Get
        ' Follows the same pattern as RateStructureString, reading RateCode in string form.
        Return CType(Getter("RateCode", True), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property CurrencyCode As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property Price As Decimal Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.Price
      Get
        ' Price as read through Getter, as opposed to YourPrice, which is held in a field. A
        ' Nothing value converts to 0.
        Return CType(Getter("Price"), Decimal)
      End Get
    End Property

#End Region

#Region " Other Properties "

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable Property IsSelected() As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.IsSelected
      Get
        Return _IsSelected
      End Get
      Set(value As Boolean)
        ' This is the only writable property in the class, and setting it changes only the field.
        _IsSelected = value
      End Set
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property YourPrice As Decimal Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.YourPrice
      Get
        Return _YourPrice
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property YourPriceFormatted As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.YourPriceFormatted
      Get
        Return _YourPriceFormatted
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property PriceFormatted As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.PriceFormatted
      Get
        Return _PriceFormatted
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property BenefitSummary As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.BenefitSummary
      Get
        Return _BenefitSummary
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property BenefitInfo As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.BenefitInfo
      Get
        ' Read through Getter by name like the data values, but left out of the ordered name list
        ' in PropertyDescriptors.
        Return CType(Getter("BenefitInfo"), CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property UserDefinedField1 As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.UserDefinedField1
      Get
        Return CType(Getter("UserDefinedField1"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property UserDefinedField2 As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.UserDefinedField2
      Get
        Return CType(Getter("UserDefinedField2"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property UserDefinedField3 As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.UserDefinedField3
      Get
        Return CType(Getter("UserDefinedField3"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property UserDefinedField4 As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.UserDefinedField4
      Get
        Return CType(Getter("UserDefinedField4"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property UserDefinedField5 As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.UserDefinedField5
      Get
        Return CType(Getter("UserDefinedField5"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property ShortName As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.ShortName
      Get
        Return CType(Getter("ShortName"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.ProductCode
      Get
        Return CType(Getter("ProductCode"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property ParentProduct As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.ParentProduct
      Get
        Return CType(Getter("ParentProduct"), String)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property Chapters As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.Chapters
      Get
        ' The lower-case getter calls the same base method, because VB names are case-insensitive.
        ' Chapters, SIGs and Donations all share the sub-product list interface type.
        Return CType(getter("Chapters"), CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property SIGs As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.SIGs
      Get
        Return CType(getter("SIGs"), CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property Donations As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.Donations
      Get
        Return CType(getter("Donations"), CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductViewList)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property DefaultForWebFlag As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.DefaultForWebFlag
      Get
        ' A Nothing value converts to False.
        Return CType(Getter("DefaultForWebFlag"), Boolean)
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property FormattedRateCodePrice As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.FormattedRateCodePrice
      Get
        Return _FormattedRateCodePrice
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property HasChapters As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.HasChapters
      Get
        Return _HasChapters
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property HasSIGs As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.HasSIGs
      Get
        Return _HasSIGs
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property HasDonations As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.HasDonations
      Get
        Return _HasDonations
      End Get
    End Property

    <BrowsableAttribute(True), DataObjectField(False, False)> _
    Public Overridable ReadOnly Property HasChaptersAndSIGs As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.HasChaptersAndSIGs
      Get
        Return _HasChaptersAndSIGs
      End Get
    End Property

#End Region

#End Region

#Region " Methods "

    public overridable Function SetSubProductSelections(arrSelectedKeys As ArrayList) As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.SetSubProductSelections
      ' Always throws, so the Boolean result is never produced here. Because the method is
      ' Overridable, a call through the interface succeeds only on a derived class that overrides
      ' it.
      throw New NotImplementedException(" SetSubProductSelections is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    public overridable Function SetDonationSelections(arrSelectedKeys As ArrayList) As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView.SetDonationSelections
      ' Throws on every call unless overridden, the same as SetSubProductSelections.
      throw New NotImplementedException(" SetDonationSelections is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#End Region

#End Region

#Region " Factory Methods "

#Region " Constructors "

    ''' <summary>
    ''' Creates an object with no container, row or schema, leaving the base class defaults in
    ''' place.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object is attached to Container without existing data.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
      ' Hands both the container and an existing DataRow to the base class.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
      ' Builds the object from a schema alone, with no container or row.
      MyBase.New(Schema)
    End Sub

#End Region

#End Region

#Region " Data Access "

#End Region

#Region " Private Methods "

#End Region

#Region " Runtime Data Access Overrides "

    ''' Get the actual API type at runtime
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Tells the base class which list type holds objects of this class.
        Return GetType(WebMembershipRenewalProdPriceViewList)
      End Get
    End Property

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' Lets the base class restore its state from info and context during deserialization.
      ' Without this constructor, deserialization would fail whenever the base class uses custom
      ' serialization.
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Shared "

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Lists fourteen Getter-backed property names in the order bindings should present them.
      ' Field-backed properties such as YourPrice, IsSelected and the Has flags are not listed,
      ' and neither are BenefitInfo, Chapters, SIGs or Donations.
      Dim Properties() As String = {"ProductId","RateStructure","RateCode","CurrencyCode","Price","UserDefinedField1","UserDefinedField2","UserDefinedField3","UserDefinedField4","UserDefinedField5","ShortName","ProductCode","ParentProduct","DefaultForWebFlag"}

      ' Passed to GetProperties as the attribute filter, so descriptors are requested only for
      ' properties that match BindableAttribute(True).
      Dim Attributes() As System.Attribute  = {  _
      New System.ComponentModel.BindableAttribute(True)  _
    }

      ' Descriptors are taken from the type that [Global].App returns for the interface, not from
      ' this class directly. Sort(Properties) places the named descriptors first, in array order,
      ' and puts the rest after them in the collection's default order, which is usually
      ' alphabetical. For example, if all fourteen names are present, ProductId comes first and
      ' DefaultForWebFlag fourteenth.
      return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(getType(CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceView)), Attributes).Sort(Properties)

    End Function


#End Region

  End Class

End Namespace
