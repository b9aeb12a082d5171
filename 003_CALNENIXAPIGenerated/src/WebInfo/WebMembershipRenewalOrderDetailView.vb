Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Shared
Imports System.Runtime.Serialization

Namespace WebInfo

'''<summary>
''' Web Membership Renewal Order Detail View Generated Class
''' This class is generated as a base class to be extended in business logic usage
'''</summary>
<Serializable()>
<Description("Web Membership Renewal Order Detail View")>
Public Class WebMembershipRenewalOrderDetailView

    Inherits BusinessObject
    Implements IWebMembershipRenewalOrderDetailView


    ''' <summary>
    ''' Nothing in this class assigns these two fields, and they are not read from the row through
    ''' Getter. They are Friend so other code in the same assembly can fill them. Until then the
    ''' formatted getters return an empty string rather than Nothing.
    ''' </summary>
    Friend _ActualTotalAmountFormatted As String = String.Empty
    
    Friend _ActualTotalAmountWithRCFormatted As String = String.Empty

    ''' <summary>
    ''' Default Constructor for Web Membership Renewal Order Detail View
    ''' </summary>
    Public Sub New ()
          MyBase.New()
    End Sub

    ''' <summary>
    ''' Default constructor for Web Membership Renewal Order Detail View
    ''' </summary>
	''' <param name="Container">Optional Business Object Container Parent</param>
	Public Sub New (Container As IBusinessObjectCollection)
	      ' Nothing is passed for the row, so the object starts without row data, unlike the
	      ' overload that takes a DataRow.
	      MyBase.New (Container, Nothing)
	End Sub

    ''' <summary>
    ''' Default constructor for Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <param name="Container">Optional Business Object Container Parent</param>
    ''' <param name="Row">Optional Data Row from the Object Data Source</param>
    Public Sub New (Container As IBusinessObjectCollection, Row As DataRow)
          MyBase.New (Container, Row)
    End Sub

    ''' <summary>
    ''' Default constructor for Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <param name="Schema">Data Schema where the Web Membership Renewal Order Detail View is stored</param>
    Public Sub New (Schema As ISchema)
         MyBase.New (Schema)
    End Sub

    ''' <summary>
    ''' Deserialization Contructor for Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <param name="info">Serialization Info</param>
    ''' <param name="context">Streaming Context</param>
    Public Sub New (info As SerializationInfo, context As StreamingContext)
        ' The formatter uses this constructor when deserializing this Serializable type, so
        ' removing it breaks deserialization. The two formatted fields start as empty strings here
        ' as well.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Gets the actual type for Web Membership Renewal Order Detail View Collection as an extensible API Type
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
          ' This reports the list type paired with this object.
          Return GetType(WebMembershipRenewalOrderDetailViewList)
      End Get
  End Property


    ''' <summary>
    ''' Gets the value of Order Number for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Order Number - String/VARCHAR value</returns>
    <Description("Order Number")>
    Public Overridable ReadOnly Property OrderNumber As String Implements IWebMembershipRenewalOrderDetailView.OrderNumber
        Get
            ' The key passed to Getter is the property name itself. When renaming, keep the key,
            ' the property and the entry in PropertyNames in step.
            Return CStr(Getter("OrderNumber"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Order Line Number for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Order Line Number - Decimal/DECIMAL value</returns>
    <Description("Order Line Number")>
    Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements IWebMembershipRenewalOrderDetailView.OrderLineNumber
        Get
            ' Line numbers stay Decimal, so no rounding happens here, unlike the CInt and CLng
            ' getters.
            Return CDec(Getter("OrderLineNumber"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Related Line Number for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Related Line Number - Decimal/DECIMAL value</returns>
    <Description("Related Line Number")>
    Public Overridable ReadOnly Property RelatedLineNumber As Decimal Implements IWebMembershipRenewalOrderDetailView.RelatedLineNumber
        Get
            Return CDec(Getter("RelatedLineNumber"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Product ID for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Product ID - Long/INTEGER value</returns>
    <Description("Product ID")>
    Public Overridable ReadOnly Property ProductId As Long Implements IWebMembershipRenewalOrderDetailView.ProductId
        Get
            ' CLng rounds a fractional value the same way, to the nearest even number, and throws
            ' OverflowException outside the Int64 range.
            Return CLng(Getter("ProductId"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Product Code for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Product Code - String/VARCHAR value</returns>
    <Description("Product Code")>
    Public Overridable ReadOnly Property ProductCode As String Implements IWebMembershipRenewalOrderDetailView.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Description for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Description - String/VARCHAR value</returns>
    <Description("Description")>
    Public Overridable ReadOnly Property Description As String Implements IWebMembershipRenewalOrderDetailView.Description
        Get
            Return CStr(Getter("Description"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Subsystem Code for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Subsystem Code - String/VARCHAR value</returns>
    <Description("Subsystem Code")>
    Public Overridable ReadOnly Property Subsystem As String Implements IWebMembershipRenewalOrderDetailView.Subsystem
        Get
            Return CStr(Getter("Subsystem"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Rate Structure for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Rate Structure - ICode/VARCHAR value</returns>
    <Description("Rate Structure")>
    Public Overridable ReadOnly Property RateStructure As ICode Implements IWebMembershipRenewalOrderDetailView.RateStructure
        Get
            ' CType to ICode throws InvalidCastException if Getter returns an object that does not
            ' implement ICode.
            Return CType(Getter("RateStructure"), ICode)
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Rate Structure for the current instance of Web Membership Renewal Order Detail View String
    ''' </summary>
    Public ReadOnly Property RateStructureString As String Implements IWebMembershipRenewalOrderDetailView.RateStructureString
        Get
            ' This reads the same field key as RateStructure, with the second Getter argument set
            ' to True. The result goes through CStr rather than a cast to ICode. Unlike
            ' RateStructure, it is not Overridable.
            Return CStr(Getter("RateStructure", True))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Rate Code for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Rate Code - ICode/VARCHAR value</returns>
    <Description("Rate Code")>
    Public Overridable ReadOnly Property RateCode As ICode Implements IWebMembershipRenewalOrderDetailView.RateCode
        Get
            Return CType(Getter("RateCode"), ICode)
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Rate Code for the current instance of Web Membership Renewal Order Detail View String
    ''' </summary>
    Public ReadOnly Property RateCodeString As String Implements IWebMembershipRenewalOrderDetailView.RateCodeString
        Get
            ' This reads the same key as RateCode, with the second Getter argument set to True,
            ' and converts the result with CStr.
            Return CStr(Getter("RateCode", True))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Actual Total Amount for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Actual Total Amount - Decimal/DECIMAL value</returns>
    <Description("Amount")>
    Public Overridable ReadOnly Property ActualTotalAmount As Decimal Implements IWebMembershipRenewalOrderDetailView.ActualTotalAmount
        Get
            Return CDec(Getter("ActualTotalAmount"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Currency Code for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Currency Code - String/VARCHAR value</returns>
    <Description("Currency Code")>
    Public Overridable ReadOnly Property CurrencyCode As String Implements IWebMembershipRenewalOrderDetailView.CurrencyCode
        Get
            Return CStr(Getter("CurrencyCode"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Actual Total Amount Formatted for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Actual Total Amount Formatted - String/VARCHAR value</returns>
    <Description("Amount")>
    Public Overridable ReadOnly Property ActualTotalAmountFormatted As String Implements IWebMembershipRenewalOrderDetailView.ActualTotalAmountFormatted
        Get
            ' This returns the Friend field as it stands, so the text does not follow changes to
            ' ActualTotalAmount unless the field is assigned again.
            Return _ActualTotalAmountFormatted
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of User Defined Field #1 for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>User Defined Field #1 - String/VARCHAR value</returns>
    <Description("User Defined Field #1")>
    Public Overridable ReadOnly Property UserDefinedField1 As String Implements IWebMembershipRenewalOrderDetailView.UserDefinedField1
        Get
            Return CStr(Getter("UserDefinedField1"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of User Defined Field #2 for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>User Defined Field #2 - String/VARCHAR value</returns>
    <Description("User Defined Field #2")>
    Public Overridable ReadOnly Property UserDefinedField2 As String Implements IWebMembershipRenewalOrderDetailView.UserDefinedField2
        Get
            Return CStr(Getter("UserDefinedField2"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of User Defined Field #3 for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>User Defined Field #3 - String/VARCHAR value</returns>
    <Description("User Defined Field #3")>
    Public Overridable ReadOnly Property UserDefinedField3 As String Implements IWebMembershipRenewalOrderDetailView.UserDefinedField3
        Get
            Return CStr(Getter("UserDefinedField3"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of User Defined Field #4 for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>User Defined Field #4 - String/VARCHAR value</returns>
    <Description("User Defined Field #4")>
    Public Overridable ReadOnly Property UserDefinedField4 As String Implements IWebMembershipRenewalOrderDetailView.UserDefinedField4
        Get
            Return CStr(Getter("UserDefinedField4"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of User Defined Field #5 for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>User Defined Field #5 - String/VARCHAR value</returns>
    <Description("User Defined Field #5")>
    Public Overridable ReadOnly Property UserDefinedField5 As String Implements IWebMembershipRenewalOrderDetailView.UserDefinedField5
        Get
            Return CStr(Getter("UserDefinedField5"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Amount with RC Formated for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Amount with RC Formated - String/VARCHAR value</returns>
    <Description("Amount with RC Formated")>
    Public Overridable ReadOnly Property ActualTotalAmountWithRCFormatted As String Implements IWebMembershipRenewalOrderDetailView.ActualTotalAmountWithRCFormatted
        Get
            ' This is the same kind of field as ActualTotalAmountFormatted. It is empty until
            ' assigned, and it is not derived from any Getter value here.
            Return _ActualTotalAmountWithRCFormatted
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Small Image File Name for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Small Image File Name - String/VARCHAR value</returns>
    <Description("Small Image File Name")>
    Public Overridable ReadOnly Property SmallImageFileName As String Implements IWebMembershipRenewalOrderDetailView.SmallImageFileName
        Get
            Return CStr(Getter("SmallImageFileName"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets the value of Order Line Sort for the current instance of Web Membership Renewal Order Detail View
    ''' </summary>
    ''' <returns>Order Line Sort - Integer/DECIMAL value</returns>
    <Description("Order Line Sort for the current instance of Web Membership Renewal Order Detail View")>
    Public Overridable ReadOnly Property SortOrder As Integer Implements IWebMembershipRenewalOrderDetailView.SortOrder
        Get
            ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and 3.5
            ' becomes 4. A value outside the Int32 range throws OverflowException.
            Return CInt(Getter("SortOrder"))
        End Get
    End Property
    

    ''' <summary>
    ''' Gets a Property Descriptor Collection for the Web Membership Renewal Order Detail View string
    ''' </summary>
    ''' <returns>A Property Descriptor Collection containing Web Membership Renewal Order Detail View Properties</returns>
    Public Shared Shadows Function PropertyDescriptors () As PropertyDescriptorCollection

        #Region "** PropertyDescriptors for: Web Membership Renewal Order Detail View"

        Dim DescriptorCollection As PropertyDescriptorCollection

        ' VB gives the upper bound here, not the count, so this holds 18 names at indexes 0 to 17.
        ' Adding a property to the list means raising this bound as well as adding the assignment.
        Dim PropertyNames (17) As String
        Dim Attribs (0) As System.Attribute
        
        ' The index sets the binding order, with index 0 coming first. Each string must match a
        ' property name exactly, or Sort cannot place that descriptor.
        PropertyNames(0) = "OrderNumber"
        PropertyNames(1) = "OrderLineNumber"
        PropertyNames(2) = "RelatedLineNumber"
        PropertyNames(3) = "ProductId"
        PropertyNames(4) = "ProductCode"
        PropertyNames(5) = "Description"
        PropertyNames(6) = "Subsystem"
        PropertyNames(7) = "RateStructure"
        PropertyNames(8) = "RateCode"
        PropertyNames(9) = "ActualTotalAmount"
        PropertyNames(10) = "CurrencyCode"
        PropertyNames(11) = "UserDefinedField1"
        PropertyNames(12) = "UserDefinedField2"
        PropertyNames(13) = "UserDefinedField3"
        PropertyNames(14) = "UserDefinedField4"
        PropertyNames(15) = "UserDefinedField5"
        PropertyNames(16) = "SmallImageFileName"
        PropertyNames(17) = "SortOrder"
        ' This is the only filter attribute, so a property not marked Bindable(True) is left out
        ' even if its name is listed above.
        Attribs(0) = New System.ComponentModel.BindableAttribute(True)

        ' Descriptors come from the type App resolves for the interface rather than from
        ' GetType(Me). Only those marked Bindable(True) pass the Attribs filter.
        DescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebMembershipRenewalOrderDetailView)), Attribs)
        ' PropertyDescriptorCollection.Sort returns a new collection with the named descriptors
        ' first, in the order of PropertyNames, and the rest after them in the default order. So
        ' the string and formatted companions, which are not named in the list, can only appear
        ' after SortOrder. Names with no matching descriptor are passed over.
        Return DescriptorCollection.Sort(PropertyNames)

        #End Region

    End Function

End Class

End Namespace
