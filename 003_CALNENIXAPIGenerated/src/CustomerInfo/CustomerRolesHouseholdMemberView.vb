' Exposes one row of the customer roles household member view as a read-only business object. Each
' property reads its value by name through the inherited Getter and converts it with a Visual
' Basic conversion function, so every string key here must match a Name that the list class
' registers in its schema. ContainerType ties each item to CustomerRolesHouseholdMemberViewList.
' The shared PropertyDescriptors returns the bindable properties in a fixed order, and the list's
' own PropertyDescriptors reaches it by reflection.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace CustomerInfo
<Global.System.Serializable(), _
 Global.System.ComponentModel.Description("Customer Roles Household Member View")> _
Public Class CustomerRolesHouseholdMemberView
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView
    
    
    ''' <summary>
    ''' The constructors only forward to BusinessObject. The single-collection overload passes
    ''' Nothing as the row, and the SerializationInfo overload is the one runtime serialization
    ''' calls to rebuild this Serializable object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Points the item at its collection type, pairing this class with
            ' CustomerRolesHouseholdMemberViewList.
            Return GetType(CustomerRolesHouseholdMemberViewList)
        End Get
    End Property
    
    ''' <summary>
    ''' Customer Household Member Id
    ''' **** CUS_HH_Member_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.CustomerHouseholdMemberId
        Get
            ' The key passed to Getter must equal a Name in the list schema. If Getter yields
            ' Nothing, CLng gives 0, while a DBNull value would make the conversion throw
            ' InvalidCastException.
            Return CLng(Me.Getter("CustomerHouseholdMemberId"))
        End Get
    End Property
    
    ''' <summary>
    ''' Customer Household Id
    ''' **** CUS_Household_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.CustomerHouseholdId
        Get
            ' CStr passes Nothing through as Nothing rather than an empty string, so callers of
            ' the string properties must be ready for a null value.
            Return CStr(Me.Getter("CustomerHouseholdId"))
        End Get
    End Property
    
    ''' <summary>
    ''' Last First Name
    ''' **** LAST_FIRST_NAME ****
    ''' </summary>
    Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.LastFirstName
        Get
            Return CStr(Me.Getter("LastFirstName"))
        End Get
    End Property
    
    ''' <summary>
    ''' Organization Id
    ''' **** ORG_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.OrganizationId
        Get
            Return CStr(Me.Getter("OrganizationId"))
        End Get
    End Property
    
    ''' <summary>
    ''' Organization Unit Id
    ''' **** ORG_UNIT_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.OrganizationUnitId
        Get
            Return CStr(Me.Getter("OrganizationUnitId"))
        End Get
    End Property
    
    ''' <summary>
    ''' Master Customer Id
    ''' **** MASTER_CUSTOMER_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.MasterCustomerId
        Get
            Return CStr(Me.Getter("MasterCustomerId"))
        End Get
    End Property
    
    ''' <summary>
    ''' Sub Customer Id
    ''' **** SUB_CUSTOMER_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.SubCustomerId
        Get
            Return CInt(Me.Getter("SubCustomerId"))
        End Get
    End Property
    
    ''' <summary>
    ''' Constituent Role
    ''' **** CONSTITUENT_ROLE_CODE ****
    ''' </summary>
    Public Overridable ReadOnly Property ConstituentRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.ConstituentRoleCode
        Get
            ' This is a cast, not a conversion: the stored value must already implement ICode or
            ' CType throws, and Nothing passes through unchanged.
            Return CType(Me.Getter("ConstituentRoleCode"),CALNENIX.API.Core.ICode)
        End Get
    End Property
    
    Public ReadOnly Property ConstituentRoleCodeString() As String
        Get
            ' Calls the two-argument Getter overload with True and casts the result to String.
            ' Unlike the other properties, it has no Implements clause and is not Overridable, so
            ' it is reachable only through this class and not through the interface.
            Return CType(Me.Getter("ConstituentRoleCode", true),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Display Order
    ''' **** DISPLAY_ORDER ****
    ''' </summary>
    Public Overridable ReadOnly Property DisplayOrder() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.DisplayOrder
        Get
            Return CInt(Me.Getter("DisplayOrder"))
        End Get
    End Property
    
    ''' <summary>
    ''' Primary
    ''' **** PRIMARY_FLAG ****
    ''' </summary>
    Public Overridable ReadOnly Property PrimaryFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.PrimaryFlag
        Get
            ' CBool turns Nothing into False, so an unset flag reads the same as a stored False.
            Return CBool(Me.Getter("PrimaryFlag"))
        End Get
    End Property
    
    ''' <summary>
    ''' Begin Date
    ''' **** BEGIN_DATE ****
    ''' </summary>
    Public Overridable ReadOnly Property BeginDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.BeginDate
        Get
            ' If Getter yields Nothing, CDate returns DateTime.MinValue. EndDate below behaves the
            ' same way, which matters because the schema does not mark EndDate as required.
            Return CDate(Me.Getter("BeginDate"))
        End Get
    End Property
    
    ''' <summary>
    ''' End Date
    ''' **** END_DATE ****
    ''' </summary>
    Public Overridable ReadOnly Property EndDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.EndDate
        Get
            Return CDate(Me.Getter("EndDate"))
        End Get
    End Property
    
    ''' <summary>
    ''' Active
    ''' **** ACTIVE_FLAG ****
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.ActiveFlag
        Get
            Return CBool(Me.Getter("ActiveFlag"))
        End Get
    End Property
    
    ''' <summary>
    ''' Comments
    ''' **** COMMENTS ****
    ''' </summary>
    Public Overridable ReadOnly Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.Comments
        Get
            Return CStr(Me.Getter("Comments"))
        End Get
    End Property
    
    ''' <summary>
    ''' Customer Constituent Role Id
    ''' **** CUS_CONSTITUENT_ROLE_ID ****
    ''' </summary>
    Public Overridable ReadOnly Property CustomerConstituentRoleId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView.CustomerConstituentRoleId
        Get
            Return CLng(Me.Getter("CustomerConstituentRoleId"))
        End Get
    End Property
    
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Visual Basic array bounds are inclusive, so propertyNames(14) holds 15 names, one per
        ' interface property. ConstituentRoleCodeString is not among them.
        Dim propertyNames(14) As String
        Dim attributes(0) As Global.System.Attribute
        propertyNames(0) = "CustomerHouseholdMemberId"
        propertyNames(1) = "CustomerHouseholdId"
        propertyNames(2) = "LastFirstName"
        propertyNames(3) = "OrganizationId"
        propertyNames(4) = "OrganizationUnitId"
        propertyNames(5) = "MasterCustomerId"
        propertyNames(6) = "SubCustomerId"
        propertyNames(7) = "ConstituentRoleCode"
        propertyNames(8) = "DisplayOrder"
        propertyNames(9) = "PrimaryFlag"
        propertyNames(10) = "BeginDate"
        propertyNames(11) = "EndDate"
        propertyNames(12) = "ActiveFlag"
        propertyNames(13) = "Comments"
        propertyNames(14) = "CustomerConstituentRoleId"
        ' This single BindableAttribute(True) is the filter passed along with the type lookup.
        attributes(0) = New BindableAttribute(true)
        ' The descriptors come from the type that App maps the interface to, not directly from
        ' this class's own type.
        Dim coll As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberView)),attributes)
        ' PropertyDescriptorCollection.Sort puts the named descriptors first, in array order:
        ' CustomerHouseholdMemberId comes first and CustomerConstituentRoleId fifteenth. Any other
        ' descriptors follow in the collection's default order.
        Return coll.Sort(propertyNames)
    End Function
End Class
End Namespace
