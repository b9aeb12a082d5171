' Exposes one associate entry of a membership dues schedule detail as a bindable business object,
' with every property read and written through the base class Getter and Setter under a string key
' named after the property. Code-typed fields come in pairs: an ICode property and a String twin
' that reads the same key and converts text back to a code object on write. A shared helper
' returns the bindable property descriptors in a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.ProductInfo

Namespace MembershipInfo
<Serializable(), Description("Membership Dues Schedule Detail Associate")>
Public Class MembershipDuesScheduleDetailAssociate
Inherits BusinessObject
Implements IMembershipDuesScheduleDetailAssociate


    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      ' Nothing is cast to DataRow so that the call binds to the base overload taking a container
      ' and a row, leaving the row unset.
      MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the serialization constructor, which lets the runtime rebuild the object during
    ''' deserialization; all state restoration is left to the base class.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#Region "Properties"

''' <summary>
''' Names the collection class that holds these objects, so the base class works against
''' MembershipDuesScheduleDetailAssociates rather than a generic container.
''' </summary>
Public Overrides ReadOnly Property ContainerType As Type
    Get
        Return GetType(MembershipDuesScheduleDetailAssociates)
    End Get
End Property

<BindableAttribute(True)>Public Overridable Property ScheduleId() As String Implements IMembershipDuesScheduleDetailAssociate.ScheduleId
    Get 
        Return Getter(Of String)("ScheduleId")
    End Get
    Set(value As String)
        Setter("ScheduleId", value)
    End Set
End Property

''' <summary>
''' BasisFrom is a Decimal and is stored unchanged under its own key.
''' </summary>
<BindableAttribute(True)>Public Overridable Property BasisFrom() As Decimal Implements IMembershipDuesScheduleDetailAssociate.BasisFrom
    Get 
        Return Getter(Of Decimal)("BasisFrom")
    End Get
    Set(value As Decimal)
        Setter("BasisFrom", value)
    End Set
End Property

<BindableAttribute(True)>Public Overridable Property OrganizationId() As String Implements IMembershipDuesScheduleDetailAssociate.OrganizationId
    Get 
        Return Getter(Of String)("OrganizationId")
    End Get
    Set(value As String)
        Setter("OrganizationId", value)
    End Set
End Property

<BindableAttribute(True)>Public Overridable Property OrganizationUnitId() As String Implements IMembershipDuesScheduleDetailAssociate.OrganizationUnitId
    Get 
        Return Getter(Of String)("OrganizationUnitId")
    End Get
    Set(value As String)
        Setter("OrganizationUnitId", value)
    End Set
End Property

<BindableAttribute(True)>Public Overridable Property AssociateClassCode() As ICode Implements IMembershipDuesScheduleDetailAssociate.AssociateClassCode
    Get 
        Return Getter(Of ICode)("AssociateClassCode")
    End Get
    Set(value As ICode)
        Setter("AssociateClassCode", value)
    End Set
End Property


''' <summary>
''' Reads the same AssociateClassCode key as the ICode property above, with True as the extra Getter
''' argument, and returns a String instead of the code object.
''' </summary>
Public Property AssociateClassCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate.AssociateClassCodeString 
    Get 
        Return Getter(Of String)("AssociateClassCode", true)
    End Get
    Set(value As String)
        ' The new text is resolved through the List of the current AssociateClassCode and turned
        ' into a code object, so a code object must already be present before this setter is used.
        AssociateClassCode = AssociateClassCode.List(value).ToCodeObject()
    End Set
End Property


