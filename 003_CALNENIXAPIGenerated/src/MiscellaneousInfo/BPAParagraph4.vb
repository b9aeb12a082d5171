' Represents one record with organization, publication, issue, region and qualified-circulation
' figures as a business object whose values live in the base class. Each property passes its
' column name to the inherited Getter or Setter and casts the Object result to the declared type,
' so the same name string must be used on both sides. The audit and concurrency fields only have
' getters. The AuditRegionBreakCode pair offers the same field both as an ICode object and as
' text. PropertyDescriptors gives data binding the bindable properties of the type registered for
' IBPAParagraph4, in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace MiscellaneousInfo

<Serializable(), Description("BPA Paragraph 4")>
Public Class BPAParagraph4
  Inherits BusinessObject
  Implements IBPAParagraph4

  ''' <summary>
  ''' Parameterless constructor; the base class sets up its own default state.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Attaches the object to a collection with no row; Nothing is passed for the row.
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Wraps an existing DataRow that belongs to the given collection.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that goes with the Serializable attribute; the base class restores
  ''' the stored state from info.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      ' The collection type for this object is BPAParagraph4S.
      Return GetType(BPAParagraph4S)
    End Get
  End Property

  Public Overridable Property OrganizationId() As String Implements IBPAParagraph4.OrganizationId
    Get
      ' Getter returns Object; CType turns Nothing into a Nothing string, and a value of any other
      ' type that cannot convert throws InvalidCastException.
      Return CType(Getter("OrganizationId"), String)
    End Get

    Set(ByVal Value As String)

      ' The name string must match the one the getter reads, or the value is written to a
      ' different field.
      Setter("OrganizationId", Value)
    End Set
  End Property


  Public Overridable Property OrganizationUnitId() As String Implements IBPAParagraph4.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"), String)
    End Get

    Set(ByVal Value As String)

      Setter("OrganizationUnitId", Value)
    End Set
  End Property


  Public Overridable Property Publication() As String Implements IBPAParagraph4.Publication
    Get
      Return CType(Getter("Publication"), String)
    End Get

    Set(ByVal Value As String)

      Setter("Publication", Value)
    End Set
  End Property


  Public Overridable Property StatementDate() As Date Implements IBPAParagraph4.StatementDate
    Get
      ' For value types CType(Nothing, Date) gives Date.MinValue, so a field with no value reads
      ' as 1/1/0001 and not as an error.
      Return CType(Getter("StatementDate"), Date)
    End Get

    Set(ByVal Value As Date)

      Setter("StatementDate", Value)
    End Set
  End Property


  Public Overridable Property IssueSeq() As Long Implements IBPAParagraph4.IssueSeq
    Get
      ' A missing value reads as 0, the same as CType(Nothing, Long).
      Return CType(Getter("IssueSeq"), Long)
    End Get

    Set(ByVal Value As Long)

      Setter("IssueSeq", Value)
    End Set
  End Property


  Public Overridable Property JobId() As Long Implements IBPAParagraph4.JobId
    Get
      Return CType(Getter("JobId"), Long)
    End Get

    Set(ByVal Value As Long)

      Setter("JobId", Value)
    End Set
  End Property


  Public Overridable Property RowNumber() As Decimal Implements IBPAParagraph4.RowNumber
    Get
      ' RowNumber is Decimal even though it holds a row number, so callers comparing it with
      ' integers depend on implicit widening.
      Return CType(Getter("RowNumber"), Decimal)
    End Get

    Set(ByVal Value As Decimal)

      Setter("RowNumber", Value)
    End Set
  End Property


  Public Overridable Property IssueDate() As Date Implements IBPAParagraph4.IssueDate
    Get
      Return CType(Getter("IssueDate"), Date)
    End Get

    Set(ByVal Value As Date)

      Setter("IssueDate", Value)
    End Set
  End Property


  Public Overridable Property QualifiedPaid() As Decimal Implements IBPAParagraph4.QualifiedPaid
    Get
      Return CType(Getter("QualifiedPaid"), Decimal)
    End Get

    Set(ByVal Value As Decimal)

      Setter("QualifiedPaid", Value)
    End Set
  End Property


  Public Overridable Property RegionSubCodeDescription() As String Implements IBPAParagraph4.RegionSubCodeDescription
    Get
      Return CType(Getter("RegionSubCodeDescription"), String)
    End Get

    Set(ByVal Value As String)

      Setter("RegionSubCodeDescription", Value)
    End Set
  End Property


  Public Overridable Property QualifiedNonPaid() As Decimal Implements IBPAParagraph4.QualifiedNonPaid
    Get
      Return CType(Getter("QualifiedNonPaid"), Decimal)
    End Get

    Set(ByVal Value As Decimal)

      Setter("QualifiedNonPaid", Value)
    End Set
  End Property


  Public Overridable Property TotalQualified() As Decimal Implements IBPAParagraph4.TotalQualified
    Get
      Return CType(Getter("TotalQualified"), Decimal)
    End Get

    Set(ByVal Value As Decimal)

      Setter("TotalQualified", Value)
    End Set
  End Property


  Public Overridable Property SingleCopy() As Decimal Implements IBPAParagraph4.SingleCopy
    Get
      Return CType(Getter("SingleCopy"), Decimal)
    End Get

    Set(ByVal Value As Decimal)

      Setter("SingleCopy", Value)
    End Set
  End Property


  Public Overridable Property RegionCodeDescription() As String Implements IBPAParagraph4.RegionCodeDescription
    Get
      Return CType(Getter("RegionCodeDescription"), String)
    End Get

    Set(ByVal Value As String)

      Setter("RegionCodeDescription", Value)
    End Set
  End Property


  Public Overridable Property AuditRegionBreakCode() As ICode Implements IBPAParagraph4.AuditRegionBreakCode
    Get
      ' Holds the code as an ICode object; AuditRegionBreakCodeString below reads and writes the
      ' same field.
      Return CType(Getter("AuditRegionBreakCode"), ICode)
    End Get

    Set(ByVal Value As ICode)

      Setter("AuditRegionBreakCode", Value)
    End Set
  End Property


  Public Property AuditRegionBreakCodeString() As String Implements IBPAParagraph4.AuditRegionBreakCodeString
    Get
      ' Reads the same field through the Getter overload with True and casts the result to String.
      Return CType(Getter("AuditRegionBreakCode", True), String)
    End Get

    Set(ByVal Value As String)

      ' Looks up Value through List on the current code, converts the match with ToCodeObject, and
      ' assigns it through the ICode property, so both properties stay tied to one stored field.
      AuditRegionBreakCode = AuditRegionBreakCode.List(Value).ToCodeObject()
    End Set
  End Property


  ''' <summary>
  ''' Audit fields such as this one have no setter here, so the class only reads them.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IBPAParagraph4.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property


  Public Overridable ReadOnly Property AddedOn() As Date Implements IBPAParagraph4.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property


  Public Overridable ReadOnly Property ChangedBy() As String Implements IBPAParagraph4.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property


  Public Overridable ReadOnly Property ChangedOn() As Date Implements IBPAParagraph4.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), Date)
    End Get
  End Property


  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IBPAParagraph4.ConcurrencyId
    Get
      ' Only a getter is exposed; the value is read as Long, and a missing value reads as 0.
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property


  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    ' New String(19) sets an upper bound of 19, which is 20 names. AuditRegionBreakCodeString is
    ' not listed.
    Dim columns() As String = New String(19) {"OrganizationId", "OrganizationUnitId", "Publication", "StatementDate",
                                               "IssueSeq", "JobId", "RowNumber", "IssueDate",
                                               "QualifiedPaid", "RegionSubCodeDescription", "QualifiedNonPaid",
                                               "TotalQualified", "SingleCopy", "RegionCodeDescription", "AuditRegionBreakCode", "AddedBy", "AddedOn",
                                               "ChangedBy", "ChangedOn", "ConcurrencyId"}
    Dim attributes(0) As System.Attribute, col As PropertyDescriptorCollection

    ' Passes a BindableAttribute(True) to the property lookup as its attribute filter.
    attributes(0) = New BindableAttribute(True)

    ' Reads the properties of the type the application maps to IBPAParagraph4 rather than of
    ' BPAParagraph4 itself.
    col = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBPAParagraph4)), attributes)
    ' PropertyDescriptorCollection.Sort puts the named properties first in array order and the
    ' rest alphabetically after them. For example, OrganizationId comes first and ConcurrencyId is
    ' twentieth.
    Return col.Sort(columns)
  End Function

End Class
End Namespace
