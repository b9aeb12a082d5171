' Holds one document record linked to a customer. Most values are read and written through the
' base class's Getter and Setter, keyed by column name, but one flag is kept in a plain field
' outside that storage. The constructors pass everything to the base class, covering empty,
' container-bound, row-bound, schema-bound and deserialized instances. Each code value has two
' properties: an ICode property that stores the code object, and a String companion that reads the
' same key as text. PropertyDescriptors exposes the bindable interface properties in a fixed
' order.
Imports App
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Reflection

Namespace CustomerInfo

    <Serializable()> _
    <Description("Customer Related Document")> _
    Public Class CustomerRelatedDocument : Inherits BusinessObject : Implements ICustomerRelatedDocument
        ''' <summary>
        ''' Backing field for IsFileUploadRequired. It bypasses Getter and Setter, so it is not one
        ''' of the keyed values, and it is also left out of the PropertyDescriptors order list.
        ''' Friend access lets other code in the assembly set it directly.
        ''' </summary>
        Friend _IsFileUploadRequired As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object is tied to its container but starts with no
            ' backing row.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores the state from the serialization
        ''' info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that groups these objects.
                Return GetType(CustomerRelatedDocuments)
            End Get
        End Property

#Region " Properties "
        Public Overridable Property CustomerRelatedDocumentId As Long Implements ICustomerRelatedDocument.CustomerRelatedDocumentId
            Get
                Return Getter(Of Long)("CustomerRelatedDocumentId")
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerRelatedDocumentId", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId As String Implements ICustomerRelatedDocument.MasterCustomerId
            Get
                Return Getter(Of String)("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As Integer Implements ICustomerRelatedDocument.SubCustomerId
            Get
                ' Int32 and Integer are the same type, so the stored value returns unchanged.
                Return Getter(Of Int32)("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property RelatedDocumentCode As Core.ICode Implements ICustomerRelatedDocument.RelatedDocumentCode
            Get
                Return Getter(Of ICode)("RelatedDocumentCode")
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("RelatedDocumentCode", Value)
            End Set
        End Property

        Public Property RelatedDocumentCodeString() As String Implements ICustomerRelatedDocument.RelatedDocumentCodeString
            Get
                ' Reads the same key as RelatedDocumentCode, but as text instead of as an ICode
                ' object.
                Return Getter(Of String)("RelatedDocumentCode")
            End Get
            Set(ByVal Value As String)
                ' Calls List on the current RelatedDocumentCode, so that getter must return an
                ' object before this setter can run. The text is looked up there, turned into a
                ' code object and assigned through the ICode property, which stores it with
                ' Setter.
                RelatedDocumentCode = RelatedDocumentCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property RelatedDocumentSubcode As Core.ICode Implements ICustomerRelatedDocument.RelatedDocumentSubcode
            Get
                Return Getter(Of ICode)("RelatedDocumentSubcode")
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("RelatedDocumentSubcode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike RelatedDocumentCodeString, this property implements no interface member and is
        ''' not Overridable, so it is reachable only through this class.
        ''' </summary>
        Public Property RelatedDocumentSubcodeString() As String
            Get
                Return Getter(Of String)("RelatedDocumentSubcode")
            End Get
            Set(ByVal Value As String)
                ' Uses the same lookup pattern as the code string setter: the current subcode must
                ' be non-null for List to be called on it.
                RelatedDocumentSubcode = RelatedDocumentSubcode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property RelatedDocumentDescription As String Implements ICustomerRelatedDocument.RelatedDocumentDescription
            Get
                Return Getter(Of String)("RelatedDocumentDescription")
            End Get
            Set(ByVal Value As String)
                Setter("RelatedDocumentDescription", Value)
            End Set
        End Property

        Public Overridable Property RelatedDocumentPath As String Implements ICustomerRelatedDocument.RelatedDocumentPath
            Get
                Return Getter(Of String)("RelatedDocumentPath")
            End Get
            Set(ByVal Value As String)
                Setter("RelatedDocumentPath", Value)
            End Set
        End Property

        Public Overridable Property RelatedDocumentDate As Date Implements ICustomerRelatedDocument.RelatedDocumentDate
            Get
                Return Getter(Of Date)("RelatedDocumentDate")
            End Get
            Set(ByVal Value As Date)
                Setter("RelatedDocumentDate", Value)
            End Set
        End Property

        Public Overridable Property RelatedDocumentYear As Integer Implements ICustomerRelatedDocument.RelatedDocumentYear
            Get
                Return Getter(Of Int32)("RelatedDocumentYear")
            End Get
            Set(ByVal Value As Integer)
                Setter("RelatedDocumentYear", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency values below have getters only, so they change only when the
        ''' underlying storage is filled, never through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements ICustomerRelatedDocument.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerRelatedDocument.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerRelatedDocument.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerRelatedDocument.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only copy of the stored concurrency value; this class never sets or increments it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerRelatedDocument.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Plain field-backed flag; the base class's change handling in Setter never sees its reads
        ''' or writes.
        ''' </summary>
        Public Overridable Property IsFileUploadRequired As Boolean Implements ICustomerRelatedDocument.IsFileUploadRequired
            Get
                Return _IsFileUploadRequired
            End Get
            Set(value As Boolean)
                _IsFileUploadRequired = value
            End Set
        End Property

        Public Overridable Property RelatedDocumentComments As String Implements ICustomerRelatedDocument.RelatedDocumentComments
            Get
                Return Getter(Of String)("RelatedDocumentComments")
            End Get
            Set(ByVal Value As String)
                Setter("RelatedDocumentComments", Value)
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Shadows hides the base class's shared PropertyDescriptors for calls made through this
        ''' type. It maps the interface to its API type, keeps only the properties marked
        ''' Bindable(True) and sorts them by the name list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' The name list fixes the binding order. Neither string companion nor
            ' IsFileUploadRequired appears in it. Because only bindable properties are kept, any
            ' listed name without that attribute will not be among the results.
            Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ICustomerRelatedDocument)), {New BindableAttribute(True)}).Sort(New String() { _
              "CustomerRelatedDocumentId", _
              "MasterCustomerId", _
              "SubCustomerId", _
              "RelatedDocumentCode", _
              "RelatedDocumentSubcode", _
              "RelatedDocumentDescription", _
              "RelatedDocumentPath", _
              "RelatedDocumentDate", _
              "RelatedDocumentYear", _
              "AddedBy", _
              "AddedOn", _
              "ChangedBy", _
              "ChangedOn", _
              "ConcurrencyId", _
              "RelatedDocumentComments"})

        End Function

    End Class
End Namespace
