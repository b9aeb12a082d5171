' Represents one expense entry against a fund raising event budget detail as a bindable business
' object. Nearly every property reads and writes a named slot through the base class's
' GetPropertyValue and Setter, so each string key has to stay in step with the property it serves.
' TotalExpenseAmount alone lives in a plain field outside that store. The constructors only
' forward to the base class, covering standalone creation, membership in a collection, loading
' from a DataRow, creation from a schema and deserialization. PropertyDescriptors hands out the
' bindable properties of the API type resolved for the interface, in an order fixed by a name
' list.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
  ''' <summary>
  ''' Together with the SerializationInfo constructor below, this lets a formatter rebuild the
  ''' object, handing the saved state straight to the base class.
  ''' </summary>
  <Serializable>
  <Description("Fund Raising Event Budget Expense")>
  Public Class FundRaisingEventBudgetExpense
      Inherits BusinessObject
      Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense

#Region " Constructors "

      Public Sub New()
          MyBase.New()
      End Sub

      ''' <summary>
      ''' Passes Nothing for the row, so the object is attached to Container without any DataRow
      ''' yet.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
          MyBase.New(Container, Nothing)
      End Sub

      ''' <summary>
      ''' Attaches the object to Container with an existing DataRow; both are passed unchanged to
      ''' the base constructor.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
          MyBase.New(Container, Row)
      End Sub

      Public Sub New(ByVal Schema As ISchema)
          MyBase.New(Schema)
      End Sub

      Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
          MyBase.New(info, context)
      End Sub

      ''' <summary>
      ''' Reports FundRaisingEventBudgetExpenses as the collection type that goes with this object.
      ''' </summary>
      Public Overrides ReadOnly Property ContainerType() As Type
          Get
              Return GetType(FundRaisingEventBudgetExpenses)
          End Get
      End Property

#End Region

#Region " Methods "

#End Region

#Region " Properties "

      ''' <summary>
      ''' Every property marked Bindable(True) can be picked up by PropertyDescriptors, which
      ''' filters on this attribute, so dropping the attribute removes the property from that
      ''' result.
      ''' </summary>
      <Bindable(True)>
      Public Overridable Property FundRaisingEventBudgetDetailId As Long Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.FundRaisingEventBudgetDetailId
          Get
              ' The key string is the only link between this property and its stored value;
              ' renaming the property without the key keeps reading the old slot.
              Return GetPropertyValue("FundRaisingEventBudgetDetailId")
          End Get
          Set(value As Long)
              Setter("FundRaisingEventBudgetDetailId", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property FundRaisingEventBudgetExpenseId As Long Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.FundRaisingEventBudgetExpenseId
          Get
              Return GetPropertyValue("FundRaisingEventBudgetExpenseId")
          End Get
          Set(value As Long)
              Setter("FundRaisingEventBudgetExpenseId", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property ExpenseDate As Date Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ExpenseDate
          Get
              Return GetPropertyValue("ExpenseDate")
          End Get
          Set(value As Date)
              Setter("ExpenseDate", value)
          End Set
      End Property

#Region " ExpenseClassCode "

      <Bindable(True)>
      Public Overridable Property ExpenseClassCode As API.Core.ICode Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ExpenseClassCode
          Get
              Return GetPropertyValue("ExpenseClassCode")
          End Get
          Set(value As API.Core.ICode)
              Setter("ExpenseClassCode", value)
          End Set
      End Property

      ''' <summary>
      ''' Text form of ExpenseClassCode. It carries no Bindable attribute, so PropertyDescriptors
      ''' never returns it. The getter reads the same ExpenseClassCode slot through Getter with True
      ''' as the second argument instead of going through GetPropertyValue.
      ''' </summary>
      Public Property ExpenseClassCodeString As String
          Get
              Return Getter("ExpenseClassCode", True)
          End Get
          Set(value As String)
              ' The code list is reached through the current ExpenseClassCode value, so a code
              ' object must already be assigned before text can be set. The matching entry is
              ' turned into a code object and stored through the typed property.
              ExpenseClassCode = ExpenseClassCode.List(value).ToCodeObject
          End Set
      End Property
#End Region


      <Bindable(True)>
      Public Overridable Property Amount As Decimal Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.Amount
          Get
              Return GetPropertyValue("Amount")
          End Get
          Set(value As Decimal)
              Setter("Amount", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property VendorMasterCustomerId As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.VendorMasterCustomerId
          Get
              Return GetPropertyValue("VendorMasterCustomerId")
          End Get
          Set(value As String)
              Setter("VendorMasterCustomerId", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property VendorSubCustomerId As Integer Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.VendorSubCustomerId
          Get
              Return GetPropertyValue("VendorSubCustomerId")
          End Get
          Set(value As Integer)
              Setter("VendorSubCustomerId", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property VendorName As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.VendorName
          Get
              Return GetPropertyValue("VendorName")
          End Get
          Set(value As String)
              Setter("VendorName", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property ExpenseReference As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ExpenseReference
          Get
              Return GetPropertyValue("ExpenseReference")
          End Get
          Set(value As String)
              Setter("ExpenseReference", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property ExpenseContract As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ExpenseContract
          Get
              Return GetPropertyValue("ExpenseContract")
          End Get
          Set(value As String)
              Setter("ExpenseContract", value)
          End Set
      End Property

      ''' <summary>
      ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so their values can only
      ''' come from the base store, such as a loaded DataRow.
      ''' </summary>
      <Bindable(True)>
      Public Overridable ReadOnly Property AddedBy As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.AddedBy
          Get
              Return GetPropertyValue("AddedBy")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property AddedOn As Date Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.AddedOn
          Get
              Return GetPropertyValue("AddedOn")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property ChangedBy As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ChangedBy
          Get
              Return GetPropertyValue("ChangedBy")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property ChangedOn As Date Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ChangedOn
          Get
              Return GetPropertyValue("ChangedOn")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable Property Comments As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.Comments
          Get
              Return GetPropertyValue("Comments")
          End Get
          Set(value As String)
              Setter("Comments", value)
          End Set
      End Property

      ''' <summary>
      ''' Read-only and Bindable, yet left out of the PropertyDescriptors name list, unlike the
      ''' stored fields.
      ''' </summary>
      <Bindable(True)>
      Public Overridable ReadOnly Property VendorCustomer As API.CustomerInfo.ICustomer Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.VendorCustomer
          Get
              Return GetPropertyValue("VendorCustomer")
          End Get
      End Property

      ''' <summary>
      ''' Held in this field rather than through Setter, so the value is not part of the base store.
      ''' It is also absent from the PropertyDescriptors name list, and setting it does not pass
      ''' through Setter.
      ''' </summary>
      Friend _TotalExpenseAmount As Decimal
      <Bindable(True)>
      Public Overridable Property TotalExpenseAmount As Decimal Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.TotalExpenseAmount
          Get
              Return _TotalExpenseAmount
          End Get
          Set(value As Decimal)
              _TotalExpenseAmount = value
          End Set
      End Property

      ''' <summary>
      ''' Exposed read-only, so callers cannot alter the concurrency value; it comes only from the
      ''' base store.
      ''' </summary>
      <Bindable(True)>
      Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.ConcurrencyId
          Get
              Return GetPropertyValue("ConcurrencyId")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable Property Account As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.Account
          Get
              Return GetPropertyValue("Account")
          End Get
          Set(value As String)
              Setter("Account", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property OrganizationId As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.OrganizationId
          Get
              Return GetPropertyValue("OrganizationId")
          End Get
          Set(value As String)
              Setter("OrganizationId", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property OrganizationUnitId As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.OrganizationUnitId
          Get
              Return GetPropertyValue("OrganizationUnitId")
          End Get
          Set(value As String)
              Setter("OrganizationUnitId", value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property CompanyNumber As String Implements API.FundRaisingInfo.IFundRaisingEventBudgetExpense.CompanyNumber
          Get
              Return GetPropertyValue("CompanyNumber")
          End Get
          Set(value As String)
              Setter("CompanyNumber", value)
          End Set
      End Property

#End Region

      ''' <summary>
      ''' Builds the bindable property descriptors for the interface's API type and puts them in a
      ''' fixed display order.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

          ' A VB array bound of 19 gives 20 slots, indexes 0 through 19, one for each name
          ' assigned below.
          Dim list(19) As String
          ' One filter attribute is enough, since only properties carrying Bindable(True) are
          ' wanted.
          Dim attrs(0) As Attribute

          ' The order of these names sets the order passed to Sort. ExpenseClassCodeString,
          ' VendorCustomer and TotalExpenseAmount are not among them.
          list(0) = "FundRaisingEventBudgetDetailId"
          list(1) = "FundRaisingEventBudgetExpenseId"
          list(2) = "ExpenseDate"
          list(3) = "ExpenseClassCode"
          list(4) = "Amount"
          list(5) = "VendorMasterCustomerId"
          list(6) = "VendorSubCustomerId"
          list(7) = "VendorName"
          list(8) = "ExpenseReference"
          list(9) = "ExpenseContract"
          list(10) = "AddedBy"
          list(11) = "AddedOn"
          list(12) = "ChangedBy"
          list(13) = "ChangedOn"
          list(14) = "Comments"
          list(15) = "ConcurrencyId"
          list(16) = "Account"
          list(17) = "OrganizationId"
          list(18) = "OrganizationUnitId"
          list(19) = "CompanyNumber"
          attrs(0) = New BindableAttribute(True)

          ' The concrete API type is found from the interface, its properties are filtered by
          ' attrs through the type cache, and the result is sorted by list.
          Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingEventBudgetExpense)), attrs).Sort(list)

      End Function

  End Class
End Namespace