''' <summary>
''' AssociatesAllowed is an Integer, and this class neither checks nor limits its range.
''' </summary>
<BindableAttribute(True)>Public Overridable Property AssociatesAllowed() As Integer Implements IMembershipDuesScheduleDetailAssociate.AssociatesAllowed
    Get 
        Return Getter(Of Integer)("AssociatesAllowed")
    End Get
    Set(value As Integer)
        Setter("AssociatesAllowed", value)
    End Set
End Property

''' <summary>
''' CreateCACOrderLineFlag, CACParentProduct, CACProductCode and CACRateStructure form the CAC group
''' of fields, each kept under its own key.
''' </summary>
<BindableAttribute(True)>Public Overridable Property CreateCACOrderLineFlag() As Boolean Implements IMembershipDuesScheduleDetailAssociate.CreateCACOrderLineFlag
    Get 
        Return Getter(Of Boolean)("CreateCACOrderLineFlag")
    End Get
    Set(value As Boolean)
        Setter("CreateCACOrderLineFlag", value)
    End Set
End Property

<BindableAttribute(True)>Public Overridable Property CACParentProduct() As String Implements IMembershipDuesScheduleDetailAssociate.CACParentProduct
    Get 
        Return Getter(Of String)("CACParentProduct")
    End Get
    Set(value As String)
        Setter("CACParentProduct", value)
    End Set
End Property

<BindableAttribute(True)>Public Overridable Property CACProductCode() As String Implements IMembershipDuesScheduleDetailAssociate.CACProductCode
    Get 
        Return Getter(Of String)("CACProductCode")
    End Get
    Set(value As String)
        Setter("CACProductCode", value)
    End Set
End Property

<BindableAttribute(True)>Public Overridable Property CACRateStructure() As ICode Implements IMembershipDuesScheduleDetailAssociate.CACRateStructure
    Get 
        Return Getter(Of ICode)("CACRateStructure")
    End Get
    Set(value As ICode)
        Setter("CACRateStructure", value)
    End Set
End Property


''' <summary>
''' Works like AssociateClassCodeString: the getter reads the CACRateStructure key as text, and the
''' setter needs an existing CACRateStructure to resolve new text through its List.
''' </summary>
Public Property CACRateStructureString() As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate.CACRateStructureString 
    Get 
        Return Getter(Of String)("CACRateStructure", true)
    End Get
    Set(value As String)
        CACRateStructure = CACRateStructure.List(value).ToCodeObject()
    End Set
End Property


''' <summary>
''' The audit fields from here through ConcurrencyId have getters only and no Implements clause, so
''' callers can read them through this class but not change them.
''' </summary>
<BindableAttribute(True)>Public Overridable ReadOnly Property AddedBy() As String 
    Get 
        Return Getter(Of String)("AddedBy")
    End Get
End Property

<BindableAttribute(True)>Public Overridable ReadOnly Property AddedOn() As Date 
    Get 
        Return Getter(Of Date)("AddedOn")
    End Get
End Property

<BindableAttribute(True)>Public Overridable ReadOnly Property ChangedBy() As String 
    Get 
        Return Getter(Of String)("ChangedBy")
    End Get
End Property

<BindableAttribute(True)>Public Overridable ReadOnly Property ChangedOn() As Date 
    Get 
        Return Getter(Of Date)("ChangedOn")
    End Get
End Property

<BindableAttribute(True)>Public Overridable ReadOnly Property ConcurrencyId() As Long 
    Get 
        Return Getter(Of Long)("ConcurrencyId")
    End Get
End Property

''' <summary>
''' ProductInfo and ParentDetail are read-only links to related objects, fetched by key through
''' Getter.
''' </summary>
<BindableAttribute(True)>Public Overridable ReadOnly Property ProductInfo As IProduct 
    Get 
        Return Getter(Of IProduct)("ProductInfo")
    End Get
End Property

<BindableAttribute(True)>Public Overridable ReadOnly Property ParentDetail As IMembershipDuesScheduleDetail 
    Get 
        Return Getter(Of IMembershipDuesScheduleDetail)("ParentDetail")
    End Get
End Property


#End Region

#Region "Shared"
Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    ' Gives the display order used by Sort below; ProductInfo and ParentDetail are Bindable but
    ' are not in this list.
    Dim props = New String() {
        "ScheduleId", "BasisFrom", "OrganizationId", "OrganizationUnitId", "AssociateClassCode", "AssociatesAllowed", "CreateCACOrderLineFlag", "CACParentProduct", "CACProductCode", "CACRateStructure", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"
    }
    ' Only properties that carry BindableAttribute(True) are asked for, which is why the String
    ' twins, having no such attribute, are not targeted.
    Dim attr() As Attribute = {
        New BindableAttribute(True)
    }
    ' Looks up the concrete API type for the interface and gets its cached properties.
    ' PropertyDescriptorCollection.Sort then puts the listed names first in the given order, and
    ' any other returned property follows in alphabetical order.
    Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMembershipDuesScheduleDetailAssociate)), attr).Sort(props)
End Function


#End Region

End Class
End Namespace
