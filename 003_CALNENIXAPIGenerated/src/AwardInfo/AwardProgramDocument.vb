' Defines one award program document record as a bindable business object whose values live in the
' base class's storage and are read and written through Getter and Setter by name. Typed
' properties convert each stored object with CStr, CLng, CInt, CBool or CDate and expose it
' through the IAwardProgramDocument interface, while the audit and concurrency values have no
' setters. ContainerType ties each instance to the AwardProgramDocuments collection, and the
' shared PropertyDescriptors method gives data binding the interface's bindable properties in a
' fixed column order.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace AwardInfo
    <Serializable(),
    Description("Award Program Document")>
    Public Class AwardProgramDocument
        Inherits BusinessObject
        Implements API.AwardInfo.IAwardProgramDocument

        ''' <summary>
        ''' Kept in an ordinary field rather than in Getter/Setter storage, so it starts as an empty
        ''' string, can be assigned only by code in the same assembly, and is not among the names
        ''' ordered in PropertyDescriptors.
        ''' </summary>
        Friend _WebDocumentDescription As String = String.Empty

#Region "Constructors"

        ''' <summary>
        ''' Each constructor only forwards to the matching BusinessObject constructor: empty, owned
        ''' by a collection, owned by a collection and loaded from a DataRow, built from a schema,
        ''' or restored during deserialization.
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

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Names AwardProgramDocuments as the collection type that holds instances of this object.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(AwardProgramDocuments)
            End Get
        End Property

        ''' <summary>
        ''' Each data property passes its own name as the storage key, so renaming a property also
        ''' means keeping its key string in step with the stored value it reads.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements API.AwardInfo.IAwardProgramDocument.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements API.AwardInfo.IAwardProgramDocument.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property AwardDocumentId() As Long Implements API.AwardInfo.IAwardProgramDocument.AwardDocumentId
            Get
                ' If Getter returns Nothing, CLng yields 0, so an unset id reads as 0.
                Return CLng(Getter("AwardDocumentId"))
            End Get
            Set(ByVal Value As Long)
                Setter("AwardDocumentId", Value)
            End Set
        End Property

        Public Overridable Property AwardId() As Long Implements API.AwardInfo.IAwardProgramDocument.AwardId
            Get
                Return CLng(Getter("AwardId"))
            End Get
            Set(ByVal Value As Long)
                Setter("AwardId", Value)
            End Set
        End Property

        Public Overridable Property DocumentTypeCode() As ICode Implements API.AwardInfo.IAwardProgramDocument.DocumentTypeCode
            Get
                ' The stored value is cast to the concrete Code type, so CType throws
                ' InvalidCastException if the object held under this key is some other ICode
                ' implementation.
                Return CType(Getter("DocumentTypeCode"), Code)
            End Get
            Set(ByVal Value As ICode)
                Setter("DocumentTypeCode", Value)
            End Set
        End Property
        Public Property DocumentTypeCodeString() As String Implements API.AwardInfo.IAwardProgramDocument.DocumentTypeCodeString
            Get
                ' Reads the same DocumentTypeCode entry through Getter's two-argument form and
                ' converts the result with CStr, giving a text view of the code stored above.
                Return CStr(Getter("DocumentTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Looks Value up in the list reached from the current DocumentTypeCode, turns the
                ' match into a code object and assigns it through DocumentTypeCode, so the change
                ' goes through that property's Setter. This requires DocumentTypeCode to already
                ' hold a code object.
                DocumentTypeCode = DocumentTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Description() As String Implements API.AwardInfo.IAwardProgramDocument.Description
            Get
                Return CStr(Getter("Description"))
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property Quantity() As Integer Implements API.AwardInfo.IAwardProgramDocument.Quantity
            Get
                Return CInt(Getter("Quantity"))
            End Get
            Set(ByVal Value As Integer)
                Setter("Quantity", Value)
            End Set
        End Property

        Public Overridable Property RequiredFlag() As Boolean Implements API.AwardInfo.IAwardProgramDocument.RequiredFlag
            Get
                ' CBool turns a Nothing result into False.
                Return CBool(Getter("RequiredFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy through ConcurrencyId have no setters, so through this class these values can
        ''' only be read from storage.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements API.AwardInfo.IAwardProgramDocument.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements API.AwardInfo.IAwardProgramDocument.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements API.AwardInfo.IAwardProgramDocument.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements API.AwardInfo.IAwardProgramDocument.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.AwardInfo.IAwardProgramDocument.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field directly instead of going through Getter like the other
        ''' properties.
        ''' </summary>
        Public Overridable ReadOnly Property WebDocumentDescription() As String Implements API.AwardInfo.IAwardProgramDocument.WebDocumentDescription
            Get
                Return _WebDocumentDescription
            End Get
        End Property

        Public Overridable Property SortOrder() As Integer Implements API.AwardInfo.IAwardProgramDocument.SortOrder
            Get
                Return CInt(Getter("SortOrder"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SortOrder", Value)
            End Set
        End Property

#End Region

#Region "Methods"

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim Attributes() As Attribute
            ' Columns(13) declares fourteen slots, indexes 0 to 13, one for each name assigned
            ' below, so adding a property to the ordering means raising this bound as well.
            Dim Columns(13) As String
            Dim props As PropertyDescriptorCollection

            Columns(0) = "OrganizationId"
            Columns(1) = "OrganizationUnitId"
            Columns(2) = "AwardDocumentId"
            Columns(3) = "AwardId"
            Columns(4) = "DocumentTypeCode"
            Columns(5) = "Description"
            Columns(6) = "Quantity"
            Columns(7) = "RequiredFlag"
            Columns(8) = "AddedBy"
            Columns(9) = "AddedOn"
            Columns(10) = "ChangedBy"
            Columns(11) = "ChangedOn"
            Columns(12) = "ConcurrencyId"
            Columns(13) = "SortOrder"

            ' This one-element attribute array is passed as the filter to TypeCache.GetProperties,
            ' so the request is for properties carrying BindableAttribute(True).
            ReDim Attributes(0)
            Attributes(0) = New BindableAttribute(True)

            ' Descriptors come from the concrete type that App resolves for the
            ' IAwardProgramDocument interface, not necessarily from this class.
            props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardProgramDocument)), Attributes)
            ' Sort arranges the named descriptors in the Columns order, with OrganizationId first
            ' and SortOrder last.
            Return props.Sort(Columns)

        End Function

#End Region

    End Class

End Namespace
