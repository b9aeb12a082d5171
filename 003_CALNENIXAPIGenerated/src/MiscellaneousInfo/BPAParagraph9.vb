' Defines a business object for one row of BPA Paragraph 9 data. Each column is a typed property
' that reads and writes through the base class's Getter and Setter, keyed by a property-name
' string. The constructors only forward to BusinessObject, which holds the values, the container
' link and serialization. ContainerType ties each instance to the BPAParagraph9S collection type.
' The shared PropertyDescriptors gives binding code a fixed order for the properties picked by a
' Bindable(True) filter.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

  <Serializable()> _
  <Description("BPA Paragraph 9")> _
  Public Class BPAParagraph9
    Inherits [BusinessObject]
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9

#Region " Constructors "

    ''' <summary>
    ''' Every constructor only forwards to BusinessObject. The overloads cover a bare object, one
    ''' owned by a collection, one loaded from a DataRow of that collection, and one built from a
    ''' schema.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor, which the runtime calls to rebuild the object. It
    ''' hands info and context to the base class so the stored state can be restored there.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      MyBase.New(info, context)

    End Sub

#End Region

#Region " Public Structures "

#End Region

#Region " Events "

#End Region

#Region " Properties "

    '''<summary>
    ''' Return the type of the parent container for this object.
    '''</summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Returns the BPAParagraph9S collection class rather than an instance, so it is the same
        ' for every object of this type.
        Return GetType(BPAParagraph9S)
      End Get
    End Property


    ''' <summary>
    ''' The string passed to Getter and Setter is the key for the stored value. Renaming the
    ''' property without changing that string leaves it reading and writing the old key.
    ''' </summary>
    <Search(SearchTypes.Index, 0)> _
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 1)> _
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 2)> _
    Public Overridable Property Publication() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.Publication
      Get
        Return CType(Getter("Publication"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Publication", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 3)> _
    Public Overridable Property StatementDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.StatementDate
      Get
        ' If Getter returns Nothing, CType yields Date's default value instead of Nothing, so an
        ' unset date cannot be told apart from that default here.
        Return CType(Getter("StatementDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("StatementDate", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 4)> _
    Public Overridable Property CirculationClaimYear() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.CirculationClaimYear
      Get
        Return CType(Getter("CirculationClaimYear"), String)
      End Get
      Set(ByVal Value As String)
        Setter("CirculationClaimYear", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 5)> _
    Public Overridable Property AuditAgencyCode() As ICode Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.AuditAgencyCode
      Get
        ' Holds a code object rather than text; AuditAgencyCodeString below is the text view of
        ' this same stored value.
        Return CType(Getter("AuditAgencyCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("AuditAgencyCode", Value)
      End Set
    End Property

    <Browsable(False)> _
    Public Property AuditAgencyCodeString() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.AuditAgencyCodeString
      Get
        ' Passing True to Getter gives a value cast to String, the text form of the code.
        ' Browsable(False) hides this property from designers so only AuditAgencyCode is shown
        ' there.
        Return CType(Getter("AuditAgencyCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Looks the text up through the List of the code object currently held, converts the match
        ' with ToCodeObject, and stores it through AuditAgencyCode's setter. Both properties
        ' therefore share the one stored value.
        AuditAgencyCode = AuditAgencyCode.List(Value).ToCodeObject
      End Set
    End Property


    <Search(SearchTypes.Index, 6)> _
    Public Overridable Property IssueDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.IssueDate
      Get
        Return CType(Getter("IssueDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("IssueDate", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 7)> _
    Public Overridable Property IssueSeq() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.IssueSeq
      Get
        ' A Nothing from Getter converts to 0 through CType, so an unset sequence reads the same
        ' as zero.
        Return CType(Getter("IssueSeq"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("IssueSeq", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 8)> _
    Public Overridable Property QualifiedNonPaid() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.QualifiedNonPaid
      Get
        Return CType(Getter("QualifiedNonPaid"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("QualifiedNonPaid", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 8)> _
    Public Overridable Property QualifiedPaid() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.QualifiedPaid
      Get
        Return CType(Getter("QualifiedPaid"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("QualifiedPaid", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 8)> _
    Public Overridable Property PostExpire() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.PostExpire
      Get
        Return CType(Getter("PostExpire"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("PostExpire", Value)
      End Set
    End Property


    <Search(SearchTypes.Index, 9)> _
    Public Overridable Property AverageAnnualPrice() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.AverageAnnualPrice
      Get
        Return CType(Getter("AverageAnnualPrice"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("AverageAnnualPrice", Value)
      End Set
    End Property

    <Search(SearchTypes.Index, 10)> _
    Public Overridable Property JobId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.JobId
      Get
        Return CType(Getter("JobId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("JobId", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties have no setter, so this class offers no way to change
    ''' them. Their values come only through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph9.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region

#Region " Methods "

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Builds the ordered descriptor set for binding. It resolves the concrete type for
    ''' IBPAParagraph9, takes its properties with a Bindable(True) filter, and calls Sort. Sort
    ''' places the names listed here first, in this order, and puts any other descriptors after them
    ''' alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' An upper bound of 17 gives 18 slots, one per name below. A new property needs the bound
      ' raised and its name added; otherwise it sorts after all listed names.
      Dim propertyList(17) As String
      Dim attributes As System.Attribute() = New System.Attribute(0) {New BindableAttribute(True)}
      propertyList(0) = "OrganizationId"
      propertyList(1) = "OrganizationUnitId"
      propertyList(2) = "Publication"
      propertyList(3) = "StatementDate"
      propertyList(4) = "CirculationClaimYear"
      propertyList(5) = "AuditAgencyCode"
      propertyList(6) = "IssueDate"
      propertyList(7) = "IssueSeq"
      propertyList(8) = "QualifiedNonPaid"
      propertyList(9) = "QualifiedPaid"
      propertyList(10) = "PostExpire"
      propertyList(11) = "AverageAnnualPrice"
      propertyList(12) = "JobId"
      propertyList(13) = "AddedBy"
      propertyList(14) = "AddedOn"
      propertyList(15) = "ChangedBy"
      propertyList(16) = "ChangedOn"
      propertyList(17) = "ConcurrencyId"

      Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph9)), attributes).Sort(propertyList)

    End Function

#End Region
  End Class

End Namespace
