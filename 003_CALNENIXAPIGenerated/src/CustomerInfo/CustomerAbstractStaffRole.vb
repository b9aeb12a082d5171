' Presents one customer abstract staff role as typed properties over the base business object's
' field storage. Each property reads through Getter and writes through Setter under the field's
' name, converting the result with CLng, CStr, CInt, CBool, CDate or CType, so the class holds no
' fields of its own. Code-valued fields come in pairs: an ICode property and a String property
' that turns text into a code through the current code's List. The audit, active and concurrency
' fields are read-only here. The shared PropertyDescriptors gives binding code an ordered set of
' bindable properties.
Imports System.ComponentModel

Namespace CustomerInfo

  <Serializable()>
  <Description("Customer Abstract Staff Role")>
  Public Class CustomerAbstractStaffRole
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole

    Public Sub New()
    End Sub

    '*      Constructor required for collections and Columns.
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object starts without a DataRow. Use the two-argument
      ' overload when a row already exists.
      MyBase.New(Container, Nothing)
    End Sub

    '*      Row may be provided in the case of constructing a singlar business object for use with collections
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      ' The row is handed to the base unchanged, and the base's Getter and Setter work from it.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    '* Used to support serialization
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Hands the SerializationInfo and StreamingContext to the base so that its stored state is
      ' rebuilt there. This class adds nothing of its own to serialize.
      MyBase.New(info, context)
    End Sub

    '*      Returns the Type of the Collection
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Names the plural collection type that holds these objects. The collection-aware
        ' constructors above receive an instance of such a container.
        Return GetType(CustomerAbstractStaffRoles)
      End Get
    End Property

    Public Overridable Property CustomerAbstractRoleId As Long Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.CustomerAbstractRoleId
      Get
        ' Every getter converts whatever Getter returns for the named field. A value that the
        ' conversion cannot handle raises an InvalidCastException at the call site, not inside the
        ' base.
        Return CLng(Getter("CustomerAbstractRoleId"))
      End Get
      Set(ByVal Value As Long)
        Setter("CustomerAbstractRoleId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.OrganizationId
      Get
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.MasterCustomerId
      Get
        Return CStr(Getter("MasterCustomerId"))
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.SubCustomerId
      Get
        Return CInt(Getter("SubCustomerId"))
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property StaffRoleCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.StaffRoleCode
      Get
        ' Hands back the ICode object stored under the field. Callers that need plain text use
        ' StaffRoleCodeString.
        Return CType(Getter("StaffRoleCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("StaffRoleCode", Value)
      End Set
    End Property

    Public Property StaffRoleCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.StaffRoleCodeString
      Get
        ' Reads the same StaffRoleCode field, but passes True as Getter's second argument and
        ' converts the result with CStr.
        Return CStr(Getter("StaffRoleCode", True))
      End Get
      Set(ByVal Value As String)
        ' Looks up Value in the list reached from the code object the property already holds, then
        ' stores the resulting code through StaffRoleCode's own setter. StaffRoleCode must
        ' therefore be non-Nothing before this runs, or the List call throws a
        ' NullReferenceException.
        StaffRoleCode = StaffRoleCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property AdministratorFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.AdministratorFlag
      Get
        Return CBool(Getter("AdministratorFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("AdministratorFlag", Value)
      End Set
    End Property

    Public Overridable Property BeginDate As Date Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.BeginDate
      Get
        Return CDate(Getter("BeginDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("BeginDate", Value)
      End Set
    End Property

    Public Overridable Property EndDate As Date Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.EndDate
      Get
        Return CDate(Getter("EndDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("EndDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' This property and the audit and concurrency properties below have no setter. They can change
    ''' only through the base object or its row, not through this class.
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.ActiveFlag
      Get
        Return CBool(Getter("ActiveFlag"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.CustomerInfo
      Get
        ' Returns the related customer stored under the field name CustomerInfo, cast to
        ' ICustomer. The property is read-only and is left out of PropertyDescriptors' sort list.
        Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    Public Overridable Property DefaultCallCode As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.DefaultCallCode
      Get
        Return CStr(Getter("DefaultCallCode"))
      End Get
      Set(ByVal Value As String)
        Setter("DefaultCallCode", Value)
      End Set
    End Property

    Public Overridable Property DefaultSubmissionTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.DefaultSubmissionTypeCode
      Get
        Return CType(Getter("DefaultSubmissionTypeCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DefaultSubmissionTypeCode", Value)
      End Set
    End Property

    Public Property DefaultSubmissionTypeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.DefaultSubmissionTypeCodeString
      Get
        ' Works the same way as StaffRoleCodeString, here for the DefaultSubmissionTypeCode field.
        Return CStr(Getter("DefaultSubmissionTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through the list of the current DefaultSubmissionTypeCode, so that
        ' property must already hold a code object.
        DefaultSubmissionTypeCode = DefaultSubmissionTypeCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' Unlike the other two code fields, this one is a plain String with no ICode counterpart and
    ''' no lookup.
    ''' </summary>
    Public Overridable Property DefaultAbstractSubmissionTypeCode As String Implements CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole.DefaultAbstractSubmissionTypeCode
      Get
        Return CStr(Getter("DefaultAbstractSubmissionTypeCode"))
      End Get
      Set(ByVal Value As String)
        Setter("DefaultAbstractSubmissionTypeCode", Value)
      End Set
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Gives the display and binding order. PropertyDescriptorCollection.Sort puts these names
      ' first in this order and appends any other returned descriptors, such as CustomerInfo or
      ' the String variants, in name order after them.
      Dim SortList() As String = {
        "CustomerAbstractRoleId",
        "OrganizationId",
        "OrganizationUnitId",
        "MasterCustomerId",
        "SubCustomerId",
        "StaffRoleCode",
        "AdministratorFlag",
        "BeginDate",
        "EndDate",
        "ActiveFlag",
        "AddedOn",
        "AddedBy",
        "ChangedOn",
        "ChangedBy",
        "ConcurrencyId",
        "DefaultCallCode",
        "DefaultSubmissionTypeCode",
        "DefaultAbstractSubmissionTypeCode"
        }

      Dim Attribs(0) As Attribute
      ' The lone BindableAttribute(True) is passed as the attribute filter for the property
      ' lookup.
      Attribs(0) = New System.ComponentModel.BindableAttribute(True)
      ' Properties are read from the type App.GetAPITypeForInterface returns for
      ' ICustomerAbstractStaffRole, not from this class directly. The result therefore follows
      ' whatever type that lookup yields.
      PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRole)), Attribs).Sort(SortList)
    End Function

  End Class

End Namespace
