' Holds one link record whose values live in the base BusinessObject and are read and written by
' column name through its Getter and Setter; the class itself keeps no fields. Each constructor
' only forwards to a matching base constructor: empty, attached to a container collection, filled
' from an existing DataRow, built from a schema, or restored from serialized data. ContainerType
' reports the collection type the record belongs to. PropertyDescriptors returns the bindable
' property descriptors in a fixed display order, so the Order array and the property names must
' stay in step.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo

    ''' <summary>Entity object for the AbstractCallSubmissionTypeProductLink interface.  This class should be inherited by business entities.</summary>
    <Serializable(), Description("Abstract Call Submission Type Product Link")>
    Public Class AbstractCallSubmissionTypeProductLink
        Inherits BusinessObject
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink

        ' Constructors
        Public Sub New()

            ' All initialisation is left to the base class; nothing is attached or loaded here.
            MyBase.New()

        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            ' Passes Nothing as the row, reaching the same base constructor as the overload below
            ' with no existing data.
            MyBase.New(Container, Nothing)

        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)

            ' The supplied DataRow provides the values that the Getter calls below will read.
            MyBase.New(Container, Row)

        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

            MyBase.New(Schema)

        End Sub

        ''' <summary>
        ''' This is the constructor signature .NET serialization calls to rebuild an object, and it
        ''' is needed alongside the Serializable attribute; all state is restored by the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

        Public Overrides ReadOnly Property ContainerType As Type

            Get
                ' Overrides the base to name the plural collection class, so code that builds
                ' containers for this record knows which type to use.
                Return GetType(AbstractCallSubmissionTypeProductLinks)
            End Get

        End Property

