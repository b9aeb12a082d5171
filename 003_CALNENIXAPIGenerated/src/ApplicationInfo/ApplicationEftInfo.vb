' Holds one EFT application record as a business object whose values live in the storage of the
' inherited BusinessObject base. Most properties read and write that storage through the inherited
' Getter and Setter, keyed by a field name that matches the property name. ReceiptTypeCode,
' CompanyNumber and DebitAccount hold ICode objects and each has a string companion for binding
' code that works with text. BankAccountNumberEncrypted is the exception: its value is kept in a
' field of this class. The shared PropertyDescriptors function gives binding code a descriptor
' collection in a fixed display order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX
Imports [Global]

Namespace ApplicationInfo
''' <summary>
''' Marks the class for runtime serialization, which the constructor taking SerializationInfo and
''' StreamingContext supports by passing both straight to the base.
''' </summary>
<Serializable()> _
<Description("Application Eft Info")> _
Public Class ApplicationEftInfo
    Inherits BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo

  ''' <summary>
  ''' Builds an instance with no container, row or schema, leaving all setup to the parameterless
  ''' base constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Passes Nothing as the row, so unlike the two-argument overload the base receives a container
  ''' but no DataRow.
  ''' </summary>
  Public Sub New( ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub
  ''' <summary>
  ''' Ties the object to both its owning collection and an existing DataRow.
  ''' </summary>
  Public Sub New( ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  ''' <summary>
  ''' Creates the object from a schema alone, with no container.
  ''' </summary>
  Public Sub New( ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub
  ''' <summary>
  ''' This constructor reads nothing into _BankAccountNumberEncrypted itself, so after
  ''' deserialization that field holds String.Empty unless something else assigns it.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
  ''' <summary>
  ''' Reports ApplicationEftInfoList as the collection type that holds these objects.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      Return GetType(ApplicationEftInfoList)
    End Get
  End Property
  ''' <summary>
  ''' The getter passes the stored Object through CType; if Getter yields Nothing, a String property
  ''' returns Nothing.
  ''' </summary>
  Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.OrganizationId
    Get
      Return CType(Getter("OrganizationId"), String)
    End Get
    Set(Value As String)
      ' The key string must match the one the getter uses and the entry in PropertyDescriptors, or
      ' a set value will not be read back or ordered.
      Setter("OrganizationId", Value)
    End Set
  End Property
 
  Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"), String)
    End Get
    Set(Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property
 
  Public Overridable Property RoutingNumber() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.RoutingNumber
    Get
      Return CType(Getter("RoutingNumber"), String)
    End Get
    Set(Value As String)
      Setter("RoutingNumber", Value)
    End Set
  End Property
 
  Public Overridable Property BankName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.BankName
    Get
      Return CType(Getter("BankName"), String)
    End Get
    Set(Value As String)
      Setter("BankName", Value)
    End Set
  End Property
 
  Public Overridable Property BankAccountNumber() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.BankAccountNumber
    Get
      Return CType(Getter("BankAccountNumber"), String)
    End Get
    Set(Value As String)
      Setter("BankAccountNumber", Value)
    End Set
  End Property
 
  Public Overridable Property ContactLabelName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ContactLabelName
    Get
      Return CType(Getter("ContactLabelName"), String)
    End Get
    Set(Value As String)
      Setter("ContactLabelName", Value)
    End Set
  End Property
 
  Public Overridable Property ContactFormattedPhone() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ContactFormattedPhone
    Get
      Return CType(Getter("ContactFormattedPhone"), String)
    End Get
    Set(Value As String)
      Setter("ContactFormattedPhone", Value)
    End Set
  End Property
 
  Public Overridable Property ContactEmail() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ContactEmail
    Get
      Return CType(Getter("ContactEmail"), String)
    End Get
    Set(Value As String)
      Setter("ContactEmail", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' CType(Nothing, Date) gives the Date default (January 1 of year 1 at midnight), so an unset
  ''' BeginDate comes back as that value, not as Nothing.
  ''' </summary>
  Public Overridable Property BeginDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.BeginDate
    Get
      Return CType(Getter("BeginDate"), Date)
    End Get
    Set(Value As Date)
      Setter("BeginDate", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' As with BeginDate, an unset EndDate reads as the Date default, not Nothing.
  ''' </summary>
  Public Overridable Property EndDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.EndDate
    Get
      Return CType(Getter("EndDate"), Date)
    End Get
    Set(Value As Date)
      Setter("EndDate", Value)
    End Set
  End Property
 
  Public Overridable Property ShipLabelName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipLabelName
    Get
      Return CType(Getter("ShipLabelName"), String)
    End Get
    Set(Value As String)
      Setter("ShipLabelName", Value)
    End Set
  End Property
 
  Public Overridable Property ShipPhone() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipPhone
    Get
      Return CType(Getter("ShipPhone"), String)
    End Get
    Set(Value As String)
      Setter("ShipPhone", Value)
    End Set
  End Property
 
  Public Overridable Property ShipAddress1() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipAddress1
    Get
      Return CType(Getter("ShipAddress1"), String)
    End Get
    Set(Value As String)
      Setter("ShipAddress1", Value)
    End Set
  End Property
 
  Public Overridable Property ShipAddress2() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipAddress2
    Get
      Return CType(Getter("ShipAddress2"), String)
    End Get
    Set(Value As String)
      Setter("ShipAddress2", Value)
    End Set
  End Property
 
  Public Overridable Property ShipAddress3() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipAddress3
    Get
      Return CType(Getter("ShipAddress3"), String)
    End Get
    Set(Value As String)
      Setter("ShipAddress3", Value)
    End Set
  End Property
 
  Public Overridable Property ShipAddress4() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipAddress4
    Get
      Return CType(Getter("ShipAddress4"), String)
    End Get
    Set(Value As String)
      Setter("ShipAddress4", Value)
    End Set
  End Property
 
  Public Overridable Property ShipCity() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipCity
    Get
      Return CType(Getter("ShipCity"), String)
    End Get
    Set(Value As String)
      Setter("ShipCity", Value)
    End Set
  End Property
 
  Public Overridable Property ShipStateCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipStateCode
    Get
      Return CType(Getter("ShipStateCode"), String)
    End Get
    Set(Value As String)
      Setter("ShipStateCode", Value)
    End Set
  End Property
 
  Public Overridable Property ShipPostalCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipPostalCode
    Get
      Return CType(Getter("ShipPostalCode"), String)
    End Get
    Set(Value As String)
      Setter("ShipPostalCode", Value)
    End Set
  End Property
 
  Public Overridable Property ModemNumber() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ModemNumber
    Get
      Return CType(Getter("ModemNumber"), String)
    End Get
    Set(Value As String)
      Setter("ModemNumber", Value)
    End Set
  End Property
 
  Public Overridable Property ShipEmail() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ShipEmail
    Get
      Return CType(Getter("ShipEmail"), String)
    End Get
    Set(Value As String)
      Setter("ShipEmail", Value)
    End Set
  End Property
 
  Public Overridable Property CorporateName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.CorporateName
    Get
      Return CType(Getter("CorporateName"), String)
    End Get
    Set(Value As String)
      Setter("CorporateName", Value)
    End Set
  End Property
 
  Public Overridable Property TaxId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.TaxId
    Get
      Return CType(Getter("TaxId"), String)
    End Get
    Set(Value As String)
      Setter("TaxId", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' Stores the ICode object itself; ReceiptTypeCodeString below is the text view of the same
  ''' stored field.
  ''' </summary>
  Public Overridable Property ReceiptTypeCode() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ReceiptTypeCode
    Get
      Return CType(Getter("ReceiptTypeCode"), ICode)
    End Get
    Set(Value As ICode)
      Setter("ReceiptTypeCode", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' Not Overridable and not part of IApplicationEftInfo, so it exists only on this class.
  ''' </summary>
  Public Property ReceiptTypeCodeString() As String
    Get
      ' Passing True as the second argument asks Getter for the field in a form that CType then
      ' converts to String.
      Return CType(Getter("ReceiptTypeCode",True), String)
    End Get
    Set(Value As String)
        ' Looks the string up through List on the current ReceiptTypeCode value, turns the match
        ' into a code object, and assigns it through ReceiptTypeCode, so the store happens in that
        ' property's Setter.
        ReceiptTypeCode = ReceiptTypeCode.List(Value).ToCodeObject
    End Set
  End Property
 
  ''' <summary>
  ''' The audit properties have no setter here, so their values come only from whatever fills the
  ''' base storage, such as a bound row.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property
 
  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property
 
  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property
 
  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), Date)
    End Get
  End Property
 
  ''' <summary>
  ''' CType(Nothing, Long) gives 0, so a missing concurrency value reads as 0.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property
 
  Public Overridable Property ProfileCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.ProfileCode
    Get
      Return CType(Getter("ProfileCode"), String)
    End Get
    Set(Value As String)
      Setter("ProfileCode", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' Read-only and absent from the PropertyDescriptors order list.
  ''' </summary>
  Public Overridable ReadOnly Property GLCashAccount() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.GLCashAccount
    Get
      Return CType(Getter("GLCashAccount"), CALNENIX.API.GeneralLedgerInfo.IGLCashAccount)
    End Get
  End Property
 
  Public Overridable Property CompanyIdentification() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.CompanyIdentification
    Get
      Return CType(Getter("CompanyIdentification"), String)
    End Get
    Set(Value As String)
      Setter("CompanyIdentification", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' Same ICode pattern as ReceiptTypeCode: CompanyNumberString below converts to and from text.
  ''' </summary>
  Public Overridable Property CompanyNumber() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.CompanyNumber
    Get
      Return CType(Getter("CompanyNumber"), ICode)
    End Get
    Set(Value As ICode)
      Setter("CompanyNumber", Value)
    End Set
  End Property
 
  Public Property CompanyNumberString() As String
    Get
      Return CType(Getter("CompanyNumber",True), String)
    End Get
    Set(Value As String)
        ' Resolves the text through List on the current CompanyNumber value and stores the result
        ' through the CompanyNumber property.
        CompanyNumber = CompanyNumber.List(Value).ToCodeObject
    End Set
  End Property
 
  Public Overridable Property DebitAccount() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.DebitAccount
    Get
      Return CType(Getter("DebitAccount"), ICode)
    End Get
    Set(Value As ICode)
      Setter("DebitAccount", Value)
    End Set
  End Property
 
  Public Property DebitAccountString() As String
    Get
      Return CType(Getter("DebitAccount",True), String)
    End Get
    Set(Value As String)
        ' Resolves the text through List on the current DebitAccount value, then stores it through
        ' the DebitAccount property so Setter records it.
        DebitAccount = DebitAccount.List(Value).ToCodeObject
    End Set
  End Property
 
  ''' <summary>
  ''' Unlike the other properties, this value is kept in this field rather than in base storage
  ''' through Setter; Friend access lets code in the same assembly assign the field directly.
  ''' </summary>
  Friend _BankAccountNumberEncrypted As String = String.Empty
  ''' <summary>
  ''' Get and Set only read and write _BankAccountNumberEncrypted, without calling Getter or Setter.
  ''' </summary>
  Public Overridable Property BankAccountNumberEncrypted() As String Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.BankAccountNumberEncrypted
    Get
      Return _BankAccountNumberEncrypted
    End Get
    Set(Value As String)
        _BankAccountNumberEncrypted = Value
    End Set
  End Property
 
  ''' <summary>
  ''' CType(Nothing, Integer) gives 0, so an unset attempt count reads as 0.
  ''' </summary>
  Public Overridable Property BankRejPaymentCollectionAttempts() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.BankRejPaymentCollectionAttempts
    Get
      Return CType(Getter("BankRejPaymentCollectionAttempts"), Integer)
    End Get
    Set(Value As Integer)
      Setter("BankRejPaymentCollectionAttempts", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' Like BankRejPaymentCollectionAttempts, an unset maximum reads as 0.
  ''' </summary>
  Public Overridable Property MaxRejectPaymentCollectionAttempts() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationEftInfo.MaxRejectPaymentCollectionAttempts
    Get
      Return CType(Getter("MaxRejectPaymentCollectionAttempts"), Integer)
    End Get
    Set(Value As Integer)
      Setter("MaxRejectPaymentCollectionAttempts", Value)
    End Set
  End Property
 
  ''' <summary>
  ''' Shared, so callers get descriptors without an instance; each call builds the order list and
  ''' attribute filter anew.
  ''' </summary>
  Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' Display order for binding; names here must match property names exactly, and a new bindable
    ' property that is missing from this list falls after all listed ones.
    Dim propertiesToSort As String() = {
      "OrganizationId",
      "OrganizationUnitId",
      "RoutingNumber",
      "BankName",
      "BankAccountNumber",
      "ContactLabelName",
      "ContactFormattedPhone",
      "ContactEmail",
      "BeginDate",
      "EndDate",
      "ShipLabelName",
      "ShipPhone",
      "ShipAddress1",
      "ShipAddress2",
      "ShipAddress3",
      "ShipAddress4",
      "ShipCity",
      "ShipStateCode",
      "ShipPostalCode",
      "ModemNumber",
      "ShipEmail",
      "CorporateName",
      "TaxId",
      "ReceiptTypeCode",
      "AddedBy",
      "AddedOn",
      "ChangedBy",
      "ChangedOn",
      "ConcurrencyId",
      "ProfileCode",
      "CompanyIdentification",
      "CompanyNumber",
      "DebitAccount",
      "BankRejPaymentCollectionAttempts",
      "MaxRejectPaymentCollectionAttempts"
    }
    ' Only descriptors carrying Bindable(True) should come back from GetProperties with this
    ' filter.
    Dim attributes As Attribute() = {
      New BindableAttribute(True)
      }
    ' GetAPITypeForInterface resolves the type registered for IApplicationEftInfo, which need not
    ' be this class; the filtered descriptors are then sorted with the names above first in list
    ' order and any others after them alphabetically, as PropertyDescriptorCollection.Sort does,
    ' in a new collection.
    Return CType(App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEftInfo)), attributes), PropertyDescriptorCollection).Sort(propertiesToSort)
  End Function
 
End Class
End Namespace
