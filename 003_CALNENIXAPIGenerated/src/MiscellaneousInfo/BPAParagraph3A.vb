' Wraps one record of BPA Paragraph 3A data as a business object whose typed properties each read
' and write a named field through the inherited Getter and Setter. Each property passes its own
' name as the key. The constructors only hand a container, a DataRow, a schema or serialization
' state on to BusinessObject, so all storage lives in the base class. ContainerType links the
' record to its BPAParagraph3As collection type. The shared PropertyDescriptors function returns
' the bindable properties of the type mapped to IBPAParagraph3A, together with a fixed name list
' used for sorting.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MiscellaneousInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace MiscellaneousInfo
  ''' <summary>BPA Paragraph 3A</summary>
  <Serializable()> _
  <Description("BPA Paragraph 3A")> _
  Public Class BPAParagraph3A
    Inherits BusinessObject
    Implements IBPAParagraph3A

    ''' <summary>
    ''' The body is empty, but VB still calls the base class's parameterless constructor before it
    ''' runs, so no container, row or schema reaches the base.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so this form differs from the two-argument constructor only in
      ' having no DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor that goes with the Serializable attribute on the
    ''' class, and it forwards the stored info and context unchanged to the base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        ' Returns the plural collection type that holds records of this kind, which is separate
        ' from the IBusinessObjectCollection instance passed to the constructors.
        Return GetType(BPAParagraph3As)
      End Get
    End Property

#Region " Code "
    Public Overridable Property OrganizationId() As String Implements IBPAParagraph3A.OrganizationId
      Get
        ' Each key string is identical to its property name and to that name's entry in SortList
        ' below, so a rename must change the property, the key and the list together for them to
        ' keep matching.
        Return Getter(Of String)("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IBPAParagraph3A.OrganizationUnitId
      Get
        Return Getter(Of String)("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property Publication() As String Implements IBPAParagraph3A.Publication
      Get
        Return Getter(Of String)("Publication")
      End Get
      Set(ByVal Value As String)
        Setter("Publication", Value)
      End Set
    End Property

    Public Overridable Property StatementDate() As DateTime Implements IBPAParagraph3A.StatementDate
      Get
        ' The type argument given to Getter matches the property's declared type (DateTime here),
        ' and every other property pairs them the same way with String, Long or Decimal.
        Return Getter(Of DateTime)("StatementDate")
      End Get
      Set(ByVal Value As DateTime)
        Setter("StatementDate", Value)
      End Set
    End Property

    Public Overridable Property IssueSeq() As Long Implements IBPAParagraph3A.IssueSeq
      Get
        Return Getter(Of Long)("IssueSeq")
      End Get
      Set(ByVal Value As Long)
        ' Setter receives the value as passed, because this class does no range or null checking
        ' of its own on any property.
        Setter("IssueSeq", Value)
      End Set
    End Property
#End Region

#Region " Helper Description Properties "
    Public Overridable Property PrimaryCodeDescription() As String Implements IBPAParagraph3A.PrimaryCodeDescription
      Get
        Return Getter(Of String)("PrimaryCodeDescription")
      End Get
      Set(ByVal Value As String)
        Setter("PrimaryCodeDescription", Value)
      End Set
    End Property


    Public Overridable Property IssueDate() As DateTime Implements IBPAParagraph3A.IssueDate
      Get
        Return Getter(Of DateTime)("IssueDate")
      End Get
      Set(ByVal Value As DateTime)
        Setter("IssueDate", Value)
      End Set
    End Property


    Public Overridable Property PrimaryDescription() As String Implements IBPAParagraph3A.PrimaryDescription
      Get
        Return Getter(Of String)("PrimaryDescription")
      End Get
      Set(ByVal Value As String)
        Setter("PrimaryDescription", Value)
      End Set
    End Property


    Public Overridable Property SecondaryCodeDescription() As String Implements IBPAParagraph3A.SecondaryCodeDescription
      Get
        Return Getter(Of String)("SecondaryCodeDescription")
      End Get
      Set(ByVal Value As String)
        Setter("SecondaryCodeDescription", Value)
      End Set
    End Property


    Public Overridable Property SecondaryDescription() As String Implements IBPAParagraph3A.SecondaryDescription
      Get
        Return Getter(Of String)("SecondaryDescription")
      End Get
      Set(ByVal Value As String)
        Setter("SecondaryDescription", Value)
      End Set
    End Property

#End Region

#Region " Miscellaneous "
    Public Overridable Property JobId() As Long Implements IBPAParagraph3A.JobId
      Get
        Return Getter(Of Long)("JobId")
      End Get
      Set(ByVal Value As Long)
        Setter("JobId", Value)
      End Set
    End Property


    Public Overridable Property TotalQualified() As Decimal Implements IBPAParagraph3A.TotalQualified
      Get
        Return Getter(Of Decimal)("TotalQualified")
      End Get
      Set(ByVal Value As Decimal)
        Setter("TotalQualified", Value)
      End Set
    End Property


    Public Overridable Property PercentTotalQualified() As Decimal Implements IBPAParagraph3A.PercentTotalQualified
      Get
        ' Nothing in this class derives this percentage from TotalQualified or the other amounts,
        ' so each of these decimals is set on its own through Setter.
        Return Getter(Of Decimal)("PercentTotalQualified")
      End Get
      Set(ByVal Value As Decimal)
        Setter("PercentTotalQualified", Value)
      End Set
    End Property


    Public Overridable Property QualifiedNonPaid() As Decimal Implements IBPAParagraph3A.QualifiedNonPaid
      Get
        Return Getter(Of Decimal)("QualifiedNonPaid")
      End Get
      Set(ByVal Value As Decimal)
        Setter("QualifiedNonPaid", Value)
      End Set
    End Property


    Public Overridable Property QualifiedPaid() As Decimal Implements IBPAParagraph3A.QualifiedPaid
      Get
        Return Getter(Of Decimal)("QualifiedPaid")
      End Get
      Set(ByVal Value As Decimal)
        Setter("QualifiedPaid", Value)
      End Set
    End Property

#End Region

#Region " Standard Properties "
    ''' <summary>
    ''' The five standard properties from AddedBy through ConcurrencyId have getters only, so this
    ''' class gives callers no way to assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IBPAParagraph3A.AddedBy
      Get
        Return Getter(Of String)("AddedBy")
      End Get
    End Property


    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IBPAParagraph3A.AddedOn
      Get
        Return Getter(Of DateTime)("AddedOn")
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedBy() As String Implements IBPAParagraph3A.ChangedBy
      Get
        Return Getter(Of String)("ChangedBy")
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IBPAParagraph3A.ChangedOn
      Get
        Return Getter(Of DateTime)("ChangedOn")
      End Get
    End Property


    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IBPAParagraph3A.ConcurrencyId
      Get
        Return Getter(Of Long)("ConcurrencyId")
      End Get
    End Property

#End Region

#Region " Property Sort Helper "

    ''' <summary>
    ''' Because it is Shared, it is called on the type rather than on an instance, and Shadows hides
    ''' any inherited member of the same name instead of overriding it.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Names all twenty data properties in the same order they are declared, from the code fields
      ' through the descriptions and amounts to the standard properties.
      Dim SortList() As String = {"OrganizationId", "OrganizationUnitId", "Publication", "StatementDate", "IssueSeq", "PrimaryCodeDescription", "IssueDate", "PrimaryDescription", "SecondaryCodeDescription", "SecondaryDescription", "JobId", "TotalQualified", "PercentTotalQualified", "QualifiedNonPaid", "QualifiedPaid", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
      ' Resolves the API type mapped to IBPAParagraph3A, asks the type cache for its properties
      ' marked BindableAttribute(True), and hands that result with SortList to Sort.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBPAParagraph3A)), {New BindableAttribute(True)}).Sort(SortList)
    End Function

#End Region

  End Class
End Namespace
