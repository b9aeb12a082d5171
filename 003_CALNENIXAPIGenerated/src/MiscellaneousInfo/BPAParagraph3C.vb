' Exposes one BPA Paragraph 3C record as a business object whose typed properties all pass through
' the base class Getter and Setter, keyed by a string name for each field. The instance is built
' empty, from a container and data row, from a schema, or from serialized data, and reports
' BPAParagraph3Cs as its container type. PropertyDescriptors supplies the bindable properties in a
' fixed column order. The name strings in the accessors, the interface members and the collation
' list have to stay in step.
#If CONFIG = "Debug" Then
#Disable Warning BC42030, BC42021, BC40023, BC42105, BC42106, BC42029
Option Strict Off
#End If

Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Shared
Namespace MiscellaneousInfo
''' <summary>
''' Serializable together with the streaming-context constructor lets instances be serialized; the
''' Description attribute carries the display title.
''' </summary>
<Serializable(), _
Description("BPA Paragraph 3C")> _
Public Class BPAParagraph3C
    Inherits BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing for the row attaches the object to its container without supplying data.
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' This signature is the one the runtime's ISerializable deserialization looks for, so
        ' removing it would break deserialization if the base class implements ISerializable.
        MyBase.New(info, context)
    End Sub

#End Region

#Region " ContainerType "
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' The type of the collection that owns this record is reported to the base class and
            ' its callers.
            Return GetType(BPAParagraph3Cs)
        End Get
    End Property
#End Region



#Region " Fields "

#End Region

#Region " Properties "

    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.OrganizationId
        Get
            ' Each accessor uses its own literal name string, so renaming a property without
            ' changing that string leaves it on the old key.
            Return Getter(Of String)("OrganizationId")
        End Get
        Set(ByVal value As String)
            Setter("OrganizationId", value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.OrganizationUnitId
        Get
            Return Getter(Of String)("OrganizationUnitId")
        End Get
        Set(ByVal value As String)
            Setter("OrganizationUnitId", value)
        End Set
    End Property

    Public Overridable Property Publication() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.Publication
        Get
            Return Getter(Of String)("Publication")
        End Get
        Set(ByVal value As String)
            Setter("Publication", value)
        End Set
    End Property

    Public Overridable Property StatementDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.StatementDate
        Get
            Return Getter(Of Date)("StatementDate")
        End Get
        Set(ByVal value As Date)
            Setter("StatementDate", value)
        End Set
    End Property

    Public Overridable Property IssueSeq() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.IssueSeq
        Get
            Return Getter(Of Long)("IssueSeq")
        End Get
        Set(ByVal value As Long)
            Setter("IssueSeq", value)
        End Set
    End Property

    ''' <summary>
    ''' The code is held as an ICode object, and AddressAnalysisCodeString below gives a plain text
    ''' view of the same key.
    ''' </summary>
    Public Overridable Property AddressAnalysisCode() As ICode Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.AddressAnalysisCode
        Get
            Return Getter(Of ICode)("AddressAnalysisCode")
        End Get
        Set(ByVal value As ICode)
            Setter("AddressAnalysisCode", value)
        End Set
    End Property
    Public Property AddressAnalysisCodeString() As String
        Get
            ' This reads the same key as AddressAnalysisCode through the two-argument Getter
            ' overload, which asks for the value as a String.
            Return Getter(Of String)("AddressAnalysisCode", True)
        End Get
        Set(ByVal value As String)
            ' The text is turned into a code object through List and ToCodeObject and then
            ' assigned through the typed property, so both views write through one Setter call.
            AddressAnalysisCode = AddressAnalysisCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property JobId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.JobId
        Get
            Return Getter(Of Long)("JobId")
        End Get
        Set(ByVal value As Long)
            Setter("JobId", value)
        End Set
    End Property

    Public Overridable Property IssueDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.IssueDate
        Get
            Return Getter(Of Date)("IssueDate")
        End Get
        Set(ByVal value As Date)
            Setter("IssueDate", value)
        End Set
    End Property

    Public Overridable Property QualifiedPaid() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.QualifiedPaid
        Get
            Return Getter(Of Decimal)("QualifiedPaid")
        End Get
        Set(ByVal value As Decimal)
            Setter("QualifiedPaid", value)
        End Set
    End Property

    Public Overridable Property QualifiedNonPaid() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.QualifiedNonPaid
        Get
            Return Getter(Of Decimal)("QualifiedNonPaid")
        End Get
        Set(ByVal value As Decimal)
            Setter("QualifiedNonPaid", value)
        End Set
    End Property

    Public Overridable Property TotalQualified() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.TotalQualified
        Get
            Return Getter(Of Decimal)("TotalQualified")
        End Get
        Set(ByVal value As Decimal)
            Setter("TotalQualified", value)
        End Set
    End Property

    ''' <summary>
    ''' RowNumber is a Decimal here, unlike the Long sequence and id properties.
    ''' </summary>
    Public Overridable Property RowNumber() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.RowNumber
        Get
            Return Getter(Of Decimal)("RowNumber")
        End Get
        Set(ByVal value As Decimal)
            Setter("RowNumber", value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties from AddedBy through ConcurrencyId have no setter, so code using this
    ''' class can read them but never assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.AddedOn
        Get
            Return Getter(Of Date)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.ChangedOn
        Get
            Return Getter(Of Date)("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property

#End Region

#Region "Collation Data"
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim properties As PropertyDescriptorCollection
        ' The order of this list sets the order of the returned descriptors, and each entry must
        ' match a property name exactly.
        Dim collations As String() = {"OrganizationId", "OrganizationUnitId", "Publication", "StatementDate", "IssueSeq", "AddressAnalysisCode", "JobId", "IssueDate", "QualifiedPaid", "QualifiedNonPaid", "TotalQualified", "RowNumber", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
        ' In VB, (0) is the upper bound, so this array holds exactly one attribute.
        Dim filters(0) As Attribute

        ' Bindable(True) is the only filter passed, so only properties that match it come back.
        filters(0) = New System.ComponentModel.BindableAttribute(True)
        ' The interface is mapped to its API implementation type first, and the properties of that
        ' type are then read through the type cache.
        properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph3C)), filters)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection with those
        ' names first in the given order and any others after them alphabetically.
        Return properties.Sort(collations)
    End Function
#End Region

End Class
End Namespace
