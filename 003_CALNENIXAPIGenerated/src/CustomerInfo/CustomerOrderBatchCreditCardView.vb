' Exposes one read-only record of customer batch card data as a bindable business object. Each
' data property reads a named column through the inherited Getter and casts it to its declared
' type, so the only state kept here is the edit-properties string. The constructors create the
' object empty, attached to a collection with or without a DataRow, built from a schema, or
' rebuilt from serialized data, and all of them hand the work to BusinessObject. ContainerType
' names the list class that holds these objects. The shared PropertyDescriptors function gives
' binding code the bindable properties in a fixed column order.
Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo
  
  ''' <summary>
  ''' Serializable lets instances go through .NET serialization together with the constructor that
  ''' takes SerializationInfo, and the Description text is what component designers show for the
  ''' type.
  ''' </summary>
  <Serializable()> _
  <Description("Customer Order Batch Credit Card View")> _
  Public Class CustomerOrderBatchCreditCardView
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView
        
    ''' <summary>
    ''' Starts as an empty string and is never assigned in this class; because it is Friend, only
    ''' code in the same assembly can set it, and AllowEditProperties returns it unchanged.
    ''' </summary>
    Friend _AllowEditProperties As String = String.Empty
    
    Public Sub New()
      MyBase.New()
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing for the row, so the object is tied to Container with no DataRow behind it;
      ' what the getters return then depends on how the base Getter handles that case.
      MyBase.New(Container,Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection,ByVal Row As DataRow)
      ' Binds this object to an existing DataRow held by Container, so every property below reads
      ' from that row's columns through Getter.
      MyBase.New(Container,Row)
    End Sub
    
    Public Sub New(ByVal Schema As ISchema)
      ' Builds the object from a schema instead of a collection; the base decides how columns are
      ' laid out from it.
      MyBase.New(Schema)
    End Sub
    
    Public Sub New( _
      ByVal info As Runtime.Serialization.SerializationInfo, _
      ByVal context As Runtime.Serialization.StreamingContext)

      ' The (SerializationInfo, StreamingContext) signature is the one the runtime calls when it
      ' deserializes a type that uses custom serialization; it forwards both arguments so the base
      ' restores its own state.
      MyBase.New(info, context)

    End Sub
    
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Tells the base and callers which collection class holds these objects; changing it would
        ' pair the object with a different list type.
        Return GetType(CustomerOrderBatchCreditCardViewList)
      End Get
    End Property
        
    <Description("OrganizationId"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.OrganizationId
      Get
         ' Each data property follows this pattern: Getter fetches the value stored under the
         ' column name and CType converts it, so a misspelled key or a mismatched type only shows
         ' up at run time. RefreshProperties.All makes a property grid re-read every property
         ' after this one changes.
         Return CType(Getter("OrganizationId"),String)
      End Get
    End Property
          
    <Description("OrganizationUnitId"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.OrganizationUnitId
      Get
         Return CType(Getter("OrganizationUnitId"),String)
      End Get
    End Property
          
    <Description("MasterCustomerId"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.MasterCustomerId
      Get
         Return CType(Getter("MasterCustomerId"),String)
      End Get
    End Property
          
    <Description("SubCustomerId"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.SubCustomerId
      Get
         ' For value types such as Integer, Long, Decimal, DateTime and Boolean, a Nothing from
         ' Getter converts to the type's default, so a missing SubCustomerId reads as 0 instead of
         ' failing. A value that cannot convert throws InvalidCastException.
         Return CType(Getter("SubCustomerId"),Integer)
      End Get
    End Property
          
    <Description("Batch"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property Batch() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.Batch
      Get
         Return CType(Getter("Batch"),String)
      End Get
    End Property
          
    <Description("CustomerCreditCardProfileId"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CustomerCreditCardProfileId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CustomerCreditCardProfileId
      Get
         Return CType(Getter("CustomerCreditCardProfileId"),Long)
      End Get
    End Property
          
    <Description("ProfileDate"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property ProfileDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.ProfileDate
      Get
         Return CType(Getter("ProfileDate"),DateTime)
      End Get
    End Property
          
    <Description("PaymentHandler"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property PaymentHandler() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.PaymentHandler
      Get
         ' Returns the column as a code object. PaymentHandlerString reads the same key with an
         ' extra True argument and casts the result to String, so both views come from one stored
         ' value.
         Return CType(Getter("PaymentHandler"),ICode)
      End Get
    End Property
    
    ''' <summary>
    ''' Unlike the typed property it is not Overridable, and it reuses the PaymentHandler
    ''' description, so a designer shows both under the same text; it is also left out of the
    ''' PropertyDescriptors name list.
    ''' </summary>
    <Description("PaymentHandler"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public ReadOnly Property PaymentHandlerString() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.PaymentHandlerString
      Get
        Return CType(Getter("PaymentHandler",  True),String)
      End Get
    End Property
        
    <Description("MerchantId"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property MerchantId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.MerchantId
      Get
         Return CType(Getter("MerchantId"),String)
      End Get
    End Property
          
    <Description("CCReference"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCReference() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCReference
      Get
         Return CType(Getter("CCReference"),String)
      End Get
    End Property
          
    <Description("CCExpirationDate"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCExpirationDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCExpirationDate
      Get
         ' Read as a DateTime from its own column; ExpDate further down is a separate String
         ' column, and neither value is derived from the other here.
         Return CType(Getter("CCExpirationDate"),DateTime)
      End Get
    End Property
          
    <Description("PartialCCAccountNumber"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property PartialCCAccountNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.PartialCCAccountNumber
      Get
         Return CType(Getter("PartialCCAccountNumber"),String)
      End Get
    End Property
          
    <Description("CCName"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCName() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCName
      Get
         Return CType(Getter("CCName"),String)
      End Get
    End Property
          
    <Description("CCAddress1"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCAddress1() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCAddress1
      Get
         Return CType(Getter("CCAddress1"),String)
      End Get
    End Property
          
    <Description("CCCity"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCCity() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCCity
      Get
         Return CType(Getter("CCCity"),String)
      End Get
    End Property
          
    <Description("CCState"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCState() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCState
      Get
         Return CType(Getter("CCState"),String)
      End Get
    End Property
          
    <Description("CCPostalCode"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCPostalCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCPostalCode
      Get
         Return CType(Getter("CCPostalCode"),String)
      End Get
    End Property
          
    <Description("CCCountryCode"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCCountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCCountryCode
      Get
         Return CType(Getter("CCCountryCode"),String)
      End Get
    End Property
          
    <Description("CCStartDate"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCStartDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCStartDate
      Get
         Return CType(Getter("CCStartDate"),DateTime)
      End Get
    End Property
          
    <Description("CCIssuerNumber"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CCIssuerNumber() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CCIssuerNumber
      Get
         Return CType(Getter("CCIssuerNumber"),Decimal)
      End Get
    End Property
          
    <Description("ReceiptTypeCode"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property ReceiptTypeCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.ReceiptTypeCode
      Get
         ' Same pairing as PaymentHandler: this returns the code object, and ReceiptTypeCodeString
         ' reads the same key with the True flag as a String.
         Return CType(Getter("ReceiptTypeCode"),ICode)
      End Get
    End Property
    
    ''' <summary>
    ''' Shares the ReceiptTypeCode description and is absent from the PropertyDescriptors name list,
    ''' like the other String variant.
    ''' </summary>
    <Description("ReceiptTypeCode"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public ReadOnly Property ReceiptTypeCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.ReceiptTypeCodeString
      Get
        Return CType(Getter("ReceiptTypeCode",  True),String)
      End Get
    End Property
        
    <Description("CreditCardType"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CreditCardType() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CreditCardType
      Get
         Return CType(Getter("CreditCardType"),String)
      End Get
    End Property
          
    <Description("UsedInOrder"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property UsedInOrder() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.UsedInOrder
      Get
         ' A Nothing from Getter gives False here, so a missing flag cannot be told apart from a
         ' stored False.
         Return CType(Getter("UsedInOrder"),Boolean)
      End Get
    End Property
          
    <Description("CurrencyCode"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.CurrencyCode
      Get
         Return CType(Getter("CurrencyCode"),String)
      End Get
    End Property
          
    <Description("ExpDate"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property ExpDate() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.ExpDate
      Get
         ' Kept as a String, so no date parsing or validation happens in this property; callers
         ' get whatever text the column holds.
         Return CType(Getter("ExpDate"),String)
      End Get
    End Property
          
    ''' <summary>
    ''' Has no Description or RefreshProperties attribute and is not in the PropertyDescriptors name
    ''' list; it returns the Friend field and never goes through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AllowEditProperties() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.AllowEditProperties
      Get
         Return _AllowEditProperties
      End Get
    End Property
          
    <Description("ReceiptTypeDescription"),System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Overridable ReadOnly Property ReceiptTypeDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView.ReceiptTypeDescription
      Get
         ' The last column read through Getter; it is also the last entry in the
         ' PropertyDescriptors order below.
         Return CType(Getter("ReceiptTypeDescription"),String)
      End Get
    End Property
    
    ''' <summary>
    ''' Returns the properties for a row
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Receives the sorted copy only at the return; the collection that comes back from the cache
      ' is never reordered in place.
      Dim Props As PropertyDescriptorCollection

      ' An upper bound of 25 gives 26 slots, one for each name assigned below. Adding a property
      ' to the order means raising the bound as well, or writing to index 26 throws
      ' IndexOutOfRangeException.
      Dim _PropertyNameArray(25) As String
      ' Holds one filter attribute, so only properties that match it are returned.
      Dim _Attributes(0) As Attribute

      ' The array order is the display order: Sort puts these names first, in exactly this
      ' sequence, so moving an assignment moves that column.
      _PropertyNameArray(0) = "OrganizationId"
      _PropertyNameArray(1) = "OrganizationUnitId"
      _PropertyNameArray(2) = "MasterCustomerId"
      _PropertyNameArray(3) = "SubCustomerId"
      _PropertyNameArray(4) = "Batch"
      _PropertyNameArray(5) = "CustomerCreditCardProfileId"
      _PropertyNameArray(6) = "ProfileDate"
      _PropertyNameArray(7) = "PaymentHandler"
      _PropertyNameArray(8) = "MerchantId"
      _PropertyNameArray(9) = "CCReference"
      _PropertyNameArray(10) = "CCExpirationDate"
      _PropertyNameArray(11) = "PartialCCAccountNumber"
      _PropertyNameArray(12) = "CCName"
      _PropertyNameArray(13) = "CCAddress1"
      _PropertyNameArray(14) = "CCCity"
      _PropertyNameArray(15) = "CCState"
      _PropertyNameArray(16) = "CCPostalCode"
      _PropertyNameArray(17) = "CCCountryCode"
      _PropertyNameArray(18) = "CCStartDate"
      _PropertyNameArray(19) = "CCIssuerNumber"
      ' Only the ICode form is listed; the String variant and AllowEditProperties have no entry,
      ' so if the cache returns them, Sort places them after the listed names.
      _PropertyNameArray(20) = "ReceiptTypeCode"
      _PropertyNameArray(21) = "CreditCardType"
      _PropertyNameArray(22) = "UsedInOrder"
      _PropertyNameArray(23) = "CurrencyCode"
      _PropertyNameArray(24) = "ExpDate"
      _PropertyNameArray(25) = "ReceiptTypeDescription"

      ' Restricts the lookup to properties that match BindableAttribute(True), the marker that
      ' data-binding code checks.
      _Attributes(0) = New BindableAttribute(True)
      ' The descriptors come from whatever type App.GetAPITypeForInterface maps the interface to,
      ' not directly from this class, and App.TypeCache performs the lookup.
      Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerOrderBatchCreditCardView)), _Attributes)
      ' PropertyDescriptorCollection.Sort with a name array returns a new collection. It puts
      ' matching properties first in array order and sorts the rest alphabetically after them, and
      ' names that match no property are simply skipped.
      Return Props.Sort(_PropertyNameArray)
            
    End Function

  End Class
  
End Namespace