#Region "IAbstractCallSubmissionTypeProductLink Interface"


        ''' <summary>
        ''' Every property carries its own TypeId value; keep them unique when adding properties.
        ''' </summary>
        <TypeId("6c5f88ba-5ece-424d-a883-f251ae4f59f8")>
        Public Overridable Property AbstractCallSubmissionTypeProductLinkId As Long Implements IAbstractCallSubmissionTypeProductLink.AbstractCallSubmissionTypeProductLinkId
            Get
                ' CLng turns Nothing into 0, but a DBNull value makes it throw
                ' InvalidCastException, so a missing key can read as a real-looking zero.
                Return CLng(Getter("AbstractCallSubmissionTypeProductLinkId"))
            End Get
            Set(value As Long)
                ' The column name string must match the Getter key above and the entry in the
                ' Order array, or reads, writes and sorting fall out of step.
                Setter("AbstractCallSubmissionTypeProductLinkId", value)
            End Set
        End Property


        <TypeId("59b7a888-4be3-4af3-8098-0d825e9c1032")>
        Public Overridable Property OrganizationId As String Implements IAbstractCallSubmissionTypeProductLink.OrganizationId
            Get
                ' CStr passes Nothing through as Nothing, so callers can get Nothing rather than
                ' an empty string when no value is stored.
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property


        <TypeId("caa3bd7a-6bd3-4677-bef8-c0df888f21e6")>
        Public Overridable Property OrganizationUnitId As String Implements IAbstractCallSubmissionTypeProductLink.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property


        <TypeId("2cbc0a05-f579-4372-9f37-a54b95ba8901")>
        Public Overridable Property AbstractCallCode As String Implements IAbstractCallSubmissionTypeProductLink.AbstractCallCode
            Get
                Return CStr(Getter("AbstractCallCode"))
            End Get
            Set(value As String)
                Setter("AbstractCallCode", value)
            End Set
        End Property


        <TypeId("a76c2057-96a1-4954-b28e-25b52904b0ee")>
        Public Overridable Property SubmissionTypeCode As String Implements IAbstractCallSubmissionTypeProductLink.SubmissionTypeCode
            Get
                Return CStr(Getter("SubmissionTypeCode"))
            End Get
            Set(value As String)
                Setter("SubmissionTypeCode", value)
            End Set
        End Property


        <TypeId("23b61dab-11c2-40ed-9812-190e9b45fa7d")>
        Public Overridable Property ProductId As Long Implements IAbstractCallSubmissionTypeProductLink.ProductId
            Get
                ' Like the key above, a Nothing value reads as 0 here.
                Return CLng(Getter("ProductId"))
            End Get
            Set(value As Long)
                Setter("ProductId", value)
            End Set
        End Property


        <TypeId("62766cca-6126-4195-b436-6f1213d503fb")>
        Public Overridable Property ParentProduct As String Implements IAbstractCallSubmissionTypeProductLink.ParentProduct
            Get
                Return CStr(Getter("ParentProduct"))
            End Get
            Set(value As String)
                Setter("ParentProduct", value)
            End Set
        End Property


        <TypeId("ffa75598-2030-4b19-9365-9b4370d60f28")>
        Public Overridable Property ProductCode As String Implements IAbstractCallSubmissionTypeProductLink.ProductCode
            Get
                Return CStr(Getter("ProductCode"))
            End Get
            Set(value As String)
                Setter("ProductCode", value)
            End Set
        End Property


        <TypeId("4aec96a6-f8fd-489d-af51-642bba1a7f93")>
        Public Overridable Property Subsystem As String Implements IAbstractCallSubmissionTypeProductLink.Subsystem
            Get
                Return CStr(Getter("Subsystem"))
            End Get
            Set(value As String)
                Setter("Subsystem", value)
            End Set
        End Property


        <TypeId("feaab586-9cac-406e-9ff2-32e5b6ca7d4d")>
        Public Overridable Property AutoDefaultToSubmissionFlag As Boolean Implements IAbstractCallSubmissionTypeProductLink.AutoDefaultToSubmissionFlag
            Get
                ' CBool turns Nothing into False, so an unset flag reads as switched off.
                Return CBool(Getter("AutoDefaultToSubmissionFlag"))
            End Get
            Set(value As Boolean)
                Setter("AutoDefaultToSubmissionFlag", value)
            End Set
        End Property


        <TypeId("42bd9f51-2e35-4c1e-8a22-8ce3fd5a971c")>
        Public Overridable Property PrioritySequence As Integer Implements IAbstractCallSubmissionTypeProductLink.PrioritySequence
            Get
                ' CInt turns Nothing into 0; a lower sequence value is not validated here, and any
                ' range rule must come from elsewhere.
                Return CInt(Getter("PrioritySequence"))
            End Get
            Set(value As Integer)
                Setter("PrioritySequence", value)
            End Set
        End Property


        <TypeId("00090cff-47a0-49d8-95df-a789e22252bc")>
        Public Overridable Property IncludeSubproductsFlag As Boolean Implements IAbstractCallSubmissionTypeProductLink.IncludeSubproductsFlag
            Get
                Return CBool(Getter("IncludeSubproductsFlag"))
            End Get
            Set(value As Boolean)
                Setter("IncludeSubproductsFlag", value)
            End Set
        End Property


        <TypeId("a181c4ef-4807-444c-8e2d-57f1cf02dd8f")>
        Public Overridable Property CopyToNewCallSubmissionTypeFlag As Boolean Implements IAbstractCallSubmissionTypeProductLink.CopyToNewCallSubmissionTypeFlag
            Get
                Return CBool(Getter("CopyToNewCallSubmissionTypeFlag"))
            End Get
            Set(value As Boolean)
                Setter("CopyToNewCallSubmissionTypeFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' This audit property and the ones below have no Set accessor, so they can only change
        ''' through the base's stored values.
        ''' </summary>
        <TypeId("ce3d28b2-a3b9-427b-8d8d-533873517b30")>
        Public Overridable ReadOnly Property AddedOn As Date Implements IAbstractCallSubmissionTypeProductLink.AddedOn
            Get
                ' CDate of Nothing gives the default Date value rather than throwing.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property


        <TypeId("44b4c8b0-62cb-47ec-87b2-3bf5f51eb83c")>
        Public Overridable ReadOnly Property AddedBy As String Implements IAbstractCallSubmissionTypeProductLink.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property


        <TypeId("8a2b7b90-ded9-4713-9a26-856f4ebead06")>
        Public Overridable ReadOnly Property ChangedOn As Date Implements IAbstractCallSubmissionTypeProductLink.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property


        <TypeId("d76de093-5e1e-45e8-b65c-a2a13dcdd22b")>
        Public Overridable ReadOnly Property ChangedBy As String Implements IAbstractCallSubmissionTypeProductLink.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property


        <TypeId("ef158495-c1b8-49c8-93ed-95c5cfaa241e")>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAbstractCallSubmissionTypeProductLink.ConcurrencyId
            Get
                ' Also read-only; the value comes only from whatever the base stores under this
                ' key.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property


        <TypeId("1fef75c6-e9ad-4bbc-92f7-3238a7e4699e")>
        Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements IAbstractCallSubmissionTypeProductLink.ProductInfo
            Get
                ' CType lets Nothing through, but throws InvalidCastException if the stored object
                ' does not implement IProduct; this property is not named in the Order array
                ' below.
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        ''' <summary>
        ''' Shadows marks this shared method as hiding the base class's member of the same name, so
        ''' callers get this ordering only when they call it through this type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Only properties marked Bindable(True) are returned by the lookup below.
            Dim Attrs() As Attribute = {New BindableAttribute(True)}
            ' The descriptors come from the type that App maps the interface to, not from this
            ' class directly, so a subclass registered for the interface supplies the properties.
            Dim PropertyDescriptorCollection As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink)), Attrs)
            ' A new property needs its name added here to get a fixed position; names are matched
            ' exactly.
            Dim Order As String() = {
                "AbstractCallSubmissionTypeProductLinkId",
                "OrganizationId",
                "OrganizationUnitId",
                "AbstractCallCode",
                "SubmissionTypeCode",
                "ProductId",
                "ParentProduct",
                "ProductCode",
                "Subsystem",
                "AutoDefaultToSubmissionFlag",
                "PrioritySequence",
                "IncludeSubproductsFlag",
                "CopyToNewCallSubmissionTypeFlag",
                "AddedOn",
                "AddedBy",
                "ChangedOn",
                "ChangedBy",
                "ConcurrencyId"
                }

            ' PropertyDescriptorCollection.Sort places the listed names first in this order and
            ' puts any remaining descriptors, such as ProductInfo if it is bindable, after them in
            ' the default alphabetical sort.
            Return PropertyDescriptorCollection.Sort(Order)
        End Function

#End Region

    End Class

End Namespace
