' Wraps one row of a read-only view as a business object whose nine typed properties each fetch a
' value from the base class's Getter by its schema name and cast it to the declared type.
' ContainerType ties each item to BPAParagraph94ViewList. The constructors pass their arguments
' straight to BusinessObject. The shared PropertyDescriptors function supplies data-binding
' designers with the bindable properties in schema order.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.DatabaseConstants
Imports CALNENIX.API.Core.User
Imports CALNENIX.API.Core.User.CheckAccess
Imports CALNENIX.API.DataAccess
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Data

Namespace MiscellaneousInfo

  ''' <summary>
  ''' Serializable works together with the serialization constructor below, which hands the stored
  ''' state to the base class to rebuild the object.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("BPA Paragraph 9 4 View")> _
  Public Class BPAParagraph94View
    Inherits BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View

    ''' <summary>
    ''' Builds an item with no container, row or schema, leaving all setup to the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' This builds an object that belongs to the container but has no data row behind it.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Both the owning collection and the backing row go to the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the item from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#Region " Initialization "

    ''' <summary>
    ''' Called by the runtime during deserialization; nothing beyond the base class state is
    ''' restored here.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)

    End Sub

#End Region

#Region " Business Properties and Methods "

    ''' <summary>
    ''' This ties the item to BPAParagraph94ViewList as its collection type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(BPAParagraph94ViewList)
      End Get
    End Property

#Region " OrganizationId "

    Public Overridable ReadOnly Property OrganizationId() As String Implements API.MiscellaneousInfo.IBPAParagraph94View.OrganizationId
      Get
        ' The string passed to Getter must match the schema property Name exactly, so a rename has
        ' to change both places.
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property

#End Region

#Region " OrganizationUnitId "

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements API.MiscellaneousInfo.IBPAParagraph94View.OrganizationUnitId
      Get
        ' CType on a string leaves Nothing as Nothing, so callers must handle a missing value
        ' themselves.
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property

#End Region

#Region " Publication "

    Public Overridable ReadOnly Property Publication() As String Implements API.MiscellaneousInfo.IBPAParagraph94View.Publication
      Get
        Return CType(Getter("Publication"), String)
      End Get
    End Property

#End Region

#Region " StatementDate "

    Public Overridable ReadOnly Property StatementDate() As DateTime Implements API.MiscellaneousInfo.IBPAParagraph94View.StatementDate
      Get
        ' If Getter yields Nothing, CType gives DateTime.MinValue instead of failing. A value that
        ' cannot convert, such as DBNull, raises InvalidCastException.
        Return CType(Getter("StatementDate"), DateTime)
      End Get
    End Property

#End Region

#Region " AverageAnnualPrice "

    Public Overridable ReadOnly Property AverageAnnualPrice() As Decimal Implements API.MiscellaneousInfo.IBPAParagraph94View.AverageAnnualPrice
      Get
        ' Nothing converts to 0D here, so a missing price cannot be told apart from a real zero.
        Return CType(Getter("AverageAnnualPrice"), Decimal)
      End Get
    End Property

#End Region

#Region " QualifiedNonPaid "

    Public Overridable ReadOnly Property QualifiedNonPaid() As Decimal Implements API.MiscellaneousInfo.IBPAParagraph94View.QualifiedNonPaid
      Get
        Return CType(Getter("QualifiedNonPaid"), Decimal)
      End Get
    End Property

#End Region

#Region " QualifiedPaid "

    Public Overridable ReadOnly Property QualifiedPaid() As Decimal Implements API.MiscellaneousInfo.IBPAParagraph94View.QualifiedPaid
      Get
        Return CType(Getter("QualifiedPaid"), Decimal)
      End Get
    End Property

#End Region

#Region " PostExpire "

    Public Overridable ReadOnly Property PostExpire() As Decimal Implements API.MiscellaneousInfo.IBPAParagraph94View.PostExpire
      Get
        Return CType(Getter("PostExpire"), Decimal)
      End Get
    End Property

#End Region

#Region " CirculationClaimYear "

    ''' <summary>
    ''' The year comes back as text, so any arithmetic or numeric ordering on it needs an explicit
    ''' conversion.
    ''' </summary>
    Public Overridable ReadOnly Property CirculationClaimYear() As String Implements API.MiscellaneousInfo.IBPAParagraph94View.CirculationClaimYear
      Get
        Return CType(Getter("CirculationClaimYear"), String)
      End Get
    End Property

#End Region

#End Region

#Region " Designer Properties/Parameters "

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The array bound is 8, so it holds nine entries, indexes 0 to 8, one for each schema
      ' property.
      Dim PropList(8) As String
      ' The filter holds a single attribute, so only the Bindable test applies.
      Dim Attribs(0) As Attribute
      PropList(0) = "OrganizationId"
      PropList(1) = "OrganizationUnitId"
      PropList(2) = "Publication"
      PropList(3) = "StatementDate"
      PropList(4) = "AverageAnnualPrice"
      PropList(5) = "QualifiedNonPaid"
      PropList(6) = "QualifiedPaid"
      PropList(7) = "PostExpire"
      ' Any bindable property not named here is still returned, and Sort places such leftovers
      ' after the listed names in alphabetical order.
      PropList(8) = "CirculationClaimYear"

      ' Only properties that carry Bindable(True) are returned.
      Attribs(0) = New System.ComponentModel.BindableAttribute(True)
      ' The descriptors come from the type the application registers for the interface rather than
      ' from GetType(Me). That registered type therefore decides which properties appear.
      Dim oList As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View)), Attribs)
      ' Sorting by PropList makes designers and grids show the columns in schema order rather than
      ' in alphabetical order.
      Return CType(oList.Sort(PropList), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

  End Class ' BPAParagraph94View (business object)

End Namespace
