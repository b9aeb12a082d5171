' A read-only business object exposing one row of free-shipping settings: organization and unit
' ids, on/off flags, web and mobile display text and links, ship-via descriptions, currency
' details and a text id. Each property reads its value from the inherited Getter by column name
' and casts it to the declared type, so the base class holds the data that a constructor supplied
' as a container, row, schema or serialized state. ContainerType ties instances to
' OrderFreeShippingInfoViewList. The shared PropertyDescriptors function gives binding code the
' bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

   ''' <summary>
   ''' Serializable works with the SerializationInfo constructor below so that instances can be
   ''' written out and rebuilt, and the Description text serves as a display name in component
   ''' designers.
   ''' </summary>
   <System.Serializable()> _
   <System.ComponentModel.Description("Order Free Shipping Info View")> _
   Public Class OrderFreeShippingInfoView
      Inherits BusinessObject
      Implements IOrderFreeShippingInfoView

   #Region " Constructors "
      ''' <summary>
      ''' Builds an object with no container, row or schema, and leaves all setup to the base
      ''' default constructor.
      ''' </summary>
      Public Sub New() 
         MyBase.New()
      End Sub
      ''' <summary>
      ''' Attaches the object to a collection without a data row by passing Nothing, so values exist
      ''' only once the base class supplies them.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection) 
         MyBase.New(Container, Nothing)
      End Sub
      ''' <summary>
      ''' Wraps an existing DataRow, and every property getter below then reads through the base
      ''' class from that row.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow) 
         MyBase.New(Container, Row)
      End Sub
      ''' <summary>
      ''' Starts from a schema alone, with no container or row.
      ''' </summary>
      Public Sub New(ByVal Schema As ISchema) 
         MyBase.New(Schema)
      End Sub
      
      ''' <summary>
      ''' Deserialization constructor, and restoring state is left entirely to the base class.
      ''' </summary>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) 
         MyBase.New(info, context)
      End Sub
   #End Region

   #Region " Public Properties "
      ''' <summary>
      ''' Reports which collection type holds these objects, so it must change together with the
      ''' list class if that is ever renamed or replaced.
      ''' </summary>
      Public Overrides ReadOnly Property ContainerType As System.Type
         Get
            Return GetType(OrderFreeShippingInfoViewList)
         End Get
      End Property
       
      
   #End Region

   #Region " Getters / Setters "
    
      '''<Summary>
      ''' Gets the Organization Id property
      '''</Summary>
      <System.ComponentModel.Description("Organization Id")> _ 
      Public Overridable ReadOnly Property OrganizationId As String Implements IOrderFreeShippingInfoView.OrganizationId
         Get 
            ' Column names passed to Getter must match the names listed in PropertyDescriptors and
            ' the underlying data exactly. If Getter returns Nothing, CType to String yields
            ' Nothing rather than an empty string.
            Return CType(Getter("OrganizationId"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Organization Unit Id property
      '''</Summary>
      <System.ComponentModel.Description("Organization Unit Id")> _ 
      Public Overridable ReadOnly Property OrganizationUnitId As String Implements IOrderFreeShippingInfoView.OrganizationUnitId
         Get 
            Return CType(Getter("OrganizationUnitId"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Use Free Shipping Flag property
      '''</Summary>
      <System.ComponentModel.Description("Use Free Shipping")> _ 
      Public Overridable ReadOnly Property UseFreeShippingFlag As Boolean Implements IOrderFreeShippingInfoView.UseFreeShippingFlag
         Get 
            ' CType of Nothing to Boolean yields False, so a missing value reads as the flag being
            ' off, and a string such as "True" is parsed into True.
            Return CType(Getter("UseFreeShippingFlag"), Boolean)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Free Shipping Online Only Flag property
      '''</Summary>
      <System.ComponentModel.Description("Free Shipping Online Only")> _ 
      Public Overridable ReadOnly Property FreeShippingOnlineOnlyFlag As Boolean Implements IOrderFreeShippingInfoView.FreeShippingOnlineOnlyFlag
         Get 
            ' Uses the same conversion rules as UseFreeShippingFlag, so an absent value reads as
            ' False.
            Return CType(Getter("FreeShippingOnlineOnlyFlag"), Boolean)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Free Shipping Domestic Only Flag property
      '''</Summary>
      <System.ComponentModel.Description("Free Shipping Domestic Only")> _ 
      Public Overridable ReadOnly Property FreeShippingDomesticOnlyFlag As Boolean Implements IOrderFreeShippingInfoView.FreeShippingDomesticOnlyFlag
         Get 
            Return CType(Getter("FreeShippingDomesticOnlyFlag"), Boolean)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Web Line 1 Text property
      '''</Summary>
      <System.ComponentModel.Description("Web ine 1Text")> _ 
      Public Overridable ReadOnly Property WebLine1Text As String Implements IOrderFreeShippingInfoView.WebLine1Text
         Get 
            ' The web and mobile line texts and URLs are plain string reads with no formatting or
            ' trimming applied here.
            Return CType(Getter("WebLine1Text"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Web Line 2 Text property
      '''</Summary>
      <System.ComponentModel.Description("Web ine 2Text")> _ 
      Public Overridable ReadOnly Property WebLine2Text As String Implements IOrderFreeShippingInfoView.WebLine2Text
         Get 
            Return CType(Getter("WebLine2Text"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Web Shipping Detail Url property
      '''</Summary>
      <System.ComponentModel.Description("Web Shipping Detail Url")> _ 
      Public Overridable ReadOnly Property WebShippingDetailUrl As String Implements IOrderFreeShippingInfoView.WebShippingDetailUrl
         Get 
            Return CType(Getter("WebShippingDetailUrl"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Mobile Line 1 Text property
      '''</Summary>
      <System.ComponentModel.Description("Mobile Line 1 Text")> _ 
      Public Overridable ReadOnly Property MobileLine1Text As String Implements IOrderFreeShippingInfoView.MobileLine1Text
         Get 
            Return CType(Getter("MobileLine1Text"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Mobile Line 2 Text property
      '''</Summary>
      <System.ComponentModel.Description("Mobile Line 2 Text")> _ 
      Public Overridable ReadOnly Property MobileLine2Text As String Implements IOrderFreeShippingInfoView.MobileLine2Text
         Get 
            Return CType(Getter("MobileLine2Text"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Mobile Shipping Detail Url property
      '''</Summary>
      <System.ComponentModel.Description("Mobile Shipping Detail Url")> _ 
      Public Overridable ReadOnly Property MobileShippingDetailUrl As String Implements IOrderFreeShippingInfoView.MobileShippingDetailUrl
         Get 
            Return CType(Getter("MobileShippingDetailUrl"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Free Shipping Domestic Ship Via Description property
      '''</Summary>
      <System.ComponentModel.Description("Free Shipping Domestic Ship Via Description")> _ 
      Public Overridable ReadOnly Property FreeShippingDomesticShipViaDescription As String Implements IOrderFreeShippingInfoView.FreeShippingDomesticShipViaDescription
         Get 
            Return CType(Getter("FreeShippingDomesticShipViaDescription"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Free Shipping International Ship Via Description property
      '''</Summary>
      <System.ComponentModel.Description("Free Shipping International Ship Via Description")> _ 
      Public Overridable ReadOnly Property FreeShippingInternationalShipViaDescription As String Implements IOrderFreeShippingInfoView.FreeShippingInternationalShipViaDescription
         Get 
            Return CType(Getter("FreeShippingInternationalShipViaDescription"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Currency Code property
      '''</Summary>
      <System.ComponentModel.Description("Currency Code")> _ 
      Public Overridable ReadOnly Property CurrencyCode As String Implements IOrderFreeShippingInfoView.CurrencyCode
         Get 
            Return CType(Getter("CurrencyCode"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Currency Symbol property
      '''</Summary>
      <System.ComponentModel.Description("Currency Symbol")> _ 
      Public Overridable ReadOnly Property CurrencySymbol As String Implements IOrderFreeShippingInfoView.CurrencySymbol
         Get 
            Return CType(Getter("CurrencySymbol"), String)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Currency Precision property
      '''</Summary>
      <System.ComponentModel.Description("Currency Precision")> _ 
      Public Overridable ReadOnly Property CurrencyPrecision As Decimal Implements IOrderFreeShippingInfoView.CurrencyPrecision
         Get 
            ' CType of Nothing to Decimal yields 0, so a missing precision reads as zero.
            Return CType(Getter("CurrencyPrecision"), Decimal)
         End Get
      End Property
       
      '''<Summary>
      ''' Gets the Free Shipping Text Id property
      '''</Summary>
      <System.ComponentModel.Description("Free Shipping Text Id")> _ 
      Public Overridable ReadOnly Property FreeShippingTextId As Long Implements IOrderFreeShippingInfoView.FreeShippingTextId
         Get 
            ' CType of Nothing to Long yields 0. A Double such as 2.5 would be rounded to even and
            ' give 2, not 3.
            Return CType(Getter("FreeShippingTextId"), Long)
         End Get
      End Property
       
   #End Region

   #Region " Property Descriptors "
      ''' <summary>
      ''' Returns the bindable property descriptors of whatever type the application maps to
      ''' IOrderFreeShippingInfoView, ordered by the name list built here.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
         ' Upper bound 0 gives a one-element array that holds the single attribute filter.
         Dim attributes(0) As System.Attribute
         ' Upper bound 16 gives 17 slots, one per property below, so adding a property means
         ' raising this bound and appending its name.
         Dim properties(16) As String

         properties(0) = "OrganizationId"
         properties(1) = "OrganizationUnitId"
         properties(2) = "UseFreeShippingFlag"
         properties(3) = "FreeShippingOnlineOnlyFlag"
         properties(4) = "FreeShippingDomesticOnlyFlag"
         properties(5) = "WebLine1Text"
         properties(6) = "WebLine2Text"
         properties(7) = "WebShippingDetailUrl"
         properties(8) = "MobileLine1Text"
         properties(9) = "MobileLine2Text"
         properties(10) = "MobileShippingDetailUrl"
         properties(11) = "FreeShippingDomesticShipViaDescription"
         properties(12) = "FreeShippingInternationalShipViaDescription"
         properties(13) = "CurrencyCode"
         properties(14) = "CurrencySymbol"
         properties(15) = "CurrencyPrecision"
         properties(16) = "FreeShippingTextId"

         ' Bindable(True) is the only attribute passed as the filter to the property lookup.
         attributes(0) = New System.ComponentModel.BindableAttribute(True)

         ' The type comes from the interface through GetAPITypeForInterface rather than from
         ' GetType(Me), so the descriptors come from whatever type the application registers for
         ' IOrderFreeShippingInfoView.
         Dim propertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IOrderFreeShippingInfoView)), attributes)
         ' Sort with a name array returns a new collection: names in the array come first in array
         ' order, and any other properties follow alphabetically. A name with no matching property
         ' is simply skipped.
         Return propertyDescriptorCollection.Sort(properties)

      End Function
   #End Region

   End Class

End Namespace
