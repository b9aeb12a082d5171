' Represents one fund-raising capability score record as a business object whose values live in
' the base class's state, read and written by column name through Getter and Setter instead of
' fields of its own. Each code-valued column has an ICode property and an untyped String
' companion, and setting the string resolves it through the current code object's List.
' ContainerType links instances to the FundRaisingCapabilityScores collection. The shared
' PropertyDescriptors function supplies bindable property descriptors in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports Microsoft.VisualBasic
Imports System.Collections.Generic

Namespace FundRaisingInfo

  <Serializable()>
  <Description("Fund Raising Capability Score")>
  Public Class FundRaisingCapabilityScore
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds an object that belongs to a collection but has no backing row yet, since Nothing is
    ''' passed for the row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Needed by the Serializable attribute so binary deserialization can rebuild the object; the
    ''' base class restores the state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Names the collection type that holds these objects, overriding the base class's value.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(FundRaisingCapabilityScores)
      End Get
    End Property

#End Region
    ''' <summary>
    ''' Every typed getter below uses DirectCast, which needs the stored object to be exactly the
    ''' declared type, so a Decimal column that holds a boxed Integer or Double throws
    ''' InvalidCastException instead of converting.
    ''' </summary>
    <Description("Customer Capability Id:")>
    Public Overridable Property FundRaisingCustomerCapabilityScoreId() As Decimal _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.FundRaisingCustomerCapabilityScoreId
      Get
        Return DirectCast(Getter("FundRaisingCustomerCapabilityScoreId"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("FundRaisingCustomerCapabilityScoreId", Value)
      End Set
    End Property

    ''' <summary>
    ''' The string passed to Getter and Setter must match the column name exactly, because it is the
    ''' key into the base class's state; renaming the property alone leaves that key unchanged.
    ''' </summary>
    <Description("Master Customer Id:")>
    <Required()>
    Public Overridable Property MasterCustomerId() As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.MasterCustomerId
      Get
        Return DirectCast(Getter("MasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    <Description("Sub Customer Id:")>
    Public Overridable Property SubCustomerId() As Integer _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.SubCustomerId
      Get
        Return DirectCast(Getter("SubCustomerId"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Required and Description only mark the property; this class enforces neither itself.
    ''' </summary>
    <Description("Capability:")>
    <Required()>
    Public Overridable Property CapabilityCode() As ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.CapabilityCode
      Get
        Return DirectCast(Getter("CapabilityCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CapabilityCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' The getter reads the same CapabilityCode column as the typed property, through the generic
    ''' Getter with True as its second argument, so both views stay in step.
    ''' </summary>
    Public Property CapabilityCodeString() As String
      Get
        Return Getter(Of String)("CapabilityCode", True)
      End Get
      Set(ByVal Value As String)
        ' Looks up Value in the list reached from the code object already stored, so
        ' CapabilityCode must be set before this setter runs; if it is Nothing, the call throws
        ' NullReferenceException.
        Me.CapabilityCode = Me.CapabilityCode.List(Value).ToCodeObject()
      End Set
    End Property

    <Description("Inclination:")>
    <Required()>
    Public Overridable Property InclinationCode() As ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.InclinationCode
      Get
        Return DirectCast(Getter("InclinationCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("InclinationCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same pattern as CapabilityCodeString: it reads the InclinationCode column and resolves a
    ''' string through the current InclinationCode's list.
    ''' </summary>
    Public Property InclinationCodeString() As String
      Get
        Return Getter(Of String)("InclinationCode", True)
      End Get
      Set(ByVal Value As String)
        ' Needs a non-null InclinationCode already in place, because its List does the lookup.
        Me.InclinationCode = Me.InclinationCode.List(Value).ToCodeObject()
      End Set
    End Property


    <Description("InstiProfile Calc Customer Capability Score Code:")>
    <Required()>
    Public Overridable Property CalculatedCapabilityScoreCode() As ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.CalculatedCapabilityScoreCode
      Get
        Return DirectCast(Getter("CalculatedCapabilityScoreCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CalculatedCapabilityScoreCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' String companion of CalculatedCapabilityScoreCode, kept on the same column key.
    ''' </summary>
    Public Property CalculatedCapabilityScoreCodeString() As String
      Get
        Return Getter(Of String)("CalculatedCapabilityScoreCode", True)
      End Get
      Set(ByVal Value As String)
        ' Resolves through the calculated score code already stored, so that value must exist
        ' first.
        Me.CalculatedCapabilityScoreCode = Me.CalculatedCapabilityScoreCode.List(Value).ToCodeObject()
      End Set
    End Property


    ''' <summary>
    ''' Unlike the calculated score, this one carries no Required attribute.
    ''' </summary>
    <Description("Assigned Capability Score Code:")>
    Public Overridable Property AssignedCapabilityScoreCode() As ICode _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.AssignedCapabilityScoreCode
      Get
        Return DirectCast(Getter("AssignedCapabilityScoreCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("AssignedCapabilityScoreCode", Value)
      End Set
    End Property

    Public Property AssignedCapabilityScoreCodeString() As String
      Get
        Return Getter(Of String)("AssignedCapabilityScoreCode", True)
      End Get
      Set(ByVal Value As String)
        ' Needs a non-null AssignedCapabilityScoreCode first, because the setter calls its List to
        ' resolve Value.
        Me.AssignedCapabilityScoreCode = Me.AssignedCapabilityScoreCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' DateFrom and DateTo are both marked Required, but nothing here checks that DateFrom comes
    ''' before DateTo.
    ''' </summary>
    <Description("Score Valid From:")>
    <Required()>
    Public Overridable Property DateFrom() As Date _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.DateFrom
      Get
        Return DirectCast(Getter("DateFrom"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("DateFrom", Value)
      End Set
    End Property

    <Description("Score Valid To:")>
    <Required()>
    Public Overridable Property DateTo() As Date _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.DateTo
      Get
        Return DirectCast(Getter("DateTo"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("DateTo", Value)
      End Set
    End Property

    ''' <summary>
    ''' StringLength(250) states the limit for validators that read data annotations; the setter
    ''' stores longer text without checking.
    ''' </summary>
    <Description("Comment:")>
    <StringLength(250)>
    Public Overridable Property Comments() As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.Comments
      Get
        Return DirectCast(Getter("Comments"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    <Description("Active Flag:")>
    Public Overridable Property ActiveFlag() As Boolean _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.ActiveFlag
      Get
        Return DirectCast(Getter("ActiveFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' This and the next audit properties have no setter, so their values come only from the base
    ''' class's state, for example a row passed to a constructor.
    ''' </summary>
    <Description("Added On:")>
    Public Overridable ReadOnly Property AddedOn() As Date _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.AddedOn
      Get
        Return DirectCast(Getter("AddedOn"), Date)
      End Get
    End Property

    <Description("Added By:")>
    Public Overridable ReadOnly Property AddedBy() As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.AddedBy
      Get
        Return DirectCast(Getter("AddedBy"), String)
      End Get
    End Property

    <Description("Changed On:")>
    Public Overridable ReadOnly Property ChangedOn() As Date _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.ChangedOn
      Get
        Return DirectCast(Getter("ChangedOn"), Date)
      End Get
    End Property

    <Description("Changed By:")>
    Public Overridable ReadOnly Property ChangedBy() As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.ChangedBy
      Get
        Return DirectCast(Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' Marked Required though read-only, so it can only be filled from the loaded state.
    ''' </summary>
    <Description("Concurrency Id:")>
    <Required()>
    Public Overridable ReadOnly Property ConcurrencyId() As Long _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.ConcurrencyId
      Get
        Return DirectCast(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' The 50-character limit and Required are annotations only; the setter stores any string.
    ''' </summary>
    <Description("Organisation ID")>
    <Required()>
    <StringLength(50)>
    Public Overridable Property OrganizationID() As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.OrganizationID
      Get
        Return DirectCast(Getter("OrganizationID"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationID", Value)
      End Set
    End Property

    <Description("OU AcronymName:")>
    <Required()>
    <StringLength(50)>
    Public Overridable Property OrganizationUnitID() As String _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore.OrganizationUnitID
      Get
        Return DirectCast(Getter("OrganizationUnitID"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitID", Value)
      End Set
    End Property

    ''' <summary>
    ''' Shadows the base class's shared function, so a call through this type gets this ordering
    ''' while a call through the base type does not.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim searchable() As Attribute
      Dim _pdc As PropertyDescriptorCollection
      ' Declares indices 0 to 17, one slot for each of the 18 names below; a new column needs a
      ' larger bound and a new entry.
      Dim order(17) As String
      ' Sizes the filter array to one slot, for the Bindable attribute set below.
      ReDim searchable(0)
      order(0) = "FundRaisingCustomerCapabilityScoreId"
      order(1) = "MasterCustomerId"
      order(2) = "SubCustomerId"
      order(3) = "CapabilityCode"
      order(4) = "InclinationCode"
      order(5) = "CalculatedCapabilityScoreCode"
      order(6) = "AssignedCapabilityScoreCode"
      order(7) = "DateFrom"
      order(8) = "DateTo"
      order(9) = "Comments"
      order(10) = "ActiveFlag"
      order(11) = "AddedOn"
      order(12) = "AddedBy"
      order(13) = "ChangedOn"
      order(14) = "ChangedBy"
      order(15) = "ConcurrencyId"
      order(16) = "OrganizationID"
      order(17) = "OrganizationUnitID"
      ' Passed as the attribute filter, so descriptors are requested only for properties matching
      ' Bindable(True).
      searchable(0) = New System.ComponentModel.BindableAttribute(True)

      ' Looks up the descriptors on the type registered for the interface, not on this class
      ' directly, so a subclass registered there supplies them.
      _pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore)), searchable)
      ' Sort puts the named properties first in the given order and the rest after them
      ' alphabetically, so the String companion properties, if returned, follow
      ' OrganizationUnitID.
      Return _pdc.Sort(order)
    End Function

  End Class
End Namespace
