' Represents one e-check request/answer record as a business object whose typed properties read
' and write named values through the inherited Getter and Setter, using a string key equal to each
' property's name. The constructors forward to BusinessObject, either empty or attached to a
' container, a container plus DataRow, a schema, or serialization data. ContainerType ties the
' record to the AREcheckReqAnswers collection type. The shared PropertyDescriptors method lists
' the bindable properties of the API type for IAREcheckReqAnswer in a fixed order that mirrors the
' property declarations. Five audit and concurrency properties expose only getters, and every
' other property can be both read and set.
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace AccountingInfo
  ''' <summary>
  ''' The Serializable attribute works together with the SerializationInfo/StreamingContext
  ''' constructor below, which gives the base class a way to rebuild the object from serialized
  ''' data; Description supplies the display text that component-model tools read for this type.
  ''' </summary>
  <Serializable(), Description("AR Echeck Req Answer")>
  Public Class AREcheckReqAnswer
    Inherits BusinessObject
    Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer

#Region " Constructors "

    ''' <summary>
    ''' Builds a detached record with no container, row or schema; everything else is left to the
    ''' BusinessObject default constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the record to a collection without a backing row by passing Nothing as the row
    ''' argument, so this is the same as calling the two-argument form with no row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches the record to a collection and binds it to an existing DataRow, which is the form
    ''' to use when wrapping data that has already been loaded.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates the record from a schema object and hands all of the setup to the base constructor.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that pairs with the Serializable attribute; it passes info and
    ''' context straight to the base class and adds no fields of its own.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
    ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)
    End Sub

#End Region

#Region " Container Type "

    ''' <summary>
    ''' Reports AREcheckReqAnswers as the collection type for this record, so code that asks a
    ''' BusinessObject for its container type gets the matching typed collection rather than a
    ''' general one.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(AREcheckReqAnswers)
      End Get
    End Property

#End Region

#Region " Shared Property Descriptors "

    ''' <summary>
    ''' Shared, so callers can get the descriptor list without an instance; the Overloads keyword
    ''' lets it stand alongside any inherited PropertyDescriptors member of the same name.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Declaring names(49) gives 50 slots, indexes 0 to 49, and each one is filled below in the
      ' same order as the property declarations; a new property needs the upper bound raised and a
      ' new slot.
      Dim names(49) As String
      Dim attributes() As Attribute
      Dim properties As PropertyDescriptorCollection
      ' ReDim attributes(0) gives an array with exactly one element, which holds the single
      ' attribute used to pick the properties.
      ReDim attributes(0)

      names(0) = "EcheckReqAnswerId"
      names(1) = "OrganizationId"
      names(2) = "OrganizationUnitId"
      names(3) = "MasterCustomerId"
      names(4) = "SubCustomerId"
      names(5) = "Batch"
      names(6) = "Requester"
      names(7) = "Application"
      names(8) = "ApprovedFlag"
      names(9) = "ReceiptNumber"

      names(10) = "ActualAmount"
      names(11) = "BaseAmount"
      names(12) = "CurrencyCode"
      names(13) = "MerchantId"
      names(14) = "BankRoutingNumber"
      names(15) = "BankAccountNumber"
      names(16) = "BankAccountTypeCode"
      names(17) = "CheckNumber"
      names(18) = "CheckTypeCode"
      names(19) = "Name"

      names(20) = "Address1"
      names(21) = "City"
      names(22) = "State"
      names(23) = "PostalCode"
      names(24) = "CountryCode"
      names(25) = "EmailAddress"
      names(26) = "PhoneNumber"
      names(27) = "BirthDate"
      names(28) = "DriversLicenseNumber"
      names(29) = "DriversLicenseStateCode"

      names(30) = "FederalTaxId"
      names(31) = "RequesterIpAddress"
      names(32) = "Comments"
      names(33) = "ReqTimestamp"
      names(34) = "AnswerTimestamp"
      names(35) = "AuthReference"
      names(36) = "ResponseCode"
      names(37) = "ResponseMessage"
      names(38) = "LogMessage"
      names(39) = "ErrorCode"

      names(40) = "RejectReason"
      names(41) = "SettlementNumber"
      names(42) = "AddedBy"
      names(43) = "AddedOn"
      names(44) = "ChangedBy"
      names(45) = "ChangedOn"
      names(46) = "ConcurrencyId"
      names(47) = "PaymentHandler"
      names(48) = "ReqStatusCode"
      names(49) = "ReqTypeCode"

      ' Only properties marked Bindable(True) are wanted, so this lone attribute is the filter
      ' handed to GetProperties.
      attributes(0) = New BindableAttribute(True)

      ' Resolves the API type behind IAREcheckReqAnswer through App.GetAPITypeForInterface, then
      ' asks App.TypeCache for its properties along with the one-element attribute array.
      properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IAREcheckReqAnswer)),
      attributes)

      ' PropertyDescriptorCollection.Sort(names) returns a new collection that puts the named
      ' descriptors first in the array's order and leaves any others in the collection's default
      ' order after them. For example, if all 50 names are present, EcheckReqAnswerId lands at
      ' position 0 and ReqTypeCode at position 49, and any extra bindable property comes after
      ' ReqTypeCode.
      Return properties.Sort(names)
    End Function

