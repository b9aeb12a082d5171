' Presents one related product offered during a web membership renewal as a business object, with
' most values read by column name through the base class's Getter. Selection, default price,
' formatted price, rate code lookup, order number and order line live in Friend fields instead, so
' only code in this assembly can fill the read-only ones. The constructors only forward to
' BusinessObject, and ContainerType links each instance to its list type. PropertyDescriptors
' gives data binding the bindable properties in a fixed order.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace WebInfo
    ''' <summary>
    ''' The Serializable attribute goes with the (SerializationInfo, StreamingContext) constructor
    ''' below, which lets the base class rebuild the object's state when it is deserialized.
    ''' </summary>
    <Global.System.Serializable(), _
      DescriptionAttribute("Web Membership Renewal Related Product View")> _
    Public Class WebMembershipRenewalRelatedProductView
        Inherits BusinessObject
        Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView
        ' *************************************************************************
        '   When implementing these methods in the concrete class you should
        '   consider using the New or the Shadows keyword in order to replace
        '   this method.
        ' *************************************************************************
        Public Sub New()

            ' Builds an object with no container, row or schema, so any Getter-backed property
            ' depends entirely on what the base class does without data.
            MyBase.New()

        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)

            ' Passing Nothing for the row attaches the object to its collection before any DataRow
            ' backs it, so Getter-based properties have no row values yet.
            MyBase.New(Container, Nothing)

        End Sub

        ''' <summary>
        ''' The supplied DataRow is the source that every Getter call in this class reads by column
        ''' name.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub
        Public Sub New(ByVal Schema As ISchema)

            ' Builds the object from a schema alone, with no container or row.
            MyBase.New(Schema)

        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The serializer calls this constructor because the class is marked Serializable;
            ' deserialization fails if it is removed.
            MyBase.New(info, context)
        End Sub
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names WebMembershipRenewalRelatedProductViewList as the collection type for
                ' these objects, overriding the base class's ContainerType.
                Return GetType(WebMembershipRenewalRelatedProductViewList)
            End Get
        End Property
        '---------------------------------------------------------------------------
        ' Declare variables to store our replaced or new properties
        '---------------------------------------------------------------------------
        Friend _IsSelected As Boolean
        ''' <summary>
        ''' This is 0 until assembly code assigns it, because no setter exists on DefaultPrice.
        ''' </summary>
        Friend _DefaultPrice As Decimal
        ''' <summary>
        ''' Starts as an empty string, so DefaultPriceFormatted never returns Nothing before it is
        ''' set; nothing here derives it from _DefaultPrice.
        ''' </summary>
        Friend _DefaultPriceFormatted As String = String.Empty
        ''' <summary>
        ''' This is Nothing until RateCodeLookup is set, and it is independent of the RateStructure
        ''' column.
        ''' </summary>
        Friend _RateCodeLookup As ICode
        ''' <summary>
        ''' Starts empty, and _OrderLineNo starts at 0, so an unordered product reads as "" and 0.
        ''' </summary>
        Friend _OrderNo As String = String.Empty
        Friend _OrderLineNo As Integer

        ' *************************************************************************
        '   When implementing a set operation for the field in a concrete
        '   class consider using the New or the Shadows keyword in order to replace
        '   this property.
        ' *************************************************************************
        Public Overridable ReadOnly Property RelatedProductId() As Long Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.RelatedProductId
            Get
                ' CType converts the Object that Getter returns; a value that cannot convert to
                ' Long raises InvalidCastException.
                Return CType(Getter("RelatedProductId"), Long)
            End Get
        End Property
        Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
        End Property
        Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.ProductCode
            Get
                ' Converting a Nothing result to String yields Nothing, not an empty string, so
                ' callers should test for both.
                Return CType(Getter("ProductCode"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.ParentProduct
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ShortName() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.ShortName
            Get
                Return CType(Getter("ShortName"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.CurrencyCode
            Get
                Return CType(Getter("CurrencyCode"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property SmallImageFileName() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.SmallImageFileName
            Get
                Return CType(Getter("SmallImageFileName"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property LargeImageFileName() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.LargeImageFileName
            Get
                Return CType(Getter("LargeImageFileName"), String)
            End Get
        End Property
        ''' <summary>
        ''' UserDefinedField1 to UserDefinedField5 follow the same pattern: each reads its own
        ''' same-named column as a String.
        ''' </summary>
        Public Overridable ReadOnly Property UserDefinedField1() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.UserDefinedField1
            Get
                Return CType(Getter("UserDefinedField1"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property UserDefinedField2() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.UserDefinedField2
            Get
                Return CType(Getter("UserDefinedField2"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property UserDefinedField3() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.UserDefinedField3
            Get
                Return CType(Getter("UserDefinedField3"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property UserDefinedField4() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.UserDefinedField4
            Get
                Return CType(Getter("UserDefinedField4"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property UserDefinedField5() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.UserDefinedField5
            Get
                Return CType(Getter("UserDefinedField5"), String)
            End Get
        End Property
        Public Overridable Property IsSelected() As Boolean Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.IsSelected
            Get
                ' The selection flag is held in a field rather than read through Getter, so
                ' setting it does not touch the underlying row.
                Return _IsSelected
            End Get
            Set(ByVal Value As Boolean)
                _IsSelected = Value
            End Set
        End Property
        Public Overridable ReadOnly Property RateStructure() As ICode Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.RateStructure
            Get
                ' Returns the RateStructure column cast to ICode, so the stored value must already
                ' be an ICode.
                Return CType(Getter("RateStructure"), ICode)
            End Get
        End Property
        Public ReadOnly Property RateStructureString() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.RateStructureString
            Get
                ' Reads the same RateStructure column but uses the Getter overload with True and
                ' casts the result to String. Unlike its siblings it is not Overridable.
                Return CType(Getter("RateStructure", True), String)
            End Get
        End Property
        Public Overridable ReadOnly Property PricingInfo() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceViewList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.PricingInfo
            Get
                ' The pricing rows come back typed as the IWebMembershipRenewalProdPriceViewList
                ' interface, taken straight from Getter.
                Return CType(Getter("PricingInfo"), CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceViewList)
            End Get
        End Property
        Public Overridable ReadOnly Property DefaultPrice() As Decimal Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.DefaultPrice
            Get
                ' Returns only the stored field; no value from PricingInfo is computed here.
                Return _DefaultPrice
            End Get
        End Property

        Public Overridable ReadOnly Property DefaultPriceFormatted() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.DefaultPriceFormatted
            Get
                ' No formatting happens here, so DefaultPrice and this text agree only if whoever
                ' fills the fields sets both together.
                Return _DefaultPriceFormatted
            End Get
        End Property

        Public Overridable Property RateCodeLookup() As ICode Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.RateCodeLookup
            Get
                Return _RateCodeLookup
            End Get
            Set(ByVal Value As ICode)
                ' Settable from outside, unlike DefaultPrice, and writing it has no effect on
                ' RateStructure or RateStructureString.
                _RateCodeLookup = Value
            End Set
        End Property

        Public Overridable ReadOnly Property OrderNo() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.OrderNo
            Get
                Return _OrderNo
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLineNo() As Integer Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.OrderLineNo
            Get
                Return _OrderLineNo
            End Get
        End Property
        Public Overridable ReadOnly Property ShortDescription() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView.ShortDescription
            Get
                ' ShortDescription is the last Getter-backed property and the last name in the
                ' PropertyDescriptors ordering.
                Return CType(Getter("ShortDescription"), String)
            End Get
        End Property

        ''' <summary>
        ''' Shared and Shadows hide the base class's PropertyDescriptors, so a call through
        ''' BusinessObject does not reach this version.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' *************************************************************************
            '   If you do not wish to expose a particular property to the UI via
            '   DataBinding then change the attached BindableAttribute to "False".
            '     <Bindable(False)>
            ' *************************************************************************
            Dim properties(15) As String
            Dim attributes(0) As Attribute

            properties(0) = "RelatedProductId"
            properties(1) = "ProductId"
            properties(2) = "ProductCode"
            properties(3) = "ParentProduct"
            properties(4) = "ShortName"
            properties(5) = "Subsystem"
            properties(6) = "CurrencyCode"
            properties(7) = "SmallImageFileName"
            properties(8) = "LargeImageFileName"
            properties(9) = "UserDefinedField1"
            properties(10) = "UserDefinedField2"
            properties(11) = "UserDefinedField3"
            properties(12) = "UserDefinedField4"
            properties(13) = "UserDefinedField5"
            properties(14) = "RateStructure"
            properties(15) = "ShortDescription"
            ' The single Bindable(True) attribute is passed with the type to GetProperties.
            attributes(0) = New BindableAttribute(True)

            ' Descriptors come from the type Global.App returns for the interface, not from
            ' GetType(Me), so a subclass does not change them unless that mapping does.
            Dim pdc As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductView)), attributes)
            ' Sort places the 16 named properties first in array order, from RelatedProductId to
            ' ShortDescription. Any other returned descriptor, such as IsSelected, follows in
            ' alphabetical order.
            Return pdc.Sort(properties)
        End Function
    End Class
End Namespace
