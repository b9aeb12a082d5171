' Represents one budget line of a fund-raising event as a business object whose values live in the
' base class and are read and written by field name through Getter and Setter. Constructors hand
' the base class a container collection, an optional data row, a schema or serialization data, and
' the base class decides where values come from. Each property casts whatever Getter returns to
' its declared type, including the related objects, which come back as interface types. Variance
' alone is read from a Friend field instead of through Getter. The shared PropertyDescriptors
' builds an ordered, bindable list of the properties for display or data binding.
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

<System.Serializable(), _
         System.ComponentModel.Description("Fund Raising Event Budget Detail")> _
Public Class FundRaisingEventBudgetDetail
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail
#Region "Fields"

      ''' <summary>
      ''' Only code in the same assembly can assign this field, and nothing in this class does, so
      ''' Variance reads 0 (the Decimal default) until such code sets it.
      ''' </summary>
      Friend _Variance As Decimal



#End Region

#Region "Constructors"

    ''' <summary>
    ''' Calls the base parameterless constructor implicitly, so no container, row or schema is
    ''' supplied at creation.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so the base class starts this object inside the container
        ' without a data row to read from.
        MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' The row supplies the values that Getter later returns for each field name.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

   ''' <summary>
   ''' The runtime calls this constructor when deserializing an instance of this Serializable class,
   ''' and it passes the stored state straight to the base class.
   ''' </summary>
   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


#End Region

#Region "Business Properties and Methods"

   Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
         ' Tells the base class which collection type holds these objects, here the plural
         ' FundRaisingEventBudgetDetails.
         Return GetType(FundRaisingEventBudgetDetails)
      End Get
   End Property

   ''' <summary>
   ''' Each read-write property forwards its own name as a string key to Getter and Setter. Renaming
   ''' a property does not change its key, so the string must keep matching the name the base class
   ''' stores.
   ''' </summary>
   Public Overridable Property FundRaisingEventBudgetDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.FundRaisingEventBudgetDetailId
      Get
         Return CType(Getter("FundRaisingEventBudgetDetailId"), Long)
      End Get
      Set(Value As Long)
            Setter("FundRaisingEventBudgetDetailId", Value)
      End Set
   End Property

   Public Overridable Property FundRaisingEventBudgetId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.FundRaisingEventBudgetId
      Get
         Return CType(Getter("FundRaisingEventBudgetId"), Long)
      End Get
      Set(Value As Long)
            Setter("FundRaisingEventBudgetId", Value)
      End Set
   End Property

   Public Overridable Property CompanyNumber() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.CompanyNumber
      Get
         Return CType(Getter("CompanyNumber"), String)
      End Get
      Set(Value As String)
            Setter("CompanyNumber", Value)
      End Set
   End Property

   Public Overridable Property Account() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.Account
      Get
         Return CType(Getter("Account"), String)
      End Get
      Set(Value As String)
            Setter("Account", Value)
      End Set
   End Property

   Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.OrganizationId
      Get
         Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
            Setter("OrganizationId", Value)
      End Set
   End Property

   Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.OrganizationUnitId
      Get
         Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
            Setter("OrganizationUnitId", Value)
      End Set
   End Property

   Public Overridable Property Description() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.Description
      Get
         Return CType(Getter("Description"), String)
      End Get
      Set(Value As String)
            Setter("Description", Value)
      End Set
   End Property

   Public Overridable Property BudgetAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.BudgetAmount
      Get
         Return CType(Getter("BudgetAmount"), Decimal)
      End Get
      Set(Value As Decimal)
            Setter("BudgetAmount", Value)
      End Set
   End Property

   Public Overridable Property ActualAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.ActualAmount
      Get
         Return CType(Getter("ActualAmount"), Decimal)
      End Get
      Set(Value As Decimal)
            Setter("ActualAmount", Value)
      End Set
   End Property

   Public Overridable Property RequiredItemFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.RequiredItemFlag
      Get
         Return CType(Getter("RequiredItemFlag"), Boolean)
      End Get
      Set(Value As Boolean)
            Setter("RequiredItemFlag", Value)
      End Set
   End Property

   Public Overridable Property ClosedActualAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.ClosedActualAmount
      Get
         Return CType(Getter("ClosedActualAmount"), Decimal)
      End Get
      Set(Value As Decimal)
            Setter("ClosedActualAmount", Value)
      End Set
   End Property

   ''' <summary>
   ''' The audit and concurrency properties from here down have no setter, so their values reach
   ''' this object only through the base class.
   ''' </summary>
   Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.AddedBy
      Get
         Return CType(Getter("AddedBy"), String)
      End Get
   End Property

   Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.AddedOn
      Get
         Return CType(Getter("AddedOn"), Date)
      End Get
   End Property

   Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.ChangedBy
      Get
         Return CType(Getter("ChangedBy"), String)
      End Get
   End Property

   Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.ChangedOn
      Get
         Return CType(Getter("ChangedOn"), Date)
      End Get
   End Property

   Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.ConcurrencyId
      Get
         Return CType(Getter("ConcurrencyId"), Long)
      End Get
   End Property

   ''' <summary>
   ''' CType throws InvalidCastException if Getter returns an object that does not implement the
   ''' requested interface.
   ''' </summary>
   Public Overridable ReadOnly Property EventProductMapInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.EventProductMapInfo
      Get
            Return CType(Getter("EventProductMapInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
      End Get
   End Property

   Public Overridable ReadOnly Property EventBudgetExpenses() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.EventBudgetExpenses
      Get
            Return CType(Getter("EventBudgetExpenses"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses)
      End Get
   End Property

   Public Overridable ReadOnly Property EventAccountInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccount Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.EventAccountInfo
      Get
            Return CType(Getter("EventAccountInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccount)
      End Get
   End Property

   ''' <summary>
   ''' Unlike the other properties, this one bypasses Getter, so changes to BudgetAmount or
   ''' ActualAmount do not alter the value returned here. It is also absent from the sort list
   ''' below.
   ''' </summary>
   Public Overridable ReadOnly Property Variance() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.Variance
      Get
         Return _Variance
      End Get
   End Property

   Public Overridable Property FundRaisingEventProductMapId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail.FundRaisingEventProductMapId
      Get
         Return CType(Getter("FundRaisingEventProductMapId"), Long)
      End Get
      Set(Value As Long)
            Setter("FundRaisingEventProductMapId", Value)
      End Set
   End Property

#End Region

#Region "Displayable Properties"

   Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' An upper bound of 0 gives a one-element array, which is filled with the bindable filter
      ' below.
      Dim attributes() As System.Attribute = New System.Attribute(0) {}
      ' An upper bound of 16 gives 17 slots, one for each name assigned below. Adding a property
      ' to the order means raising this bound too.
      Dim arrSortList(16) As String

      ' The index order sets display order. Variance and the three related-object properties are
      ' not named, so Sort places them after these 17 in its default order.
      arrSortList(0) = "FundRaisingEventBudgetDetailId"
      arrSortList(1) = "FundRaisingEventBudgetId"
      arrSortList(2) = "CompanyNumber"
      arrSortList(3) = "Account"
      arrSortList(4) = "OrganizationId"
      arrSortList(5) = "OrganizationUnitId"
      arrSortList(6) = "Description"
      arrSortList(7) = "BudgetAmount"
      arrSortList(8) = "ActualAmount"
      arrSortList(9) = "RequiredItemFlag"
      arrSortList(10) = "ClosedActualAmount"
      arrSortList(11) = "AddedBy"
      arrSortList(12) = "AddedOn"
      arrSortList(13) = "ChangedBy"
      arrSortList(14) = "ChangedOn"
      arrSortList(15) = "ConcurrencyId"
      arrSortList(16) = "FundRaisingEventProductMapId"

      ' Passed as the attribute filter to TypeCache.GetProperties, which requests only properties
      ' marked bindable.
      attributes(0) = New System.ComponentModel.BindableAttribute(True)

      ' The descriptors come from the API type that Global.App maps to the interface, not from
      ' GetType(Me). Because the function is Shared, no instance is needed.
      Dim thisPDC As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail)), attributes)

      ' Sort returns a new collection, with the listed names first in array order. thisPDC itself
      ' is left unchanged.
      Return thisPDC.Sort(arrSortList)

   End Function

#End Region

End Class

End Namespace
