' Represents one row that links a moves plan type to a product type code, reading and writing each
' value by field name through the inherited Getter and Setter. The constructors pass container,
' row, schema or serialization data on to BusinessObject. ContainerType points at
' FundRaisingMovesPlanTypeGiftTypes, whose schema defines the columns and the four-part key behind
' these names. Unlike the template class, MovesPlanType here is a plain string, while
' ProductTypeCode is the code object that has a string view. PropertyDescriptors returns the
' bindable properties in a fixed order.
Option Strict Off

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

  <Serializable()> <Description("Fund Raising Moves Plan Type Gift Type")> _
  Public Class FundRaisingMovesPlanTypeGiftType
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passing Nothing as the row creates a record in Container that has no existing DataRow
      ' behind it.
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
        Return GetType(FundRaisingMovesPlanTypeGiftTypes)
      End Get
    End Property

    Public Overridable Overloads Property OrganizationId As System.String Implements IFundRaisingMovesPlanTypeGiftType.OrganizationId
      Get
        Return DirectCast(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Overloads Property OrganizationUnitId As System.String Implements IFundRaisingMovesPlanTypeGiftType.OrganizationUnitId
      Get
        Return DirectCast(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    ''' This is a plain string, not a code object, so it has no string twin, and its schema entry in
    ''' the collection allows at most 24 characters.
    ''' </summary>
    Public Overridable Overloads Property MovesPlanType As System.String Implements IFundRaisingMovesPlanTypeGiftType.MovesPlanType
      Get
        Return DirectCast(Getter("MovesPlanType"), String)
      End Get
      Set(ByVal Value As System.String)
        Setter("MovesPlanType", Value)
      End Set
    End Property

    Public Overridable Overloads Property ProductTypeCode As CALNENIX.API.Core.ICode Implements IFundRaisingMovesPlanTypeGiftType.ProductTypeCode
      Get
        Return DirectCast(Getter("ProductTypeCode"), Global.CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("ProductTypeCode", Value)
      End Set
    End Property

    Public Overloads Property ProductTypeCodeString As System.String Implements IFundRaisingMovesPlanTypeGiftType.ProductTypeCodeString
      Get
        ' Passing True asks Getter for the ProductTypeCode field in the form that is cast to
        ' String here, rather than the code object.
        Return DirectCast(Getter("ProductTypeCode", True), String)
      End Get
      Set(ByVal Value As System.String)
        ' Looks the value up through the List of the current ProductTypeCode and converts it with
        ' ToCodeObject, so a code object must already be assigned before this setter can be used.
        Me.ProductTypeCode = Me.ProductTypeCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable ReadOnly Property AddedBy As System.String Implements IFundRaisingMovesPlanTypeGiftType.AddedBy
      Get
        Return DirectCast(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IFundRaisingMovesPlanTypeGiftType.AddedOn
      Get
        Return DirectCast(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As System.String Implements IFundRaisingMovesPlanTypeGiftType.ChangedBy
      Get
        Return DirectCast(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IFundRaisingMovesPlanTypeGiftType.ChangedOn
      Get
        Return DirectCast(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements IFundRaisingMovesPlanTypeGiftType.ConcurrencyId
      Get
        Return DirectCast(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' An upper bound of 8 gives nine slots for the nine names below, and ProductTypeCodeString
      ' is not among them.
      Dim propertyNames(8) As String

      Dim attr(0) As Attribute
      attr(0) = New BindableAttribute(True)

      propertyNames(0) = "OrganizationId"
      propertyNames(1) = "OrganizationUnitId"
      propertyNames(2) = "MovesPlanType"
      propertyNames(3) = "ProductTypeCode"
      propertyNames(4) = "AddedBy"
      propertyNames(5) = "AddedOn"
      propertyNames(6) = "ChangedBy"
      propertyNames(7) = "ChangedOn"
      propertyNames(8) = "ConcurrencyId"

      ' Sort arranges the bindable properties of the concrete type, found from the interface, in
      ' the order given by propertyNames.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType)), attr).Sort(propertyNames)

    End Function
  End Class

End Namespace
