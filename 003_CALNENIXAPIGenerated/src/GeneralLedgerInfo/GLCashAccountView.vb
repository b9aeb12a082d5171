' Exposes one general-ledger cash account record as typed properties, and the whole class is
' compiled only when TargetFramework is not NETCF. Each property reads its value by column name
' through the inherited Getter and converts the result with CStr, CBool or CType. ActiveFlag is
' the one property that also writes, through Setter. ContainerType links instances to
' GLCashAccountViewList. PropertyDescriptors builds bindable descriptors for the API type
' registered for IGLCashAccountView and returns them in the same order as the properties.
#If TargetFramework <> "NETCF" Then
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo

''' <summary>
''' Serializable pairs with the SerializationInfo constructor below, but that constructor is
''' compiled only when TargetFramework is neither WindowsCE nor Windows.
''' </summary>
<Serializable(), System.ComponentModel.Description("GL Cash Account View")>
Public Class GLCashAccountView
Inherits BusinessObject 
Implements CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView

#Region "Constructors"

Public Sub New()
End Sub

Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passes Nothing as the row, so the object belongs to a container without being tied to a
    ' DataRow.
    MyBase.New(Container, Nothing)
End Sub

Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    ' Binds the object to an existing DataRow, which the property getters then read through the
    ' base class.
    MyBase.New(Container, Row)
End Sub

Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
End Sub

#If TargetFramework <> "WindowsCE" And TargetFramework <> "Windows" Then
 
''' <summary>
''' Deserialization constructor; it hands the whole restore to BusinessObject.
''' </summary>
Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
End Sub
#End If

#End Region

#Region "Container Type"

Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
        ' The base class uses this to know which collection type holds these objects.
        Return GetType(GLCashAccountViewList)
    End Get
End Property
#End Region

#Region "Properties"

''' -----------------------------------------------------------------------------
''' <summary>
''' OrganizationId
''' </summary>
''' <returns>value of the OrganizationId property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property OrganizationId() As String
    Get
        ' Each getter looks the value up by a literal column name, so renaming a column means
        ' updating these strings and the matching sortList entry.
        Return CStr(Getter("OrganizationId"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' OrganizationUnitId
''' </summary>
''' <returns>value of the OrganizationUnitId property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property OrganizationUnitId() As String
    Get
        Return CStr(Getter("OrganizationUnitId"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' ReceiptTypeCode
''' </summary>
''' <returns>value of the ReceiptTypeCode property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property ReceiptTypeCode() As ICode
    Get
        ' CType raises InvalidCastException if the stored value is neither Nothing nor an ICode.
        Return CType(Getter("ReceiptTypeCode"), ICode)
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' ReceiptTypeCodeString
''' </summary>
''' <returns>String value of the ReceiptTypeCode property</returns>
''' -----------------------------------------------------------------------------
Public ReadOnly Property ReceiptTypeCodeString() As String
    Get
        ' Reads the same ReceiptTypeCode column but passes True to Getter, and the result is
        ' converted with CStr instead of ICode. Unlike its neighbours, this property is not
        ' Overridable.
        Return CStr(Getter("ReceiptTypeCode", True))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' DebitAccount
''' </summary>
''' <returns>value of the DebitAccount property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property DebitAccount() As String
    Get
        Return CStr(Getter("DebitAccount"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' DebitAccountDescription
''' </summary>
''' <returns>value of the DebitAccountDescription property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property DebitAccountDescription() As String
    Get
        Return CStr(Getter("DebitAccountDescription"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' DefaultFlag
''' </summary>
''' <returns>value of the DefaultFlag property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property DefaultFlag() As Boolean
    Get
        ' CBool turns Nothing into False, so a missing value reads as not default.
        Return CBool(Getter("DefaultFlag"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' DefaultForWebFlag
''' </summary>
''' <returns>value of the DefaultForWebFlag property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property DefaultForWebFlag() As Boolean
    Get
        Return CBool(Getter("DefaultForWebFlag"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' MerchantId
''' </summary>
''' <returns>value of the MerchantId property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property MerchantId() As String
    Get
        Return CStr(Getter("MerchantId"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' DebitCompanyNumber
''' </summary>
''' <returns>value of the DebitCompanyNumber property</returns>
''' -----------------------------------------------------------------------------
Public Overridable ReadOnly Property DebitCompanyNumber() As String
    Get
        Return CStr(Getter("DebitCompanyNumber"))
    End Get
End Property

''' -----------------------------------------------------------------------------
''' <summary>
''' ActiveFlag
''' </summary>
''' <returns>value of the ActiveFlag property</returns>
''' -----------------------------------------------------------------------------
Public Overridable Property ActiveFlag() As Boolean
    Get
        Return CBool(Getter("ActiveFlag"))
    End Get
    Set(ByVal Value As Boolean)
        ' ActiveFlag is the only property here with a setter, and the write goes through the base
        ' Setter under the same column name it reads.
        Setter("ActiveFlag", Value)
    End Set
End Property

#End Region

#Region "Property Definitions"

Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    Dim coll As System.ComponentModel.PropertyDescriptorCollection
    ' Declared as (9), this array has ten slots, indexes 0 to 9, one per property. Adding a
    ' property means raising the bound and adding a name.
    Dim sortList(9) As String

    ' create collection and add property descriptors
    Dim attrs(0) As Attribute
    ' setup a bunch of property descriptors

    attrs(0) = New System.ComponentModel.BindableAttribute(True)
    ' The order of these names becomes the order of the returned descriptors and matches the
    ' property order above.
    sortList(0) = "OrganizationId"
    sortList(1) = "OrganizationUnitId"
    sortList(2) = "ReceiptTypeCode"
    sortList(3) = "DebitAccount"
    sortList(4) = "DebitAccountDescription"
    sortList(5) = "DefaultFlag"
    sortList(6) = "DefaultForWebFlag"
    sortList(7) = "MerchantId"
    sortList(8) = "DebitCompanyNumber"
    sortList(9) = "ActiveFlag"

    ' Gets the descriptors for the concrete type that App maps to IGLCashAccountView, filtered by
    ' Bindable(True). The returned collection is then sorted by sortList, so names in the list
    ' come first in that order.
    coll = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLCashAccountView)), attrs)

    ' sort the list
    Return coll.Sort(sortList)
End Function

#End Region

End Class

End Namespace
#End If
