' Exposes one read-only subscription audit record as typed properties over a base business object.
' Each property reads its value through the inherited Getter by a string key and casts it to the
' declared type. The constructors only forward to the base, so the record's data comes from the
' container, DataRow, schema or serialization stream passed in. The shared PropertyDescriptors
' method returns the bindable properties of the API type registered for ISubscriptionAuditView,
' sorted into a fixed display order. Each key string must match the property name everywhere it
' appears, including that order list.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
  ''' <inheritdoc cref="ISubscriptionAuditView"/>
  <Serializable()>
  <Description("Subscription Audit View")>
  Public Class SubscriptionAuditView
    Inherits BusinessObject
    Implements ISubscriptionAuditView

#Region " Framework Members "
    ''' <inheritdoc/>
    Public Sub New()
      ' Parameterless form used when the object is created without a container or row.
      MyBase.New()
    End Sub

    ''' <inheritdoc/>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing for the row attaches the object to its collection with no backing data
      ' yet.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <inheritdoc/>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Row-backed form: the Getter calls below read their values from this row through the base
      ' object.
      MyBase.New(Container, Row)
    End Sub

    ''' <inheritdoc/>
    Public Sub New(ByVal Schema As ISchema)
      ' Builds the object against an explicit schema rather than one found through a container.
      MyBase.New(Schema)
    End Sub

    ''' <inheritdoc/>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization entry point required by the Serializable attribute; all state restoration
      ' is left to the base class.
      MyBase.New(info, context)
    End Sub

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Reports the list class, not the list interface, as the collection type that holds these
        ' items.
        Return GetType(SubscriptionAuditViewList)
      End Get
    End Property
#End Region

#Region " Business Methods "
    ''' <inheritdoc/>
    Public Overridable ReadOnly Property MasterCustomerId As String Implements ISubscriptionAuditView.MasterCustomerId
      Get
        ' Getter returns an Object looked up by property name, and CType converts it; a stored
        ' value that cannot convert raises InvalidCastException at read time.
        Return CType(Getter("MasterCustomerId"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property SubCustomerId As Integer Implements ISubscriptionAuditView.SubCustomerId
      Get
        ' For value types, CType turns a Nothing result into the default, so a missing value reads
        ' as 0 here rather than failing.
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Publication As String Implements ISubscriptionAuditView.Publication
      Get
        Return CType(Getter("Publication"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property AuditedIssueNumber As String Implements ISubscriptionAuditView.AuditedIssueNumber
      Get
        Return CType(Getter("AuditedIssueNumber"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property AuditedIssueDate As Date Implements ISubscriptionAuditView.AuditedIssueDate
      Get
        ' A Nothing value becomes the default Date, 1 January of year 1, which callers may need to
        ' treat as no date.
        Return CType(Getter("AuditedIssueDate"), Date)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property CustomerType As String Implements ISubscriptionAuditView.CustomerType
      Get
        Return CType(Getter("CustomerType"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property CustomerName As String Implements ISubscriptionAuditView.CustomerName
      Get
        Return CType(Getter("CustomerName"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property JobTitle As String Implements ISubscriptionAuditView.JobTitle
      Get
        Return CType(Getter("JobTitle"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Address1 As String Implements ISubscriptionAuditView.Address1
      Get
        Return CType(Getter("Address1"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Address2 As String Implements ISubscriptionAuditView.Address2
      Get
        Return CType(Getter("Address2"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Address3 As String Implements ISubscriptionAuditView.Address3
      Get
        Return CType(Getter("Address3"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Address4 As String Implements ISubscriptionAuditView.Address4
      Get
        Return CType(Getter("Address4"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property City As String Implements ISubscriptionAuditView.City
      Get
        Return CType(Getter("City"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property State As String Implements ISubscriptionAuditView.State
      Get
        Return CType(Getter("State"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Zip As String Implements ISubscriptionAuditView.Zip
      Get
        Return CType(Getter("Zip"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Country As String Implements ISubscriptionAuditView.Country
      Get
        Return CType(Getter("Country"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderNumber As String Implements ISubscriptionAuditView.OrderNumber
      Get
        Return CType(Getter("OrderNumber"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderStartIssueDate As Date Implements ISubscriptionAuditView.OrderStartIssueDate
      Get
        Return CType(Getter("OrderStartIssueDate"), Date)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderEndIssueDate As Date Implements ISubscriptionAuditView.OrderEndIssueDate
      Get
        Return CType(Getter("OrderEndIssueDate"), Date)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements ISubscriptionAuditView.OrderLineNumber
      Get
        ' Held as Decimal although it is a line number, so any non-integral stored value comes
        ' back unchanged.
        Return CType(Getter("OrderLineNumber"), Decimal)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property SubscriptionLength As Decimal Implements ISubscriptionAuditView.SubscriptionLength
      Get
        Return CType(Getter("SubscriptionLength"), Decimal)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderStartIssueNumber As String Implements ISubscriptionAuditView.OrderStartIssueNumber
      Get
        Return CType(Getter("OrderStartIssueNumber"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderEndIssueNumber As String Implements ISubscriptionAuditView.OrderEndIssueNumber
      Get
        Return CType(Getter("OrderEndIssueNumber"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property NoOfIssues As String Implements ISubscriptionAuditView.NoOfIssues
      Get
        ' Kept as String even though it names a count, so callers must parse it before doing
        ' arithmetic.
        Return CType(Getter("NoOfIssues"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Copies As String Implements ISubscriptionAuditView.Copies
      Get
        Return CType(Getter("Copies"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property OrderPrice As String Implements ISubscriptionAuditView.OrderPrice
      Get
        Return CType(Getter("OrderPrice"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property QualificationStatus As String Implements ISubscriptionAuditView.QualificationStatus
      Get
        Return CType(Getter("QualificationStatus"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property QualificationType As String Implements ISubscriptionAuditView.QualificationType
      Get
        Return CType(Getter("QualificationType"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property QualificationDate As Date Implements ISubscriptionAuditView.QualificationDate
      Get
        Return CType(Getter("QualificationDate"), Date)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Subqualmeth As String Implements ISubscriptionAuditView.Subqualmeth
      Get
        Return CType(Getter("Subqualmeth"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Subindustry As String Implements ISubscriptionAuditView.Subindustry
      Get
        Return CType(Getter("Subindustry"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Subjobfun As String Implements ISubscriptionAuditView.Subjobfun
      Get
        Return CType(Getter("Subjobfun"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Sunjobtitle As String Implements ISubscriptionAuditView.Sunjobtitle
      Get
        ' The key is spelled exactly as the property is named; renaming either side breaks the
        ' lookup and the matching entry in the sort list.
        Return CType(Getter("Sunjobtitle"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Subsiccode As String Implements ISubscriptionAuditView.Subsiccode
      Get
        Return CType(Getter("Subsiccode"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property Subcompsize As String Implements ISubscriptionAuditView.Subcompsize
      Get
        Return CType(Getter("Subcompsize"), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property PaidFlag As Boolean Implements ISubscriptionAuditView.PaidFlag
      Get
        ' A Nothing value reads as False, so an absent flag cannot be told apart from an explicit
        ' unpaid value.
        Return CType(Getter("PaidFlag"), Boolean)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property AddressAnalysisCode As ICode Implements ISubscriptionAuditView.AddressAnalysisCode
      Get
        ' Returns the code object itself; the string form comes from the next property, which uses
        ' the same key.
        Return CType(Getter("AddressAnalysisCode"), ICode)
      End Get
    End Property

    ''' <inheritdoc/>
    Public ReadOnly Property AddressAnalysisCodeString As String Implements ISubscriptionAuditView.AddressAnalysisCodeString
      Get
        ' Same AddressAnalysisCode key, but the second Getter argument True yields a value cast to
        ' String instead of ICode. This property is not Overridable, unlike its neighbours.
        Return CType(Getter("AddressAnalysisCode", True), String)
      End Get
    End Property

    ''' <inheritdoc/>
    Public Overridable ReadOnly Property ProcessDate As Date Implements ISubscriptionAuditView.ProcessDate
      Get
        ' Last property in the class, and also the last entry in the descriptor order list below.
        Return CType(Getter("ProcessDate"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Returns the property descriptors for this object
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' VB array bounds are inclusive, so (37) gives 38 slots, indices 0 to 37, one per name
      ' assigned below; adding a property means raising this bound.
      Dim sProperties(37) As String
      ' One-element array holding the attribute used to filter which properties are returned.
      Dim oAttributes(0) As System.Attribute
      Dim oProperties As PropertyDescriptorCollection

      ' Array order sets the display order: Sort puts these names first, in exactly this sequence.
      sProperties(0) = "MasterCustomerId"
      sProperties(1) = "SubCustomerId"
      sProperties(2) = "Publication"
      sProperties(3) = "AuditedIssueNumber"
      sProperties(4) = "AuditedIssueDate"
      sProperties(5) = "CustomerType"
      sProperties(6) = "CustomerName"
      sProperties(7) = "JobTitle"
      sProperties(8) = "Address1"
      sProperties(9) = "Address2"
      sProperties(10) = "Address3"
      sProperties(11) = "Address4"
      sProperties(12) = "City"
      sProperties(13) = "State"
      sProperties(14) = "Zip"
      sProperties(15) = "Country"
      sProperties(16) = "OrderNumber"
      sProperties(17) = "OrderStartIssueDate"
      sProperties(18) = "OrderEndIssueDate"
      sProperties(19) = "OrderLineNumber"
      sProperties(20) = "SubscriptionLength"
      sProperties(21) = "OrderStartIssueNumber"
      sProperties(22) = "OrderEndIssueNumber"
      sProperties(23) = "NoOfIssues"
      sProperties(24) = "Copies"
      sProperties(25) = "OrderPrice"
      sProperties(26) = "QualificationStatus"
      sProperties(27) = "QualificationType"
      sProperties(28) = "QualificationDate"
      sProperties(29) = "Subqualmeth"
      sProperties(30) = "Subindustry"
      sProperties(31) = "Subjobfun"
      sProperties(32) = "Sunjobtitle"
      sProperties(33) = "Subsiccode"
      sProperties(34) = "Subcompsize"
      sProperties(35) = "PaidFlag"
      sProperties(36) = "AddressAnalysisCode"
      ' Fills the final slot, index 37; an assignment past it would throw
      ' IndexOutOfRangeException.
      sProperties(37) = "ProcessDate"

      ' BindableAttribute(True) is the filter passed to the type cache lookup on the next line.
      oAttributes(0) = New BindableAttribute(True)
      ' Looks up the concrete API type registered for the interface, which may differ from this
      ' class, and reads its properties through the cache.
      oProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISubscriptionAuditView)), oAttributes)
      ' PropertyDescriptorCollection.Sort returns a new collection with the listed names first in
      ' array order and any other properties, such as AddressAnalysisCodeString if present, after
      ' them alphabetically.
      Return oProperties.Sort(sProperties)
    End Function

#End Region

  End Class
End Namespace
