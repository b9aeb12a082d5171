Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.RoleBasedSecurityInfo

Namespace RoleBasedSecurityInfo
''' <summary>
''' One record linking a user to an organization unit they may access. Every value is read and
''' written by its property name through Getter and Setter, so each name string must match the
''' property name in the schema.
''' </summary>
<Serializable()> _
<Description("Role Based Security User Organization Unit Permission")> _
Public Class RoleBasedSecurityUserOrganizationUnitPermission
    Inherits BusinessObject
    Implements IRoleBasedSecurityUserOrganizationUnitPermission

#Region "Constructors"
    ''' <summary>
    ''' Constructs an instance of RoleBasedSecurityUserOrganizationUnitPermission
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructs an instance of RoleBasedSecurityUserOrganizationUnitPermission
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Constructs an instance of RoleBasedSecurityUserOrganizationUnitPermission
    ''' </summary>
    ''' <remarks>This is used strictly by the DB object</remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                                ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructs an instance of Role Based Security User Organization Unit Permission
    ''' </summary>
    ''' <remarks>This is used strictly by the DB object</remarks>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructs an instance of Role Based Security User Organization Unit Permission from serialization info
    ''' </summary>
    ''' <remarks>Used by the remoting framework in .Net</remarks>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Names the collection type that holds these records. It must stay in step with
    ''' RoleBasedSecurityUserOrganizationUnitPermissions if that class is renamed.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(RoleBasedSecurityUserOrganizationUnitPermissions)
        End Get
    End Property

#Region "Value Properties"

    ''' <summary>
    ''' Gets or sets the value for the User ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the user ID.")> _
    Public Overridable Property UserId() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.UserId
        Get
            ' The string passed to Getter and Setter is the lookup key. Renaming the property
            ' without changing the string breaks the mapping.
            Return CStr(Getter("UserId"))
        End Get
        Set(ByVal Value As String)
            Setter("UserId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value for the Organization ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the organization ID.")> _
    Public Overridable Property OrganizationId() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value for the Organization Unit ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the organization unit ID.")> _
    Public Overridable Property OrganizationUnitId() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value for the Active Flag.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays whether the user has permissions to specific organization units")> _
    Public Overridable Property ActiveFlag() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.ActiveFlag
        Get
            ' Kept as a String, not a Boolean. No check on the stored value is made here.
            Return CStr(Getter("ActiveFlag"))
        End Get
        Set(ByVal Value As String)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value for the Default Flag.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays whether the record is set as default.")> _
    Public Overridable Property DefaultFlag() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.DefaultFlag
        Get
            Return CStr(Getter("DefaultFlag"))
        End Get
        Set(ByVal Value As String)
            Setter("DefaultFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets the value for the Added By.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the name of the person who created the record.")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.AddedBy
        Get
            ' Audit values have no setter, so callers of this interface cannot assign them.
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Added On.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.DateTime</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the date the record was added.")> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IRoleBasedSecurityUserOrganizationUnitPermission.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Changed By.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.String</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the name of the person who last modified the record.")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IRoleBasedSecurityUserOrganizationUnitPermission.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Changed On.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.DateTime</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the date the record was last modified.")> _
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IRoleBasedSecurityUserOrganizationUnitPermission.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the Concurrency Id.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A System.Decimal</returns>
    ''' <remarks></remarks>
    <Description("This value property displays the concurrency ID.")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Decimal Implements IRoleBasedSecurityUserOrganizationUnitPermission.ConcurrencyId
        Get
            ' Exposed as Decimal. The value is read through CDec, so it must be convertible to
            ' Decimal.
            Return CDec(Getter("ConcurrencyId"))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns the bindable properties of the type that the interface maps to, in the fixed order
    ''' named below. A new property must be added both to the loop bound and to the Case list, or it
    ''' is left out of that order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of -1 declares an empty array, so the first ReDim Preserve grows it from
        ' length 0 to 1.
        Dim sPropertyNames(-1) As String
        Dim nIndex As Integer = -1

        ' Ten passes for ten names. After the loop the array holds indexes 0 to 9, and nIndex
        ' equals i on every pass.
        For i As Integer = 0 To 9
            ' ReDim Preserve copies the existing names into the larger array on each pass, so
            ' earlier slots keep their values.
            ReDim Preserve sPropertyNames(nIndex + 1)
            nIndex = nIndex + 1
            Select Case i
                Case 0
                    sPropertyNames(nIndex) = "UserId"
                Case 1
                    sPropertyNames(nIndex) = "OrganizationId"
                Case 2
                    sPropertyNames(nIndex) = "OrganizationUnitId"
                Case 3
                    sPropertyNames(nIndex) = "ActiveFlag"
                Case 4
                    sPropertyNames(nIndex) = "DefaultFlag"
                Case 5
                    sPropertyNames(nIndex) = "AddedBy"
                Case 6
                    sPropertyNames(nIndex) = "AddedOn"
                Case 7
                    sPropertyNames(nIndex) = "ChangedBy"
                Case 8
                    sPropertyNames(nIndex) = "ChangedOn"
                ' If the loop bound were raised without a matching Case, that slot would stay
                ' Nothing.
                Case 9
                    sPropertyNames(nIndex) = "ConcurrencyId"
            End Select
        Next
        ' The attribute array holds a single BindableAttribute(True) and is passed along with the
        ' type.
        Dim oAttributes(0) As System.Attribute
        oAttributes(0) = New BindableAttribute(True)
        ' The type comes from App.GetAPITypeForInterface rather than this class, so the
        ' descriptors follow whichever class the interface is mapped to. Sort(String()) returns a
        ' new collection ordered by the given names instead of sorting in place.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IRoleBasedSecurityUserOrganizationUnitPermission)), oAttributes).Sort(sPropertyNames)
    End Function


End Class

End Namespace
