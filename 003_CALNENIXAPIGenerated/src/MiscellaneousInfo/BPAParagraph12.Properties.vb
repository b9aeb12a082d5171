' Defines a business object whose values all live in the base BusinessObject's store and are
' reached by name: each property's getter calls Getter, and each writable property's setter calls
' Setter, with the property's own name as the key. Twenty-four properties can be read and written,
' while the five audit and concurrency properties at the end can only be read. PropertyDescriptors
' lists the same 29 names to fix the order of the bindable descriptors it returns, so a key, a
' property and its list entry must stay in step. ContainerType ties each instance to the
' collection type that holds it.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations


Namespace MiscellaneousInfo

  ''' <summary>
  ''' Serializable marks the type for runtime serialization, which the last constructor supports.
  ''' Description is what designers and other TypeDescriptor readers see as the type's description.
  ''' </summary>
  <Serializable(), _
  Description("BPA Paragraph 1 2")> _
  Public Class BPAParagraph12
    Inherits BusinessObject
        Implements IBPAParagraph12

#Region "Constructors"

    ''' <summary>
    ''' Creates a detached object with no container or data row. Any initial state comes from the
    ''' parameterless base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection but passes Nothing for the row, so no DataRow is
    ''' supplied at construction.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands both the owning collection and a DataRow to the base constructor. How the row's
    ''' columns become the named values is decided there.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Passes only a schema to the base, with no container or row.
    ''' </summary>
    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: the runtime calls this signature when it rebuilds a serialized
    ''' instance, and the base reads the state back from info.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

        ''' <summary>
        ''' Overrides the base to report BPAParagraph12S as the collection type for this object.
        ''' Changing it changes which collection class the base pairs with these instances.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(BPAParagraph12S)
            End Get
        End Property

        ''' <summary>
        ''' Every property below follows this pattern: the getter converts the value stored under
        ''' the property's name with CType, and the setter stores the new value under that same
        ''' name. Renaming a property without also changing its string key and its entry in
        ''' PropertyDescriptors splits them apart.
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements IBPAParagraph12.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements IBPAParagraph12.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property Publication As String Implements IBPAParagraph12.Publication
            Get
                Return CType(Getter("Publication"), String)
            End Get
            Set(Value As String)
                Setter("Publication", Value)
            End Set
        End Property

        ''' <summary>
        ''' Date and numeric properties convert with CType, so if Getter returns Nothing the caller
        ''' receives the type's default value, 0 or 1/1/0001 12:00:00 AM, rather than Nothing.
        ''' </summary>
        Public Overridable Property StatementDate As Date Implements IBPAParagraph12.StatementDate
            Get
                Return CType(Getter("StatementDate"), Date)
            End Get
            Set(Value As Date)
                Setter("StatementDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' IssueSeq is stored as a Long, unlike the Decimal quantities below. If its type changes,
        ''' keep the property type, the CType target and the Setter argument type in step.
        ''' </summary>
        Public Overridable Property IssueSeq As Long Implements IBPAParagraph12.IssueSeq
            Get
                Return CType(Getter("IssueSeq"), Long)
            End Get
            Set(Value As Long)
                Setter("IssueSeq", Value)
            End Set
        End Property

        Public Overridable Property IssueDate As Date Implements IBPAParagraph12.IssueDate
            Get
                Return CType(Getter("IssueDate"), Date)
            End Get
            Set(Value As Date)
                Setter("IssueDate", Value)
            End Set
        End Property

        Public Overridable Property JobId As Decimal Implements IBPAParagraph12.JobId
            Get
                Return CType(Getter("JobId"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("JobId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Qnp, Qp and Nq groups are independent values: nothing in this class sums them or
        ''' checks one against another.
        ''' </summary>
        Public Overridable Property QnpRemovals As Decimal Implements IBPAParagraph12.QnpRemovals
            Get
                Return CType(Getter("QnpRemovals"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QnpRemovals", Value)
            End Set
        End Property

        Public Overridable Property QnpAdditions As Decimal Implements IBPAParagraph12.QnpAdditions
            Get
                Return CType(Getter("QnpAdditions"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QnpAdditions", Value)
            End Set
        End Property

        Public Overridable Property QnpIndividual As Decimal Implements IBPAParagraph12.QnpIndividual
            Get
                Return CType(Getter("QnpIndividual"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QnpIndividual", Value)
            End Set
        End Property

        Public Overridable Property QnpMemberBenefit As Decimal Implements IBPAParagraph12.QnpMemberBenefit
            Get
                Return CType(Getter("QnpMemberBenefit"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QnpMemberBenefit", Value)
            End Set
        End Property

        Public Overridable Property QnpMulticopySameaddress As Decimal Implements IBPAParagraph12.QnpMulticopySameaddress
            Get
                Return CType(Getter("QnpMulticopySameaddress"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QnpMulticopySameaddress", Value)
            End Set
        End Property

        Public Overridable Property QnpSinglecopy As Decimal Implements IBPAParagraph12.QnpSinglecopy
            Get
                Return CType(Getter("QnpSinglecopy"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QnpSinglecopy", Value)
            End Set
        End Property

        Public Overridable Property QpRemovals As Decimal Implements IBPAParagraph12.QpRemovals
            Get
                Return CType(Getter("QpRemovals"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpRemovals", Value)
            End Set
        End Property

        Public Overridable Property QpAdditions As Decimal Implements IBPAParagraph12.QpAdditions
            Get
                Return CType(Getter("QpAdditions"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpAdditions", Value)
            End Set
        End Property

        Public Overridable Property QpIndividual As Decimal Implements IBPAParagraph12.QpIndividual
            Get
                Return CType(Getter("QpIndividual"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpIndividual", Value)
            End Set
        End Property

        Public Overridable Property QpSponsoredIndividually As Decimal Implements IBPAParagraph12.QpSponsoredIndividually
            Get
                Return CType(Getter("QpSponsoredIndividually"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpSponsoredIndividually", Value)
            End Set
        End Property

        Public Overridable Property QpMemberBenefit As Decimal Implements IBPAParagraph12.QpMemberBenefit
            Get
                Return CType(Getter("QpMemberBenefit"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpMemberBenefit", Value)
            End Set
        End Property

        Public Overridable Property QpMulticopySameaddress As Decimal Implements IBPAParagraph12.QpMulticopySameaddress
            Get
                Return CType(Getter("QpMulticopySameaddress"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpMulticopySameaddress", Value)
            End Set
        End Property

        Public Overridable Property QpSinglecopy As Decimal Implements IBPAParagraph12.QpSinglecopy
            Get
                Return CType(Getter("QpSinglecopy"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("QpSinglecopy", Value)
            End Set
        End Property

        Public Overridable Property NqAdvertiserAgency As Decimal Implements IBPAParagraph12.NqAdvertiserAgency
            Get
                Return CType(Getter("NqAdvertiserAgency"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("NqAdvertiserAgency", Value)
            End Set
        End Property

        Public Overridable Property NqRotatedOccasional As Decimal Implements IBPAParagraph12.NqRotatedOccasional
            Get
                Return CType(Getter("NqRotatedOccasional"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("NqRotatedOccasional", Value)
            End Set
        End Property

        Public Overridable Property NqTradeshowConvention As Decimal Implements IBPAParagraph12.NqTradeshowConvention
            Get
                Return CType(Getter("NqTradeshowConvention"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("NqTradeshowConvention", Value)
            End Set
        End Property

        Public Overridable Property NqAllOthers As Decimal Implements IBPAParagraph12.NqAllOthers
            Get
                Return CType(Getter("NqAllOthers"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("NqAllOthers", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties from here through ConcurrencyId have only getters, so callers
        ''' cannot assign them through this class. Their values reach the store only by way of the
        ''' base.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IBPAParagraph12.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IBPAParagraph12.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IBPAParagraph12.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IBPAParagraph12.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IBPAParagraph12.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Returns the bindable property descriptors of the concrete type that App maps to
        ''' IBPAParagraph12, in the order of the name list below.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' This one-element attribute array is handed to the type cache as its filter, in the same
      ' way TypeDescriptor.GetProperties takes an attribute array, so that only Bindable(True)
      ' properties are asked for.
      Dim attrs(0) As Attribute
      attrs(0) = New BindableAttribute(True)
      ' VB array bounds are upper bounds, so propinfos(28) holds 29 names, indices 0 through 28,
      ' one per interface property. Adding a property means raising the bound and adding its name.
      Dim propinfos(28) As String
      propinfos(0) = "OrganizationId"
      propinfos(1) = "OrganizationUnitId"
      propinfos(2) = "Publication"
      propinfos(3) = "StatementDate"
      propinfos(4) = "IssueSeq"
      propinfos(5) = "IssueDate"
      propinfos(6) = "JobId"
      propinfos(7) = "QnpRemovals"
      propinfos(8) = "QnpAdditions"
      propinfos(9) = "QnpIndividual"
      propinfos(10) = "QnpMemberBenefit"
      propinfos(11) = "QnpMulticopySameaddress"
      propinfos(12) = "QnpSinglecopy"
      propinfos(13) = "QpRemovals"
      propinfos(14) = "QpAdditions"
      propinfos(15) = "QpIndividual"
      propinfos(16) = "QpSponsoredIndividually"
      propinfos(17) = "QpMemberBenefit"
      propinfos(18) = "QpMulticopySameaddress"
      propinfos(19) = "QpSinglecopy"
      propinfos(20) = "NqAdvertiserAgency"
      propinfos(21) = "NqRotatedOccasional"
      propinfos(22) = "NqTradeshowConvention"
      propinfos(23) = "NqAllOthers"
      propinfos(24) = "AddedBy"
      propinfos(25) = "AddedOn"
      propinfos(26) = "ChangedBy"
      propinfos(27) = "ChangedOn"
      propinfos(28) = "ConcurrencyId"

      ' The type is resolved through App.GetAPITypeForInterface rather than
      ' GetType(BPAParagraph12), so the descriptors come from whichever type App maps to the
      ' interface. Sort then orders them by the names above.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBPAParagraph12)), attrs).Sort(propinfos)

    End Function

    End Class

End Namespace
