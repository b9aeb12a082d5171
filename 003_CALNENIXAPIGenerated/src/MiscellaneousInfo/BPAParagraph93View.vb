' Exposes one row of the BPA_PARAGRAPH_9_3_VW view as typed, read-only properties. Each getter
' fetches its value by name through the inherited Getter and casts it to the declared type. The
' names it uses are the same Name values that BPAParagraph93ViewList.InitializeSchema maps to view
' columns. ContainerType ties the item to that list class, and the shared PropertyDescriptors
' supplies the item's bindable properties in a fixed order.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo

''' <summary>
''' BPA Paragraph 9 3 View
''' </summary>
<Serializable()> _
<Description("BPA Paragraph 9 3 View")> _
Public Class BPAParagraph93View
  Inherits BusinessObject
  Implements IBPAParagraph93View

  Public Sub New()

  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passing Nothing through CType to DataRow selects the base overload that takes a container
    ' and a row, so the base receives a null row.
    MyBase.New(Container, CType(Nothing, DataRow))
  End Sub
  
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      ' Names the collection type this item belongs to, so code holding only the item can reach
      ' its list class.
      Return GetType(BPAParagraph93ViewList)
    End Get
  End Property


  ' Define all the properties
  Public Overridable ReadOnly Property OrganizationId() As String Implements IBPAParagraph93View.OrganizationId
    Get
      Return CType(Getter("OrganizationId"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IBPAParagraph93View.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property Publication() As String Implements IBPAParagraph93View.Publication
    Get
      Return CType(Getter("Publication"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property StatementDate() As DateTime Implements IBPAParagraph93View.StatementDate
    Get
      ' If Getter yields Nothing, CType gives DateTime's default value (MinValue) rather than
      ' Nothing; the Decimal properties below likewise give 0 in that case.
      Return CType(Getter("StatementDate"), DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property AverageAnnualPrice() As Decimal Implements IBPAParagraph93View.AverageAnnualPrice
    Get
      Return CType(Getter("AverageAnnualPrice"), Decimal)
    End Get
  End Property

  Public Overridable ReadOnly Property QualifiedNonPaid() As Decimal Implements IBPAParagraph93View.QualifiedNonPaid
    Get
      Return CType(Getter("QualifiedNonPaid"), Decimal)
    End Get
  End Property

  Public Overridable ReadOnly Property QualifiedPaid() As Decimal Implements IBPAParagraph93View.QualifiedPaid
    Get
      Return CType(Getter("QualifiedPaid"), Decimal)
    End Get
  End Property

  Public Overridable ReadOnly Property PostExpire() As Decimal Implements IBPAParagraph93View.PostExpire
    Get
      Return CType(Getter("PostExpire"), Decimal)
    End Get
  End Property

  Public Overridable ReadOnly Property CirculationClaimYear() As String Implements IBPAParagraph93View.CirculationClaimYear
    Get
      Return CType(Getter("CirculationClaimYear"), String)
    End Get
  End Property

  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
     
    Dim attributes(0) As Attribute
    ' VB array bounds are upper indexes, so attributes holds one element and properties holds
    ' nine, one per property of the view.
    Dim properties(8) As String

    properties(0) = "OrganizationId"
    properties(1) = "OrganizationUnitId"
    properties(2) = "Publication"
    properties(3) = "StatementDate"
    properties(4) = "AverageAnnualPrice"
    properties(5) = "QualifiedNonPaid"
    properties(6) = "QualifiedPaid"
    properties(7) = "PostExpire"
    properties(8) = "CirculationClaimYear"
    attributes(0) = New BindableAttribute(True)
    ' The concrete type is resolved from the interface and its descriptors are requested along
    ' with Bindable(True). Sort(properties) then places the named descriptors first, in the order
    ' listed above, rather than alphabetically.
    Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IBPAParagraph93View)), attributes).Sort(properties)

  End Function

End Class

End Namespace