#End Region

#Region " Type-specific Public Properties "

    ''' <summary>
    ''' Key property of the record; if Getter returns Nothing, CType turns it into 0, so a zero here
    ''' can also mean the value was never set.
    ''' </summary>
    Public Overridable Property EcheckReqAnswerId() As Long Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.EcheckReqAnswerId
      Get
        Return CType(Getter("EcheckReqAnswerId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("EcheckReqAnswerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' All the String properties follow this pattern; when Getter returns Nothing, CType leaves the
    ''' result as Nothing rather than an empty string, so callers must allow for Nothing.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Typed as Integer, unlike the Long ids, and it converts Nothing to 0 the same way.
    ''' </summary>
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.SubCustomerId
      Get
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property Batch() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.Batch
      Get
        Return CType(Getter("Batch"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Batch", Value)
      End Set
    End Property

    Public Overridable Property Requester() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.Requester
      Get
        Return CType(Getter("Requester"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Requester", Value)
      End Set
    End Property

    Public Overridable Property Application() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.Application
      Get
        Return CType(Getter("Application"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Application", Value)
      End Set
    End Property

    ''' <summary>
    ''' A value of Nothing from Getter becomes False through CType, so an unset flag reads the same
    ''' as an explicit False.
    ''' </summary>
    Public Overridable Property ApprovedFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ApprovedFlag
      Get
        Return CType(Getter("ApprovedFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ApprovedFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Long value where Nothing reads as 0.
    ''' </summary>
    Public Overridable Property ReceiptNumber() As Long Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ReceiptNumber
      Get
        Return CType(Getter("ReceiptNumber"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ReceiptNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' Decimal amount kept apart from BaseAmount below, with each one stored under its own key;
    ''' Nothing reads as 0D.
    ''' </summary>
    Public Overridable Property ActualAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ActualAmount
      Get
        Return CType(Getter("ActualAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("ActualAmount", Value)
      End Set
    End Property

    ''' <summary>
    ''' Second Decimal amount, read and written on its own key; it is not derived from ActualAmount
    ''' in this class.
    ''' </summary>
    Public Overridable Property BaseAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.BaseAmount
      Get
        Return CType(Getter("BaseAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("BaseAmount", Value)
      End Set
    End Property

    Public Overridable Property CurrencyCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("CurrencyCode", Value)
      End Set
    End Property

    Public Overridable Property MerchantId() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.MerchantId
      Get
        Return CType(Getter("MerchantId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MerchantId", Value)
      End Set
    End Property

    Public Overridable Property BankRoutingNumber() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.BankRoutingNumber
      Get
        Return CType(Getter("BankRoutingNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("BankRoutingNumber", Value)
      End Set
    End Property

    Public Overridable Property BankAccountNumber() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.BankAccountNumber
      Get
        Return CType(Getter("BankAccountNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("BankAccountNumber", Value)
      End Set
    End Property

    Public Overridable Property BankAccountTypeCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.BankAccountTypeCode
      Get
        Return CType(Getter("BankAccountTypeCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("BankAccountTypeCode", Value)
      End Set
    End Property

    Public Overridable Property CheckNumber() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.CheckNumber
      Get
        Return CType(Getter("CheckNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("CheckNumber", Value)
      End Set
    End Property

    Public Overridable Property CheckTypeCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.CheckTypeCode
      Get
        Return CType(Getter("CheckTypeCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("CheckTypeCode", Value)
      End Set
    End Property

    Public Overridable Property Name() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.Name
      Get
        Return CType(Getter("Name"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Name", Value)
      End Set
    End Property

    Public Overridable Property Address1() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.Address1
      Get
        Return CType(Getter("Address1"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Address1", Value)
      End Set
    End Property

    Public Overridable Property City() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.City
      Get
        Return CType(Getter("City"), String)
      End Get
      Set(ByVal Value As String)
        Setter("City", Value)
      End Set
    End Property

    Public Overridable Property State() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.State
      Get
        Return CType(Getter("State"), String)
      End Get
      Set(ByVal Value As String)
        Setter("State", Value)
      End Set
    End Property

    Public Overridable Property PostalCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.PostalCode
      Get
        Return CType(Getter("PostalCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PostalCode", Value)
      End Set
    End Property

    Public Overridable Property CountryCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.CountryCode
      Get
        Return CType(Getter("CountryCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("CountryCode", Value)
      End Set
    End Property

    Public Overridable Property EmailAddress() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.EmailAddress
      Get
        Return CType(Getter("EmailAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EmailAddress", Value)
      End Set
    End Property

    Public Overridable Property PhoneNumber() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.PhoneNumber
      Get
        Return CType(Getter("PhoneNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PhoneNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' For the Date properties, Nothing from Getter converts to the default Date value (midnight on
    ''' 1 January of year 1), not to an empty value, so check for that default before treating a
    ''' date as real.
    ''' </summary>
    Public Overridable Property BirthDate() As Date Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.BirthDate
      Get
        Return CType(Getter("BirthDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("BirthDate", Value)
      End Set
    End Property

    Public Overridable Property DriversLicenseNumber() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.DriversLicenseNumber
      Get
        Return CType(Getter("DriversLicenseNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("DriversLicenseNumber", Value)
      End Set
    End Property

    Public Overridable Property DriversLicenseStateCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.DriversLicenseStateCode
      Get
        Return CType(Getter("DriversLicenseStateCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("DriversLicenseStateCode", Value)
      End Set
    End Property

    Public Overridable Property FederalTaxId() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.FederalTaxId
      Get
        Return CType(Getter("FederalTaxId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("FederalTaxId", Value)
      End Set
    End Property

    Public Overridable Property RequesterIpAddress() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.RequesterIpAddress
      Get
        Return CType(Getter("RequesterIpAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("RequesterIpAddress", Value)
      End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    ''' <summary>
    ''' Request time, kept as its own Date key; nothing here orders or checks it against
    ''' AnswerTimestamp.
    ''' </summary>
    Public Overridable Property ReqTimestamp() As Date Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ReqTimestamp
      Get
        Return CType(Getter("ReqTimestamp"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("ReqTimestamp", Value)
      End Set
    End Property

    ''' <summary>
    ''' Answer time, with the same rule that Nothing becomes the default Date.
    ''' </summary>
    Public Overridable Property AnswerTimestamp() As Date Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.AnswerTimestamp
      Get
        Return CType(Getter("AnswerTimestamp"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("AnswerTimestamp", Value)
      End Set
    End Property

    Public Overridable Property AuthReference() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.AuthReference
      Get
        Return CType(Getter("AuthReference"), String)
      End Get
      Set(ByVal Value As String)
        Setter("AuthReference", Value)
      End Set
    End Property

    Public Overridable Property ResponseCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ResponseCode
      Get
        Return CType(Getter("ResponseCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ResponseCode", Value)
      End Set
    End Property

    Public Overridable Property ResponseMessage() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ResponseMessage
      Get
        Return CType(Getter("ResponseMessage"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ResponseMessage", Value)
      End Set
    End Property

    Public Overridable Property LogMessage() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.LogMessage
      Get
        Return CType(Getter("LogMessage"), String)
      End Get
      Set(ByVal Value As String)
        Setter("LogMessage", Value)
      End Set
    End Property

    Public Overridable Property ErrorCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ErrorCode
      Get
        Return CType(Getter("ErrorCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ErrorCode", Value)
      End Set
    End Property

    Public Overridable Property RejectReason() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.RejectReason
      Get
        Return CType(Getter("RejectReason"), String)
      End Get
      Set(ByVal Value As String)
        Setter("RejectReason", Value)
      End Set
    End Property

    ''' <summary>
    ''' Long value that reads as 0 when it is unset.
    ''' </summary>
    Public Overridable Property SettlementNumber() As Long Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.SettlementNumber
      Get
        Return CType(Getter("SettlementNumber"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("SettlementNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so neither this
    ''' class nor the interface gives a way to assign them; any value they hold has to get into the
    ''' record some other way than a property setter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Read-only Long; as with the other Long properties, Nothing converts to 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' Declared after the audit fields and listed at index 47 of the descriptor order, so its place
    ''' among the descriptors follows this declaration order rather than alphabetical order.
    ''' </summary>
    Public Overridable Property PaymentHandler() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.PaymentHandler
      Get
        Return CType(Getter("PaymentHandler"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PaymentHandler", Value)
      End Set
    End Property

    Public Overridable Property ReqStatusCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ReqStatusCode
      Get
        Return CType(Getter("ReqStatusCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ReqStatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Last property, matching names(48) and names(49) for ReqStatusCode and ReqTypeCode; if a
    ''' property key string changes, the matching entry in the names list has to change with it,
    ''' because the compiler checks neither string.
    ''' </summary>
    Public Overridable Property ReqTypeCode() As String Implements CALNENIX.API.AccountingInfo.IAREcheckReqAnswer.ReqTypeCode
      Get
        Return CType(Getter("ReqTypeCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ReqTypeCode", Value)
      End Set
    End Property

#End Region

  End Class
End Namespace
