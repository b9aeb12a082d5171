' Holds one keyword record linked to an abstract call code and a submission type code, as a
' serializable business object. Each property reads or writes a named field through the base class
' Getter and Setter, converting the stored value with CLng, CStr or CDate. The constructors pass a
' container, a data row, a schema or serialized state straight to the base class. ContainerType
' names the collection type for these objects, and PropertyDescriptors gives bindable property
' descriptors in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace AbstractInfo

    ''' <summary>
    ''' Abstract Call Submission Type Keyword -- Auto generated
    ''' </summary>
    <Serializable()> <Description("Abstract Call Submission Type Keyword")>
    Public Class AbstractCallSubmissionTypeKeyword
        Inherits BusinessObject
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword

#Region "Constructors"
        ''' <summary>default constructor</summary>
        Public Sub New()
        End Sub

        ''' <summary>constructor with BusinessObject Collection</summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing for the row, so the base constructor receives only the owning
            ' collection.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>constructor with BusinessObject Collection and DataRow</summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Hands both the owning collection and the DataRow to the base constructor, which is
            ' where field values come from for Getter.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>constructors with schema</summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>Deserialization constructor</summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Forwards the serialized state to the base class, so deserialization rebuilds the
            ' object through the base constructor rather than the default one.
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>Container Type</summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Reports the plural collection class as the container for this object type.
                Return GetType(AbstractCallSubmissionTypeKeywords)
            End Get
        End Property

#Region " Auto Generated "

        ''' <summary>Abstract Call Submission Type Keyword Id</summary>
        Public Overridable Property AbstractCallSubmissionTypeKeywordId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.AbstractCallSubmissionTypeKeywordId
            Get
                ' The field name is a plain string, so it must match the stored field name
                ' exactly; the compiler does not check it, and the same holds for every Getter and
                ' Setter below.
                Return CLng(Getter("AbstractCallSubmissionTypeKeywordId"))
            End Get
            Set(Value As Long)
                Setter("AbstractCallSubmissionTypeKeywordId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property AbstractCallCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.AbstractCallCode
            Get
                Return CStr(Getter("AbstractCallCode"))
            End Get
            Set(Value As String)
                Setter("AbstractCallCode", Value)
            End Set
        End Property

        Public Overridable Property SubmissionTypeCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.SubmissionTypeCode
            Get
                Return CStr(Getter("SubmissionTypeCode"))
            End Get
            Set(Value As String)
                Setter("SubmissionTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedOn, AddedBy, ChangedOn, ChangedBy and ConcurrencyId have only getters here, so
        ''' callers of this type can read them but cannot assign them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        ''' <summary>
        ''' CLng of the stored value follows Visual Basic conversion rules, so a value that cannot
        ''' convert to Long raises an exception here instead of returning a default.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable Property KeywordCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword.KeywordCode
            Get
                Return CStr(Getter("KeywordCode"))
            End Get
            Set(Value As String)
                Setter("KeywordCode", Value)
            End Set
        End Property

#End Region

#Region " Property Descriptors "

        ''' <summary>Abstract Call Submission Type Keyword property descriptors</summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Visual Basic array bounds are upper indexes, so (0) makes a one-element array for
            ' the single attribute.
            Dim attributes(0) As Attribute
            Dim descriptors As PropertyDescriptorCollection
            ' Bound 10 gives eleven slots, indexes 0 through 10, one per property in this class;
            ' adding a property means raising this bound and filling the new slot.
            Dim names(10) As String
            names(0) = "AbstractCallSubmissionTypeKeywordId"
            names(1) = "OrganizationId"
            names(2) = "OrganizationUnitId"
            names(3) = "AbstractCallCode"
            names(4) = "SubmissionTypeCode"
            names(5) = "AddedOn"
            names(6) = "AddedBy"
            names(7) = "ChangedOn"
            names(8) = "ChangedBy"
            names(9) = "ConcurrencyId"
            names(10) = "KeywordCode"
            ' The attribute array is passed with the type to GetProperties on the next line,
            ' marking the request as being for bindable properties.
            attributes(0) = New BindableAttribute(True)
            ' Looks up the API type registered for the interface rather than using this class
            ' directly, then gets its property descriptors from the shared type cache.
            descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeyword)), attributes)
            ' PropertyDescriptorCollection.Sort returns a new collection in the order given by
            ' names, and any descriptors not listed there follow in the default name order. For
            ' example, KeywordCode comes last because it is names(10).
            Return descriptors.Sort(names)
        End Function

#End Region

    End Class ' AbstractCallSubmissionTypeKeyword

End Namespace ' CALNENIX.API.Generated.AbstractInfo
