' Holds the credit-card details for one order line as a business object. Order number, line
' number, audit stamps, concurrency id, the profile id and the receipt type code are read and
' written through the base class's Getter and Setter, keyed by property name. The card name,
' address, CVV2, reference and date values live only in Friend fields on this instance, and the
' base class never sees them. ContainerType links each instance to OrderDetailCCInfoList, and the
' shared PropertyDescriptors gives binding code a fixed column order.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.CustomerInfo

Namespace OrderInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below, which hands all
  ''' restoring work to BusinessObject.
  ''' </summary>
  <Serializable(), Description("Order Detail CC Info")> _
  Public Class OrderDetailCCInfo : Inherits BusinessObject : Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo

    ''' <summary>
    ''' Does no setup: no container, row or schema is attached.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to a container but starts without an
    ''' existing DataRow behind it.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow, so Getter calls read that row's values through the base class.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

      MyBase.New(Schema)

    End Sub

    ' Serialization support does not happen in the generated layer.  Please place any serialization calls
    ' into the base layer.
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)

      ' Serialization support does not happen in the generated layer.  Please place any serialization calls
      ' into the base layer.
      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Tells the base class which collection type holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get

        Return GetType(OrderDetailCCInfoList)

      End Get
    End Property


    ''' <summary>
    ''' The string passed to Getter and Setter is the key the base class uses, so renaming the
    ''' property does not change the key.
    ''' </summary>
    Public Overridable Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.OrderNumber
      Get
        Return Getter("OrderNumber")
      End Get
      Set(ByVal Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property


    Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.OrderLineNumber
      Get
        Return Getter("OrderLineNumber")
      End Get
      Set(ByVal Value As Integer)
        Setter("OrderLineNumber", Value)
      End Set
    End Property


    ''' <summary>
    ''' AddedBy through ConcurrencyId have no setter here, so callers can only read them; any change
    ''' has to come from the base class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property


    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property


    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property


    ''' <summary>
    ''' Returns the parent order line as the base class resolves it under the "OrderDetail" key;
    ''' there is no way to assign it here.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.OrderDetail
      Get
        Return Getter("OrderDetail")
      End Get
    End Property


    ''' <summary>
    ''' Changing this id does nothing in this class to CustomerCreditCardProfile, which reads a
    ''' separate "CustomerCreditCardProfile" key.
    ''' </summary>
    Public Overridable Property CustomerCreditCardProfileId() As Long Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CustomerCreditCardProfileId
      Get
        Return Getter("CustomerCreditCardProfileId")
      End Get
      Set(ByVal Value As Long)
        Setter("CustomerCreditCardProfileId", Value)
      End Set
    End Property


    ''' <summary>
    ''' The string fields start as String.Empty, so reading one before it is assigned gives ""
    ''' rather than Nothing.
    ''' </summary>
    Friend _CCReference As String = String.Empty
    Public Overridable Property CCReference() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCReference
      Get
        Return _CCReference
      End Get
      Set(ByVal Value As String)
        _CCReference = Value
      End Set
    End Property


    ''' <summary>
    ''' Before assignment this holds the default Date value, because the field has no initializer.
    ''' </summary>
    Friend _CCExpirationDate As Date
    Public Overridable Property CCExpirationDate() As Date Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCExpirationDate
      Get
        Return _CCExpirationDate
      End Get
      Set(ByVal Value As Date)
        _CCExpirationDate = Value
      End Set
    End Property


    Public Overridable Property ReceiptTypeCode() As ICode Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ReceiptTypeCode
      Get
        Return Getter("ReceiptTypeCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("ReceiptTypeCode", Value)
      End Set
    End Property


    ''' <summary>
    ''' The getter passes True as a second argument to Getter, unlike ReceiptTypeCode, which reads
    ''' the same key without it.
    ''' </summary>
    Public Property ReceiptTypeCodeString() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ReceiptTypeCodeString
      Get
        Return Getter("ReceiptTypeCode", True)
      End Get
      Set(ByVal Value As String)
        ' Looks Value up in the list of the current code object, so ReceiptTypeCode must already
        ' be non-Nothing or this line throws a NullReferenceException. Assigning through the
        ' property, not Setter, means an override of ReceiptTypeCode also runs.
        ReceiptTypeCode = Me.ReceiptTypeCode.List(Value).ToCodeObject
      End Set
    End Property


    Friend _CCName As String = String.Empty
    Public Overridable Property CCName() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCName
      Get
        Return _CCName
      End Get
      Set(ByVal Value As String)
        _CCName = Value
      End Set
    End Property


    Friend _CCPostalCode As String = String.Empty
    Public Overridable Property CCPostalCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCPostalCode
      Get
        Return _CCPostalCode
      End Get
      Set(ByVal Value As String)
        _CCPostalCode = Value
      End Set
    End Property


    Friend _CCAddress1 As String = String.Empty
    Public Overridable Property CCAddress1() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCAddress1
      Get
        Return _CCAddress1
      End Get
      Set(ByVal Value As String)
        _CCAddress1 = Value
      End Set
    End Property


    Friend _CCCity As String = String.Empty
    Public Overridable Property CCCity() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCCity
      Get
        Return _CCCity
      End Get
      Set(ByVal Value As String)
        _CCCity = Value
      End Set
    End Property


    Friend _CCState As String = String.Empty
    Public Overridable Property CCState() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCState
      Get
        Return _CCState
      End Get
      Set(ByVal Value As String)
        _CCState = Value
      End Set
    End Property


    Friend _CCCountryCode As String = String.Empty
    Public Overridable Property CCCountryCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCCountryCode
      Get
        Return _CCCountryCode
      End Get
      Set(ByVal Value As String)
        _CCCountryCode = Value
      End Set
    End Property


    Friend _Cvv2Number As String = String.Empty
    Public Overridable Property Cvv2Number() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.Cvv2Number
      Get
        Return _Cvv2Number
      End Get
      Set(ByVal Value As String)
        _Cvv2Number = Value
      End Set
    End Property


    ''' <summary>
    ''' Nothing in this class keeps this field in step with CCReference; each one is set on its own.
    ''' </summary>
    Friend _CCReferenceDecrypted As String = String.Empty
    Public Overridable Property CCReferenceDecrypted() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCReferenceDecrypted
      Get
        Return _CCReferenceDecrypted
      End Get
      Set(ByVal Value As String)
        _CCReferenceDecrypted = Value
      End Set
    End Property


    Friend _PartialCCAccountNumber As String = String.Empty
    Public Overridable Property PartialCCAccountNumber() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.PartialCCAccountNumber
      Get
        Return _PartialCCAccountNumber
      End Get
      Set(ByVal Value As String)
        _PartialCCAccountNumber = Value
      End Set
    End Property


    ''' <summary>
    ''' Like CCExpirationDate, this holds the default Date value until it is set, and CCIssuerNumber
    ''' holds 0.
    ''' </summary>
    Friend _CCStartDate As Date
    Public Overridable Property CCStartDate() As Date Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCStartDate
      Get
        Return _CCStartDate
      End Get
      Set(ByVal Value As Date)
        _CCStartDate = Value
      End Set
    End Property


    Friend _CCIssuerNumber As Integer
    Public Overridable Property CCIssuerNumber() As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CCIssuerNumber
      Get
        Return _CCIssuerNumber
      End Get
      Set(ByVal Value As Integer)
        _CCIssuerNumber = Value
      End Set
    End Property


    ''' <summary>
    ''' There is no setter, so only code in the same assembly can fill this, through the Friend
    ''' field; until then it returns Nothing.
    ''' </summary>
    Friend _ReceiptTypeInfo As CALNENIX.API.AccountingInfo.IARReceiptType
    Public Overridable ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ReceiptTypeInfo
      Get
        Return _ReceiptTypeInfo
      End Get
    End Property


    ''' <summary>
    ''' Read-only and resolved by the base class; it is separate from the
    ''' CustomerCreditCardProfileId value above.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerCreditCardProfile() As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.CustomerCreditCardProfile
      Get
        Return Getter("CustomerCreditCardProfile")
      End Get
    End Property


    ''' <summary>
    ''' Like ReceiptTypeInfo, this is filled only through the Friend field and is Nothing until
    ''' then.
    ''' </summary>
    Friend _ReceiptTypeCodeList As CALNENIX.API.Core.ICodeList
    Public Overridable ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.ReceiptTypeCodeList
      Get
        Return _ReceiptTypeCodeList
      End Get
    End Property


    ''' <summary>
    ''' This class only stores the flag and never reads it itself.
    ''' </summary>
    Friend _SkipValidation As Boolean
    Public Overridable Property SkipValidation() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.SkipValidation
      Get
        Return _SkipValidation
      End Get
      Set(ByVal Value As Boolean)
        _SkipValidation = Value
      End Set
    End Property


    ''' <summary>
    ''' This class stores this flag as well but never checks it.
    ''' </summary>
    Friend _PreventRecursion As Boolean
    Public Overridable Property PreventRecursion() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.PreventRecursion
      Get
        Return _PreventRecursion
      End Get
      Set(ByVal Value As Boolean)
        _PreventRecursion = Value
      End Set
    End Property


    ''' <summary>
    ''' Every call throws NotImplementedException, so callers must reach an overriding
    ''' implementation to get a result.
    ''' </summary>
    Public Overridable Function SaveCreditCardOfRecord() As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.SaveCreditCardOfRecord

      Throw New NotImplementedException(" SaveCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

    ''' <summary>
    ''' Always throws before it uses any argument; BatchId defaults to Nothing when left out.
    ''' </summary>
    Public Overridable Function RetrieveCreditCardOfRecord(ByVal CustomerCreditCardProfileId As Long, ByVal ReceiptTypeCode As String, Optional ByVal BatchId As String = Nothing) As String Implements CALNENIX.API.OrderInfo.IOrderDetailCCInfo.RetrieveCreditCardOfRecord

      Throw New NotImplementedException(" RetrieveCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")

    End Function


    ''' <summary>
    ''' Shadows hides any shared PropertyDescriptors on BusinessObject, so the result depends on the
    ''' type the call is made through. The method finds the API type registered for
    ''' IOrderDetailCCInfo and gets its properties marked Bindable(True) from the type cache. Sort
    ''' puts the nine listed names first, in the given order, and places any other bindable property
    ''' after them in the collection's default order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection

      PropertyDescriptors = _
        [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailCCInfo)), New Attribute() {New BindableAttribute(True)}).Sort(New String() { _
          "OrderNumber", _
          "OrderLineNumber", _
          "AddedBy", _
          "AddedOn", _
          "ChangedBy", _
          "ChangedOn", _
          "ConcurrencyId", _
          "CustomerCreditCardProfileId", _
          "ReceiptTypeCode" _
          })

    End Function

  End Class

End Namespace
