Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization


Namespace FundRaisingInfo

  ''' <summary>
  ''' An object representing the maintenance of individual Fund Raising Event Budget Template
  ''' </summary>
  <System.Serializable()> _
   <System.ComponentModel.Description("Fund Raising Event Budget Template")> _
  Public Class FundRaisingEventBudgetTemplate
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate


#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub


    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Creates the object inside a container with no data row behind it.
      MyBase.New(Container, Nothing)
    End Sub


    ''' <summary>
    ''' Binds the object to an existing row of the container's data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Deserialization constructor; the base class restores the state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


#End Region

#Region " Core Framework Overrides "


    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Ties this object to the FundRaisingEventBudgetTemplates collection type, so the two
        ' classes must change together.
        Return GetType(FundRaisingEventBudgetTemplates)
      End Get
    End Property


#End Region

#Region " Member Variables "

#Region "FundRaisingEventBudgetTemplateId Column"

    ''' <summary>
    ''' Gets or sets the ID of the Fund Raising Event Budget Template
    ''' </summary>
    Public Overridable Property FundRaisingEventBudgetTemplateId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.FundRaisingEventBudgetTemplateId
      Get
        Return CType(Getter("FundRaisingEventBudgetTemplateId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingEventBudgetTemplateId", Value)
      End Set
    End Property

#End Region

#Region "Template Description Column"

    ''' <summary>
    ''' Gets or sets the Template Description for a Fund Raising Event Budget Template object
    ''' </summary>
    Public Overridable Property TemplateDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.TemplateDescription
      Get
        Return CType(Getter("TemplateDescription"), String)
      End Get
      Set(ByVal Value As String)
        Setter("TemplateDescription", Value)
      End Set
    End Property
#End Region

#Region "ActiveFlag Column"

    ''' <summary>
    ''' Gets or sets the Active Flag for this Fund Raising Event Budget Template object
    ''' </summary>
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.ActiveFlag
      Get
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

#End Region

#Region "AddedBy Column"

    ''' <summary>
    ''' Gets the ID of the user who initially added this Fund Raising Event Budget Template 
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.AddedBy
      Get
        ' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so they cannot be assigned
        ' through this object.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

#End Region

#Region "AddedOn Column"

    ''' <summary>
    ''' Gets the date the Fund Raising Event Budget Template was originally added
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

#End Region

#Region "ChangedBy Column"

    ''' <summary>
    ''' Gets the ID of the user who last applied changes to this Fund Raising Event Budget Template 
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

#End Region

#Region "ChangedOn Column"

    ''' <summary>
    ''' Gets the date when changes to this Fund Raising Event Budget Template were last applied
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

#End Region

#Region "ConcurrencyId Column"

    ''' <summary>
    ''' Gets the ConcurrencyId of this Fund Raising Event Budget Template 
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.ConcurrencyId
      Get
        ' No setter: callers can read the concurrency value but never assign it through this
        ' object.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region

#Region "EventBudgetTemplateDetails Child Collection"

    ''' <summary>
    ''' Gets a reference to Event Budget Template Details list for this Fund Raising Event Budget Template 
    ''' </summary>
    Public Overridable ReadOnly Property EventBudgetTemplateDetails() As IFundRaisingEventBudgetTemplateDetails Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.EventBudgetTemplateDetails
      Get
        ' Only a getter: callers reach the child list through this reference and cannot replace it
        ' by assignment.
        Return CType(Getter("EventBudgetTemplateDetails"), IFundRaisingEventBudgetTemplateDetails)
      End Get
    End Property

#End Region

#Region " Organization Id column "
    ''' <summary>
    ''' Get or set the OrganizationId for this Fund Raising Event Budget Template 
    ''' </summary>
    ''' <value>Organization Id for this Fund Raising Event Budget Template</value>
    ''' <returns>Organization Id for this Fund Raising Event Budget Template</returns>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

#End Region

#Region " Organization Unit Id column"
    ''' <summary>
    ''' Get or set the OrganizationUnitId for this Fund Raising Event Budget Template
    ''' </summary>
    ''' <value>Organization Unit Id for this Fund Raising Event Budget Template</value>
    ''' <returns>Organization Unit Id for this Fund Raising Event Budget Template</returns>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

#End Region

#Region "Budget Template Code Column"

    ''' <summary>
    ''' Gets or sets the Template Code for a Fund Raising Event Budget Template object
    ''' </summary>
    Public Overridable Property TemplateCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate.TemplateCode
      Get
        Return CType(Getter("TemplateCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        ' Assigns the ICode object itself; TemplateCodeString does the same from a string.
        Setter("TemplateCode", Value)
      End Set
    End Property

#Region "Code property convenience accessor"
    ''' <summary>
    ''' Gets or sets the String value of the Budget Template Code object
    ''' </summary>
    Public Property TemplateCodeString() As String
      Get
        ' This reads through the two-argument Getter and casts the result to String, so that call
        ' must give the code's string form rather than the ICode object that TemplateCode returns.
        Dim Obj As Object = Getter("TemplateCode", True)
        Return CType(Obj, String)
      End Get
      Set(ByVal Value As String)
        ' The code list is reached through the current TemplateCode object, so TemplateCode must
        ' already be set. The string is looked up as a key in that list, and the matching entry is
        ' converted to a code object before it is stored.
        TemplateCode = TemplateCode.List.Item(Value).ToCodeObject
      End Set
    End Property
#End Region

#End Region

    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Attributes() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
      ' Only properties that carry Bindable(True) are returned. They are read from the concrete
      ' type that App maps to the interface, which may be a class other than this one.
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventBudgetTemplate)), Attributes)
      Dim SortArray() As String = {"FundRaisingEventBudgetTemplateId", _
                                   "TemplateDescription", "ActiveFlag", "AddedBy", "AddedOn", _
                                   "ChangedBy", "ChangedOn", "ConcurrencyId", "OrganizationId", "OrganizationUnitId", _
                                   "TemplateCode"}
      ' The listed names come first, in this order. Any other property in the collection follows,
      ' sorted by name.
      Return pdc.Sort(SortArray)
    End Function

#End Region

  End Class

End Namespace
