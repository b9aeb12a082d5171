' A data-bound business object for one lockbox holding detail row. Nearly every property stores
' its value through the base class Getter and Setter, keyed by a column name, and converts the
' result with CStr, CInt, CLng, CDec, CDate or CType. Each code column has two properties: an
' ICode property and a string property that reads the same column and, when written, resolves the
' text through the current code's List. SelectedRecord and ReceiptTypeCodeList live in plain
' fields, not in the row. The shared PropertyDescriptors function gives binding code the bindable
' properties in a fixed column order.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AccountingInfo

Namespace LockBoxInfo
  ''' <summary>
  ''' Each instance belongs to a LockBoxHoldingDetails collection (see ContainerType). The base
  ''' class supplies row storage, the Getter and Setter used below, and serialization.
  ''' </summary>
  <Serializable()> <Description("LockBox Holding Detail")> Public Class LockBoxHoldingDetail
    Inherits BusinessObject
    Implements API.LockBoxInfo.ILockBoxHoldingDetail

    ''' <summary>
    ''' Kept outside the row, so writes to it skip the base Setter. A new object starts at False,
    ''' the Boolean default.
    ''' </summary>
    Friend _SelectedRecord As Boolean
    ''' <summary>
    ''' Nothing in this class assigns it. Because it is Friend, other code in the same assembly must
    ''' fill it before ReceiptTypeCodeList returns anything but Nothing.
    ''' </summary>
    Friend _ReceiptTypeCodeList As ICodeList

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the caller gives no DataRow and the base class decides how to
    ''' back the new object.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow that the given container collection owns.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

#Region "Data Definition"

    ''' <summary>
    ''' Builds the object from a schema description rather than from data.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Deserialization constructor used by the ISerializable pattern. Restoring state is left
    ''' entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type holds these objects. It must stay in step with
    ''' the LockBoxHoldingDetails class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(LockBoxHoldingDetails)
      End Get
    End Property

    ''' <summary>
    ''' Every Getter-backed property follows this shape. If Getter returns Nothing, CStr gives
    ''' Nothing, the numeric conversions give 0 and CDate gives Date.MinValue instead of failing.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.OrganizationId
      Get
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property


    Public Overridable Property OrganizationUnitId() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property


    Public Overridable Property Batch() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.Batch
      Get
        Return CStr(Getter("Batch"))
      End Get
      Set(ByVal Value As String)
        Setter("Batch", Value)
      End Set
    End Property


    ''' <summary>
    ''' CLng is a narrowing conversion, so a stored value outside the Long range throws
    ''' OverflowException when read.
    ''' </summary>
    Public Overridable Property FileId() As Long Implements API.LockBoxInfo.ILockBoxHoldingDetail.FileId
      Get
        Return CLng(Getter("FileId"))
      End Get
      Set(ByVal Value As Long)
        Setter("FileId", Value)
      End Set
    End Property


    Public Overridable Property BankSeq() As Integer Implements API.LockBoxInfo.ILockBoxHoldingDetail.BankSeq
      Get
        Return CInt(Getter("BankSeq"))
      End Get
      Set(ByVal Value As Integer)
        Setter("BankSeq", Value)
      End Set
    End Property


    Public Overridable Property MasterCustomerId() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.MasterCustomerId
      Get
        Return CStr(Getter("MasterCustomerId"))
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property


    Public Overridable Property SubCustomerId() As Integer Implements API.LockBoxInfo.ILockBoxHoldingDetail.SubCustomerId
      Get
        Return CInt(Getter("SubCustomerId"))
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property


    Public Overridable Property OrderNumber() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.OrderNumber
      Get
        Return CStr(Getter("OrderNumber"))
      End Get
      Set(ByVal Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property


    Public Overridable Property OrderLineNumber() As Integer Implements API.LockBoxInfo.ILockBoxHoldingDetail.OrderLineNumber
      Get
        Return CInt(Getter("OrderLineNumber"))
      End Get
      Set(ByVal Value As Integer)
        Setter("OrderLineNumber", Value)
      End Set
    End Property


    ''' <summary>
    ''' The code object for the receipt type. ReceiptTypeCodeString writes through this property, so
    ''' an override here also sees string assignments.
    ''' </summary>
    Public Overridable Property ReceiptTypeCode() As ICode Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptTypeCode
      Get
        Return CType(Getter("ReceiptTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("ReceiptTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Reads the ReceiptTypeCode column with Getter's extra True argument and returns it as text.
    ''' To set it, the text is looked up in the List of the current ReceiptTypeCode, so a code
    ''' object must already be present. The item found is turned into a code object and stored
    ''' through the overridable ReceiptTypeCode property.
    ''' </summary>
    Public Property ReceiptTypeCodeString() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptTypeCodeString
      Get
        Return CStr(Getter("ReceiptTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ReceiptTypeCode = ReceiptTypeCode.List.Item(Value).ToCodeObject()
      End Set
    End Property


    ''' <summary>
    ''' BaseAmount, ActualAmount and Xrate are stored separately as given. This class never derives
    ''' one from the others.
    ''' </summary>
    Public Overridable Property BaseAmount() As Decimal Implements API.LockBoxInfo.ILockBoxHoldingDetail.BaseAmount
      Get
        Return CDec(Getter("BaseAmount"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("BaseAmount", Value)
      End Set
    End Property


    Public Overridable Property ActualAmount() As Decimal Implements API.LockBoxInfo.ILockBoxHoldingDetail.ActualAmount
      Get
        Return CDec(Getter("ActualAmount"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("ActualAmount", Value)
      End Set
    End Property


    Public Overridable Property Xrate() As Decimal Implements API.LockBoxInfo.ILockBoxHoldingDetail.Xrate
      Get
        Return CDec(Getter("Xrate"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("Xrate", Value)
      End Set
    End Property


    Public Overridable Property XrateDate() As Date Implements API.LockBoxInfo.ILockBoxHoldingDetail.XrateDate
      Get
        Return CDate(Getter("XrateDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("XrateDate", Value)
      End Set
    End Property


    Public Overridable Property ReceiptReference() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptReference
      Get
        Return CStr(Getter("ReceiptReference"))
      End Get
      Set(ByVal Value As String)
        Setter("ReceiptReference", Value)
      End Set
    End Property


    Public Overridable Property CCExpirationDate() As Date Implements API.LockBoxInfo.ILockBoxHoldingDetail.CCExpirationDate
      Get
        Return CDate(Getter("CCExpirationDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("CCExpirationDate", Value)
      End Set
    End Property


    Public Overridable Property CCAuthorization() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.CCAuthorization
      Get
        Return CStr(Getter("CCAuthorization"))
      End Get
      Set(ByVal Value As String)
        Setter("CCAuthorization", Value)
      End Set
    End Property


    ''' <summary>
    ''' Holds the status as a code object. StatusCodeString, like the other string forms, resolves
    ''' text through this object's List.
    ''' </summary>
    Public Overridable Property StatusCode() As ICode Implements API.LockBoxInfo.ILockBoxHoldingDetail.StatusCode
      Get
        Return CType(Getter("StatusCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("StatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same pattern as ReceiptTypeCodeString. Assigning text needs StatusCode to be non-Nothing
    ''' first, because the lookup goes through StatusCode.List.
    ''' </summary>
    Public Property StatusCodeString() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.StatusCodeString
      Get
        Return CStr(Getter("StatusCode", True))
      End Get
      Set(ByVal Value As String)
        StatusCode = StatusCode.List.Item(Value).ToCodeObject()
      End Set
    End Property


    Public Overridable Property PostDate() As Date Implements API.LockBoxInfo.ILockBoxHoldingDetail.PostDate
      Get
        Return CDate(Getter("PostDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("PostDate", Value)
      End Set
    End Property


    Public Overridable Property ReceiptNumber() As Long Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptNumber
      Get
        Return CLng(Getter("ReceiptNumber"))
      End Get
      Set(ByVal Value As Long)
        Setter("ReceiptNumber", Value)
      End Set
    End Property


    Public Overridable Property ErrorMessage() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.ErrorMessage
      Get
        Return CStr(Getter("ErrorMessage"))
      End Get
      Set(ByVal Value As String)
        Setter("ErrorMessage", Value)
      End Set
    End Property


    ''' <summary>
    ''' The audit columns from here through ConcurrencyId have getters only, so callers can read
    ''' them but cannot assign them through this type.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property


    Public Overridable ReadOnly Property AddedOn() As Date Implements API.LockBoxInfo.ILockBoxHoldingDetail.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedBy() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.LockBoxInfo.ILockBoxHoldingDetail.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property


    ''' <summary>
    ''' Read-only through this type. Any change to its value has to happen in the base class or the
    ''' data layer.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.LockBoxInfo.ILockBoxHoldingDetail.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property


    ''' <summary>
    ''' A related collection returned through Getter, like the plain columns. It is not among the
    ''' names that PropertyDescriptors orders explicitly.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptDists() As API.LockBoxInfo.ILockBoxReceiptDists Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptDists
      Get
        Return CType(Getter("ReceiptDists"), API.LockBoxInfo.ILockBoxReceiptDists)
      End Get
    End Property

    Public Overridable Property InvoiceNumber() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.InvoiceNumber
      Get
        Return CStr(Getter("InvoiceNumber"))
      End Get
      Set(ByVal Value As String)
        Setter("InvoiceNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' Backed by the _SelectedRecord field, so setting it does not change the row through Setter.
    ''' </summary>
    Public Overridable Property SelectedRecord() As Boolean Implements API.LockBoxInfo.ILockBoxHoldingDetail.SelectedRecord
      Get
        Return _SelectedRecord
      End Get
      Set(ByVal Value As Boolean)
        _SelectedRecord = Value
      End Set
    End Property

    Public Overridable Property CurrencyCode() As ICode Implements API.LockBoxInfo.ILockBoxHoldingDetail.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CurrencyCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same lookup pattern as the other string forms. CurrencyCode must already hold a code whose
    ''' List contains the given text.
    ''' </summary>
    Public Property CurrencyCodeString() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.CurrencyCodeString
      Get
        Return CStr(Getter("CurrencyCode", True))
      End Get
      Set(ByVal Value As String)
        CurrencyCode = CurrencyCode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' The related master view, receipt type and payor customer below are read-only objects fetched
    ''' by name through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property LckHolderMasterInfo() As API.LockBoxInfo.ILockBoxHoldingMasterInfoView Implements API.LockBoxInfo.ILockBoxHoldingDetail.LckHolderMasterInfo
      Get
        Return CType(Getter("LckHolderMasterInfo"), API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
      End Get
    End Property

    Public Overridable ReadOnly Property ReceiptTypeInfo() As IARReceiptType Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptTypeInfo
      Get
        Return CType(Getter("ReceiptTypeInfo"), IARReceiptType)
      End Get
    End Property

    Public Overridable ReadOnly Property PayorCustomer() As ICustomer Implements API.LockBoxInfo.ILockBoxHoldingDetail.PayorCustomer
      Get
        Return CType(Getter("PayorCustomer"), ICustomer)
      End Get
    End Property

    ''' <summary>
    ''' Returns the Friend field directly, with no Getter call. The result is Nothing until assembly
    ''' code assigns _ReceiptTypeCodeList.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptTypeCodeList() As ICodeList Implements API.LockBoxInfo.ILockBoxHoldingDetail.ReceiptTypeCodeList
      Get
        Return _ReceiptTypeCodeList
      End Get
    End Property

    Public Overridable Property AuthReference() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.AuthReference
      Get
        Return CStr(Getter("AuthReference"))
      End Get
      Set(ByVal Value As String)
        Setter("AuthReference", Value)
      End Set
    End Property

    Public Overridable Function MaxBankSeq() As Integer Implements API.LockBoxInfo.ILockBoxHoldingDetail.MaxBankSeq
      Throw New System.NotImplementedException(" MaxBankSeq is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsLckReceiptDistRecCreated() As Boolean Implements API.LockBoxInfo.ILockBoxHoldingDetail.IsLckReceiptDistRecCreated
      Throw New System.NotImplementedException(" IsLckReceiptDistRecCreated is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CreateReceiptDist() As Boolean Implements API.LockBoxInfo.ILockBoxHoldingDetail.CreateReceiptDist
      Throw New System.NotImplementedException(" CreateReceiptDist is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsOrderNumberValid(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean Implements API.LockBoxInfo.ILockBoxHoldingDetail.IsOrderNumberValid
      Throw New System.NotImplementedException(" IsOrderNumberValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsInvoiceNumberValid(ByVal InvoiceNumber As String) As Boolean Implements API.LockBoxInfo.ILockBoxHoldingDetail.IsInvoiceNumberValid
      Throw New System.NotImplementedException(" IsInvoiceNumberValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ValidatePresettledCCNo() As Boolean Implements API.LockBoxInfo.ILockBoxHoldingDetail.ValidatePresettledCCNo
      Throw New System.NotImplementedException(" ValidatePresettledCCNo is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ExtractPartialCCNo() As String Implements API.LockBoxInfo.ILockBoxHoldingDetail.ExtractPartialCCNo
      Throw New System.NotImplementedException(" ExtractPartialCCNo is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


#Region "Property Descriptors"

    ''' <summary>
    ''' Shared and declared Overloads, so it stands beside any base PropertyDescriptors instead of
    ''' overriding it. It collects the properties that carry Bindable(True) and puts the listed
    ''' column names first, in list order.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim attributes() As Attribute
      Dim descriptors As PropertyDescriptorCollection
      ' A VB array bound of 28 gives 29 slots, indices 0 through 28. Adding a column name here
      ' means raising the bound too, or the next index assignment throws.
      Dim properties(28) As String
      ' A one-element attribute array that acts as the filter passed to GetProperties.
      attributes = New Attribute(0) {}

      properties(0) = "OrganizationId"
      properties(1) = "OrganizationUnitId"
      properties(2) = "Batch"
      properties(3) = "FileId"
      properties(4) = "BankSeq"
      properties(5) = "MasterCustomerId"
      properties(6) = "SubCustomerId"
      properties(7) = "OrderNumber"
      properties(8) = "OrderLineNumber"
      properties(9) = "ReceiptTypeCode"
      properties(10) = "BaseAmount"
      properties(11) = "ActualAmount"
      properties(12) = "Xrate"
      properties(13) = "XrateDate"
      properties(14) = "ReceiptReference"
      properties(15) = "CCExpirationDate"
      properties(16) = "CCAuthorization"
      properties(17) = "StatusCode"
      properties(18) = "PostDate"
      properties(19) = "ReceiptNumber"
      properties(20) = "ErrorMessage"
      properties(21) = "AddedBy"
      properties(22) = "AddedOn"
      properties(23) = "ChangedBy"
      properties(24) = "ChangedOn"
      properties(25) = "ConcurrencyId"
      properties(26) = "InvoiceNumber"
      properties(27) = "CurrencyCode"
      properties(28) = "AuthReference"

      ' Only properties marked Bindable(True) pass the filter, so unmarked properties never appear
      ' in the result.
      attributes(0) = New BindableAttribute(True)
      ' The type inspected is whatever App maps the interface to, not necessarily this class. The
      ' descriptors therefore reflect that type's attributes.
      descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.LockBoxInfo.ILockBoxHoldingDetail)), attributes)
      ' Sort returns a new collection. The 29 listed names come first in list order, and any other
      ' bindable properties follow in the collection's default, usually alphabetical, order.
      Return descriptors.Sort(properties)
    End Function

#End Region

  End Class

End Namespace
