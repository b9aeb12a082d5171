' Exposes one row of membership renewal sub-product data as a read-only business object built on
' the BusinessObject base. Most properties read their values by name through the inherited Getter.
' Pricing display, selection and order-link values instead live in Friend fields; code in the same
' assembly fills them, and the public properties only return them. The shared PropertyDescriptors
' function gives data-binding callers a fixed column order for the bindable properties of
' whichever type is registered for the interface.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace WebInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, which passes the stored
    ''' state to the base class to rebuild the object.
    ''' </summary>
    <Serializable()> _
    <Description("Web Membership Renewal Prod Chapter View")> _
    Public Class WebMembershipRenewalSubProductView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductView

#Region "Reserved Stuff"

        ''' <summary>
        ''' None of the constructors does any work of its own; each forwards its arguments to the
        ''' matching BusinessObject constructor, so container, row and schema handling stay in the
        ''' base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(WebMembershipRenewalSubProductViewList)
            End Get
        End Property

#End Region

        Public Overridable ReadOnly Property ProductId As Long Implements API.WebInfo.IWebMembershipRenewalSubProductView.ProductId
            Get
                ' The string passed to Getter is not checked by the compiler, so it must be kept
                ' in step with the name the base class expects, or the lookup fails at run time
                ' while the code still builds.
                Return Getter("ProductId")
            End Get
        End Property

        Public Overridable ReadOnly Property Description As String
            Get
                Return Getter("Description")
            End Get
        End Property

        Public Overridable ReadOnly Property ShortName As String Implements API.WebInfo.IWebMembershipRenewalSubProductView.ShortName
            Get
                Return Getter("ShortName")
            End Get
        End Property

        ''' <summary>
        ''' RateStructure returns the coded value, while RateStructureString calls the two-argument
        ''' Getter with True for the same key and returns the result as a String. RateCode and
        ''' RecordTypeCode follow the same pairing, and the interface exposes only some members of
        ''' each pair.
        ''' </summary>
        Public Overridable ReadOnly Property RateStructure As CALNENIX.API.Core.ICode
            Get
                Return Getter("RateStructure")
            End Get
        End Property

        Public ReadOnly Property RateStructureString As String Implements API.WebInfo.IWebMembershipRenewalSubProductView.RateStructureString
            Get
                Return Getter("RateStructure", True)
            End Get
        End Property

        Public Overridable ReadOnly Property RateCode As CALNENIX.API.Core.ICode
            Get
                Return Getter("RateCode")
            End Get
        End Property

        Public ReadOnly Property RateCodeString As String Implements API.WebInfo.IWebMembershipRenewalSubProductView.RateCodeString
            Get
                Return Getter("RateCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property CurrencyCode As String
            Get
                Return Getter("CurrencyCode")
            End Get
        End Property

        Public Overridable ReadOnly Property Price As Decimal
            Get
                Return Getter("Price")
            End Get
        End Property

        Public Overridable ReadOnly Property UserDefinedField1 As String
            Get
                Return Getter("UserDefinedField1")
            End Get
        End Property

        Public Overridable ReadOnly Property UserDefinedField2 As String
            Get
                Return Getter("UserDefinedField2")
            End Get
        End Property

        Public Overridable ReadOnly Property UserDefinedField3 As String
            Get
                Return Getter("UserDefinedField3")
            End Get
        End Property

        Public Overridable ReadOnly Property UserDefinedField4 As String
            Get
                Return Getter("UserDefinedField4")
            End Get
        End Property

        Public Overridable ReadOnly Property UserDefinedField5 As String
            Get
                Return Getter("UserDefinedField5")
            End Get
        End Property

        Public Overridable ReadOnly Property MemberGroup As String
            Get
                Return Getter("MemberGroup")
            End Get
        End Property


        ''' <summary>
        ''' The Friend-backed properties below do not go through Getter. Each field starts as
        ''' String.Empty or its type default and holds whatever code in the same assembly assigns,
        ''' because the public property only returns the field.
        ''' </summary>
        Friend _PriceFormatted As String = String.Empty
        Public Overridable ReadOnly Property PriceFormatted As String
            Get
                Return _PriceFormatted
            End Get
        End Property

        ''' <summary>
        ''' YourPrice has no initializer, so it reads 0 until assigned, while the two formatted
        ''' price fields default to an empty string rather than Nothing.
        ''' </summary>
        Friend _YourPrice As Decimal
        Public Overridable ReadOnly Property YourPrice As Decimal
            Get
                Return _YourPrice
            End Get
        End Property

        Friend _YourPriceFormatted As String = String.Empty
        Public Overridable ReadOnly Property YourPriceFormatted As String Implements API.WebInfo.IWebMembershipRenewalSubProductView.YourPriceFormatted
            Get
                Return _YourPriceFormatted
            End Get
        End Property

        ''' <summary>
        ''' IsSelected is the only property in this class with a setter, and it writes straight to
        ''' the field with no check.
        ''' </summary>
        Friend _IsSelected As Boolean
        Public Overridable Property IsSelected As Boolean Implements API.WebInfo.IWebMembershipRenewalSubProductView.IsSelected
            Get
                Return _IsSelected
            End Get
            Set(ByVal Value As Boolean)
                _IsSelected = Value
            End Set
        End Property

        Public Overridable ReadOnly Property RecordTypeCode As CALNENIX.API.Core.ICode Implements API.WebInfo.IWebMembershipRenewalSubProductView.RecordTypeCode
            Get
                Return Getter("RecordTypeCode")
            End Get
        End Property

        Public ReadOnly Property RecordTypeCodeString As String
            Get
                Return Getter("RecordTypeCode", True)
            End Get
        End Property

        Friend _OrderNo As String = String.Empty
        Public Overridable ReadOnly Property OrderNo As String
            Get
                Return _OrderNo
            End Get
        End Property

        Friend _OrderLineNo As Integer
        Public Overridable ReadOnly Property OrderLineNo As Integer Implements API.WebInfo.IWebMembershipRenewalSubProductView.OrderLineNo
            Get
                Return _OrderLineNo
            End Get
        End Property

        Public Overridable ReadOnly Property SmallImageFileName As String
            Get
                Return Getter("SmallImageFileName")
            End Get
        End Property

        Public Overridable ReadOnly Property LargeImageFileName As String
            Get
                Return Getter("LargeImageFileName")
            End Get
        End Property


        Public Overridable ReadOnly Property ShortDescription As String
            Get
                Return Getter("ShortDescription")
            End Get
        End Property

        ''' <summary>
        ''' Builds the descriptor set used for binding. It asks TypeCache for the properties of the
        ''' type registered for the interface, filtered by a single Bindable(True) attribute, then
        ''' orders them by the names array.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributes() As Attribute
            Dim properties As PropertyDescriptorCollection
            ' Dim names(16) sets the upper bound, so the array has 17 slots, 0 to 16, matching the
            ' seventeen assignments below; adding a name means raising this bound.
            Dim names(16) As String
            attributes = New Attribute(0) {}
            names(0) = "ProductId"
            names(1) = "Description"
            names(2) = "ShortName"
            names(3) = "RateStructure"
            names(4) = "RateCode"
            names(5) = "CurrencyCode"
            names(6) = "Price"
            names(7) = "UserDefinedField1"
            names(8) = "UserDefinedField2"
            names(9) = "UserDefinedField3"
            names(10) = "UserDefinedField4"
            names(11) = "UserDefinedField5"
            names(12) = "MemberGroup"
            names(13) = "RecordTypeCode"
            names(14) = "SmallImageFileName"
            names(15) = "LargeImageFileName"
            names(16) = "ShortDescription"
            attributes(0) = New BindableAttribute(True)
            ' The type comes from GetAPITypeForInterface, so the result describes whatever class
            ' is registered for the interface, which may be a type other than this one.
            properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductView)), attributes)
            ' PropertyDescriptorCollection.Sort puts the named descriptors first in array order,
            ' e.g. ProductId, Description, ShortName. Any returned descriptor that is not listed,
            ' such as IsSelected if it is returned, follows in alphabetical order.
            Return properties.Sort(names)
        End Function

    End Class

End Namespace
