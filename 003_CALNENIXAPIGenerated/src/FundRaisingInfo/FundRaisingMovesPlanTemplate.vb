' Exposes one moves plan template record as a typed business object whose properties all read and
' write through the inherited Getter and Setter by field name, so this class keeps no values in
' fields of its own. The constructors pass a containing collection, an optional DataRow, a schema
' or serialization data on to BusinessObject, and ContainerType links the record to the
' FundRaisingMovesPlanTemplates collection. MovesPlanType is stored as a code object, and
' MovesPlanTypeString gives a string view of the same field. The shared PropertyDescriptors method
' returns the bindable properties in a fixed order for data binding.
Imports CALNENIX.API
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

  <Serializable()> <Description("Fund Raising Moves Plan Template")> _
  Public Class FundRaisingMovesPlanTemplate
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplate

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passing Nothing as the row creates a record that belongs to Container but has no existing
      ' DataRow behind it.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(FundRaisingMovesPlanTemplates)
      End Get
    End Property

    Public Overridable Overloads Property FundRaisingMovesPlanTemplateId As System.Decimal Implements IFundRaisingMovesPlanTemplate.FundRaisingMovesPlanTemplateId
      Get
        ' DirectCast needs the stored value to be boxed as exactly Decimal, so a boxed Integer or
        ' Double from Getter would throw InvalidCastException instead of being converted.
        Return DirectCast(Getter("FundRaisingMovesPlanTemplateId"), Decimal)
      End Get
      Set(ByVal Value As System.Decimal)
        Setter("FundRaisingMovesPlanTemplateId", Value)
      End Set
    End Property

    Public Overridable Overloads Property OrganizationId As System.String Implements IFundRaisingMovesPlanTemplate.OrganizationId
      Get
        Return DirectCast(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Overloads Property OrganizationUnitId As System.String Implements IFundRaisingMovesPlanTemplate.OrganizationUnitId
      Get
        Return DirectCast(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Overloads Property MovesPlanTypeTemplateName As System.String Implements IFundRaisingMovesPlanTemplate.MovesPlanTypeTemplateName
      Get
        Return DirectCast(Getter("MovesPlanTypeTemplateName"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("MovesPlanTypeTemplateName", Value)
      End Set
    End Property

    Public Overridable Overloads Property Fund As System.String Implements IFundRaisingMovesPlanTemplate.Fund
      Get
        Return DirectCast(Getter("Fund"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("Fund", Value)
      End Set
    End Property

    Public Overridable Overloads Property Campaign As System.String Implements IFundRaisingMovesPlanTemplate.Campaign
      Get
        Return DirectCast(Getter("Campaign"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("Campaign", Value)
      End Set
    End Property

    Public Overridable Overloads Property ActiveFlag As System.Boolean Implements IFundRaisingMovesPlanTemplate.ActiveFlag
      Get
        Return DirectCast(Getter("ActiveFlag"), Boolean)
      End Get
      Set(ByVal Value As System.Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' AddedOn, AddedBy, ChangedOn, ChangedBy and ConcurrencyId have getters only, so their values
    ''' can be read through this class but never assigned.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IFundRaisingMovesPlanTemplate.AddedOn
      Get
        Return DirectCast(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As System.String Implements IFundRaisingMovesPlanTemplate.AddedBy
      Get
        Return DirectCast(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IFundRaisingMovesPlanTemplate.ChangedOn
      Get
        Return DirectCast(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As System.String Implements IFundRaisingMovesPlanTemplate.ChangedBy
      Get
        Return DirectCast(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements IFundRaisingMovesPlanTemplate.ConcurrencyId
      Get
        Return DirectCast(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' Holds the plan type as a code object rather than a plain string, and MovesPlanTypeString
    ''' below reads and writes the same field.
    ''' </summary>
    Public Overridable Overloads Property MovesPlanType As CALNENIX.API.Core.ICode Implements IFundRaisingMovesPlanTemplate.MovesPlanType
      Get
        Return DirectCast(Getter("MovesPlanType"), Global.CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("MovesPlanType", Value)
      End Set
    End Property

    Public Overloads Property MovesPlanTypeString As System.String Implements IFundRaisingMovesPlanTemplate.MovesPlanTypeString
      Get
        ' Passing True asks Getter for the same MovesPlanType field in a form that is cast to
        ' String here, instead of the code object that the plain property returns.
        Return DirectCast(Getter("MovesPlanType", True), String)
      End Get
      Set(ByVal Value As System.String)
        ' The new code is looked up through the List of the current MovesPlanType object and
        ' turned back into a code object with ToCodeObject, so a code object must already be
        ' present before the string can be set. The result is stored through the MovesPlanType
        ' setter.
        Me.MovesPlanType = Me.MovesPlanType.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' Tasks and PlanTypeInfo are read-only and fetched from Getter by name just like plain fields,
    ''' so any loading of related records happens behind Getter.
    ''' </summary>
    Public Overridable ReadOnly Property Tasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates Implements IFundRaisingMovesPlanTemplate.Tasks
      Get
        Return DirectCast(Getter("Tasks"), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates)
      End Get
    End Property

    Public Overridable ReadOnly Property PlanTypeInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType Implements IFundRaisingMovesPlanTemplate.PlanTypeInfo
      Get
        Return DirectCast(Getter("PlanTypeInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType)
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' An upper bound of 12 gives 13 slots, one for each name below, so adding a name means
      ' raising this bound.
      Dim propertyNames(12) As String

      Dim attr(0) As Attribute
      attr(0) = New BindableAttribute(True)

      propertyNames(0) = "FundRaisingMovesPlanTemplateId"
      propertyNames(1) = "OrganizationId"
      propertyNames(2) = "OrganizationUnitId"
      propertyNames(3) = "MovesPlanTypeTemplateName"
      propertyNames(4) = "Fund"
      propertyNames(5) = "Campaign"
      propertyNames(6) = "ActiveFlag"
      propertyNames(7) = "AddedOn"
      propertyNames(8) = "AddedBy"
      propertyNames(9) = "ChangedOn"
      propertyNames(10) = "ChangedBy"
      propertyNames(11) = "ConcurrencyId"
      propertyNames(12) = "MovesPlanType"

      ' The concrete type is found from the interface rather than named as this class, and Sort
      ' orders the result by the list above. Tasks, PlanTypeInfo and MovesPlanTypeString are not
      ' in that list.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplate)), attr).Sort(propertyNames)

    End Function
  End Class

End Namespace
