' A serializable business object that presents one membership group detail record as typed
' properties, all read and written through the inherited Getter and Setter by field name. The
' constructors hand off to BusinessObject to create the object on its own, inside a collection,
' backed by a data row, from a schema, or from serialized data. Each code-valued field has two
' properties: an ICode property and a String property whose setter resolves text through the
' current code's List. The shared PropertyDescriptors function returns the bindable properties of
' the API type for the interface, in a fixed order.
Option Explicit On
Option Strict On

Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo


Namespace MembershipInfo
<Serializable()> <ComponentModel.Description("Membership Group Detail")>
Public Class MembershipGroupDetail
    Inherits BusinessObject
    Implements IMembershipGroupDetail
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Passes Nothing for the row, so the object belongs to the container but has no backing
    ''' DataRow yet.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Both the owning collection and the existing DataRow go to the base, which supplies the field
    ''' values read by Getter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that pairs with the Serializable attribute; BusinessObject
    ''' rebuilds all state from info and context.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Tells the base that instances of this class are held in a MembershipGroupDetails
            ' collection.
            Return GetType(MembershipGroupDetails)
        End Get
    End Property

    Public Overridable Property OrganizationId As System.String Implements IMembershipGroupDetail.OrganizationId
        Get
            ' Each field name string must match exactly between Getter, Setter and the order array
            ' in PropertyDescriptors, or the property will not line up with its field or its
            ' position.
            Return Getter(Of System.String)("OrganizationId")
        End Get
        Set
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As System.String Implements IMembershipGroupDetail.OrganizationUnitId
        Get
            Return Getter(Of System.String)("OrganizationUnitId")
        End Get
        Set
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property MemberGroup As CALNENIX.API.Core.ICode Implements IMembershipGroupDetail.MemberGroup
        Get
            Return Getter(Of CALNENIX.API.Core.ICode)("MemberGroup")
        End Get
        Set
            Setter("MemberGroup", Value)
        End Set
    End Property

    Public Property MemberGroupString As System.String Implements IMembershipGroupDetail.MemberGroupString
        Get
            ' Reads the same "MemberGroup" field as the ICode property but asks Getter for a
            ' String; the extra True argument is the only difference from that call.
            Return Getter(Of String)("MemberGroup", True)
        End Get
        Set
            ' Requires MemberGroup to already hold a code object, because its List resolves Value;
            ' the resulting code object is assigned through the MemberGroup setter so it reaches
            ' the same field.
            MemberGroup = Me.MemberGroup.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property Level1 As System.String Implements IMembershipGroupDetail.Level1
        Get
            Return Getter(Of System.String)("Level1")
        End Get
        Set
            Setter("Level1", Value)
        End Set
    End Property

    Public Overridable Property Description As System.String Implements IMembershipGroupDetail.Description
        Get
            Return Getter(Of System.String)("Description")
        End Get
        Set
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag As System.Boolean Implements IMembershipGroupDetail.ActiveFlag
        Get
            Return Getter(Of System.Boolean)("ActiveFlag")
        End Get
        Set
            Setter("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable Property PrimaryFlag As System.Boolean Implements IMembershipGroupDetail.PrimaryFlag
        Get
            Return Getter(Of System.Boolean)("PrimaryFlag")
        End Get
        Set
            Setter("PrimaryFlag", Value)
        End Set
    End Property

    Public Overridable Property IncludeZipLinksFlag As System.Boolean Implements IMembershipGroupDetail.IncludeZipLinksFlag
        Get
            Return Getter(Of System.Boolean)("IncludeZipLinksFlag")
        End Get
        Set
            Setter("IncludeZipLinksFlag", Value)
        End Set
    End Property

    Public Overridable Property ZipLinkedFlag As System.Boolean Implements IMembershipGroupDetail.ZipLinkedFlag
        Get
            Return Getter(Of System.Boolean)("ZipLinkedFlag")
        End Get
        Set
            Setter("ZipLinkedFlag", Value)
        End Set
    End Property

    Public Overridable Property RecordTypeCode As CALNENIX.API.Core.ICode Implements IMembershipGroupDetail.RecordTypeCode
        Get
            Return Getter(Of CALNENIX.API.Core.ICode)("RecordTypeCode")
        End Get
        Set
            Setter("RecordTypeCode", Value)
        End Set
    End Property

    Public Property RecordTypeCodeString As System.String Implements IMembershipGroupDetail.RecordTypeCodeString
        Get
            ' Reads the RecordTypeCode field as text, following the same pattern as
            ' MemberGroupString.
            Return Getter(Of String)("RecordTypeCode", True)
        End Get
        Set
            ' Requires RecordTypeCode to already hold a code object whose List can resolve Value
            ' before the result replaces it.
            RecordTypeCode = Me.RecordTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Audit fields have no setter here, so their values come only from the underlying data.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As System.String Implements IMembershipGroupDetail.AddedBy
        Get
            Return Getter(Of System.String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IMembershipGroupDetail.AddedOn
        Get
            Return Getter(Of System.DateTime)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As System.String Implements IMembershipGroupDetail.ChangedBy
        Get
            Return Getter(Of System.String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IMembershipGroupDetail.ChangedOn
        Get
            Return Getter(Of System.DateTime)("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Read-only here, so callers cannot change the concurrency value through this object.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements IMembershipGroupDetail.ConcurrencyId
        Get
            Return Getter(Of System.Int64)("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' Related objects fetched by name through Getter; none of these three appear in the
    ''' PropertyDescriptors order.
    ''' </summary>
    Public Overridable ReadOnly Property Products As IMembershipProducts Implements IMembershipGroupDetail.Products
        Get
            Return Getter(Of IMembershipProducts)("Products")
        End Get
    End Property

    Public Overridable ReadOnly Property MemberGroupInfo As IMembershipGroup Implements IMembershipGroupDetail.MemberGroupInfo
        Get
            Return Getter(Of IMembershipGroup)("MemberGroupInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property MemberProductsView As IMembershipProductViewList Implements IMembershipGroupDetail.MemberProductsView
        Get
            Return Getter(Of IMembershipProductViewList)("MemberProductsView")
        End Get
    End Property

    ''' <summary>
    ''' Builds the descriptor set used for binding: only properties marked Bindable(True) on the
    ''' type mapped to IMembershipGroupDetail, in the order given below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As System.Attribute
        Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
        ' Declaring order(14) makes 15 slots, indexes 0 to 14, one for each scalar property; the
        ' String variants and related-object properties are left out.
        Dim order(14) As String
        ' One slot, filled at the end with the Bindable(True) filter.
        ReDim attributes(0)
        order(0) = "OrganizationId"
        order(1) = "OrganizationUnitId"
        order(2) = "MemberGroup"
        order(3) = "Level1"
        order(4) = "Description"
        order(5) = "ActiveFlag"
        order(6) = "PrimaryFlag"
        order(7) = "IncludeZipLinksFlag"
        order(8) = "ZipLinkedFlag"
        order(9) = "RecordTypeCode"
        order(10) = "AddedBy"
        order(11) = "AddedOn"
        order(12) = "ChangedBy"
        order(13) = "ChangedOn"
        order(14) = "ConcurrencyId"
        attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Global.App maps the interface to its concrete API type, and TypeCache returns that
        ' type's properties that carry the attributes in the array.
        descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IMembershipGroupDetail)), attributes)
        ' PropertyDescriptorCollection.Sort puts the names in order first, in that sequence, and
        ' places any other bindable properties after them in its default order.
        Return descriptors.Sort(order)
    End Function

End Class
End Namespace
