' Serves one read-mostly row of the fundraising event budget view as a typed business object. Each
' property passes its own name as the key to the inherited Getter or Setter and casts the returned
' Object to its declared type. The keys match the property names in the schema built by
' FundRaisingEventBudgetViewList.InitializeSchema, which maps each one to a column of
' FND_EVENT_BUDGET_VW. The shared PropertyDescriptors function gives binding code a fixed column
' order.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace FundRaisingInfo


  ''' <summary>
  ''' An object representing the maintenance of individual Fund Raising Event Budget View
  ''' </summary>
  <System.Serializable()> _
   <System.ComponentModel.Description("Fundraising Event Budget View")> _
  Public Class FundRaisingEventBudgetView
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView


#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub


    ''' <summary>
    ''' A container but no row is given, so Nothing goes to the base constructor in place of a
    ''' DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub


    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Serialization constructor: the base class restores the object's state from the
    ''' SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


#End Region

#Region " Core Framework Overrides "


    ''' <summary>
    ''' Names the collection type that holds these objects, which ties this item to the list whose
    ''' schema defines its columns.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(FundRaisingEventBudgetViewList)
      End Get
    End Property


#End Region


#Region " Member Variables "
#Region "FundRaisingEventBudgetId Column"

    ''' <summary>
    ''' Gets the ID of the Fund Raising Event Budget View
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingEventBudgetId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView.FundRaisingEventBudgetId
      Get
        ' Getter returns Object, so CType converts the stored value to Long. The key string must
        ' stay identical to the schema property name.
        Return CType(Getter("FundRaisingEventBudgetId"), Long)
      End Get
    End Property
#End Region

#Region "BudgetName Column"

    ''' <summary>
    ''' Gets or sets the Name for a Fund Raising Event Budget View object
    ''' </summary>
    Public Overridable Property BudgetName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView.BudgetName
      Get
        Return CType(Getter("BudgetName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("BudgetName", Value)
      End Set
    End Property

#End Region

#Region "Last Calculated Date Column"

    ''' <summary>
    ''' Gets or sets the Last Calculated Date for this Fund Raising Event Budget.
    ''' </summary>
    Public Overridable Property LastCalculatedDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView.LastCalculatedDate
      Get
        Return CType(Getter("LastCalculatedDate"), Date)
      End Get
      Set(ByVal value As Date)
        ' The stored value goes in under the same key that the getter reads, so the two stay
        ' paired.
        Setter("LastCalculatedDate", value)
      End Set
    End Property
#End Region

#Region "FundRaisingEventDetailId Column"

    ''' <summary>
    ''' Gets or sets the Event ID
    ''' </summary>
    Public Overridable Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView.FundRaisingEventDetailId
      Get
        Return CType(Getter("FundRaisingEventDetailId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingEventDetailId", Value)
      End Set
    End Property

#End Region

#Region "EventName Column"

    ''' <summary>
    ''' Gets or sets the Event Name for a Fund Raising Event Budget View object
    ''' </summary>
    Public Overridable Property EventName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView.EventName
      Get
        Return CType(Getter("EventName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("EventName", Value)
      End Set
    End Property

#End Region

    ''' <summary>
    ''' Asks App.TypeCache for the Bindable(True) properties of the class registered for
    ''' IFundRaisingEventBudgetView, then sorts them.
    ''' FundRaisingEventBudgetViewList.PropertyDescriptors finds this function through reflection.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Attributes() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventBudgetView)), Attributes)
      ' The order here sets the display order of the descriptors. Each entry must spell a property
      ' name exactly.
      Dim SortArray() As String = {"FundRaisingEventBudgetId", "BudgetName", "LastCalculatedDate", "FundRaisingEventDetailId", "EventName"}
      Return pdc.Sort(SortArray)
    End Function
#End Region


  End Class


End Namespace
