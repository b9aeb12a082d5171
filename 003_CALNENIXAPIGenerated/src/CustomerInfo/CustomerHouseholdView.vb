' Exposes one household-membership record as typed properties, almost all read-only, each read
' from the inherited Getter by field name and converted with CStr, CInt, CDate, CBool or CType.
' Every constructor only forwards its arguments to BusinessObject, so the object can start empty,
' be tied to a collection, be backed by a DataRow, be built from a schema, or be rebuilt during
' deserialization. ContainerType names the list type that holds these objects. PropertyDescriptors
' supplies the bindable properties in a fixed display order for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  <Serializable(),
  Description("Household View")>
  Public Class CustomerHouseholdView
    Inherits BusinessObject
    Implements ICustomerHouseholdView

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Same as the two-argument constructor, with Nothing passed in place of a DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                   ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, _
                  ByVal context As StreamingContext)
      ' Signature .NET serialization calls to rebuild the object; all restoring of state is left
      ' to the base class.
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Reports CustomerHouseholdViewList as the collection type that holds these objects.
        Return GetType(CustomerHouseholdViewList)
      End Get
    End Property

#Region " Properties "

    Public Overridable ReadOnly Property MasterCustomerId As String Implements ICustomerHouseholdView.MasterCustomerId
      Get
        Return CStr(Getter("MasterCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property SubCustomerId As Integer Implements ICustomerHouseholdView.SubCustomerId
      Get
        ' CInt turns Nothing into 0 but throws InvalidCastException if Getter returns
        ' DBNull.Value; CDate and CBool below follow the same VB conversion rules.
        Return CInt(Getter("SubCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property BeginDate As DateTime Implements ICustomerHouseholdView.BeginDate
      Get
        Return CDate(Getter("BeginDate"))
      End Get
    End Property

    Public Overridable ReadOnly Property EndDate As DateTime Implements ICustomerHouseholdView.EndDate
      Get
        Return CDate(Getter("EndDate"))
      End Get
    End Property

    Public Overridable ReadOnly Property HouseholdRoleCode As ICode Implements ICustomerHouseholdView.HouseholdRoleCode
      Get
        Return CType(Getter("HouseholdRoleCode"), ICode)
      End Get
    End Property

    Public ReadOnly Property HouseholdRoleCodeString As String Implements ICustomerHouseholdView.HouseholdRoleCodeString
      Get
        ' Reads the same field as HouseholdRoleCode, but passes True to Getter and converts the
        ' result with CStr rather than to ICode.
        Return CStr(Getter("HouseholdRoleCode", True))
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerHouseholdId As String Implements ICustomerHouseholdView.CustomerHouseholdId
      Get
        Return CStr(Getter("CustomerHouseholdId"))
      End Get
    End Property

    Public Overridable ReadOnly Property HouseholdName As String Implements ICustomerHouseholdView.HouseholdName
      Get
        Return CStr(Getter("HouseholdName"))
      End Get
    End Property

    Public Overridable ReadOnly Property HouseholdClassCode As ICode Implements ICustomerHouseholdView.HouseholdClassCode
      Get
        Return CType(Getter("HouseholdClassCode"), ICode)
      End Get
    End Property

    Public ReadOnly Property HouseholdClassCodeString As String Implements ICustomerHouseholdView.HouseholdClassCodeString
      Get
        Return CStr(Getter("HouseholdClassCode", True))
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerInfo As ICustomer Implements ICustomerHouseholdView.CustomerInfo
      Get
        Return CType(Getter("CustomerInfo"), ICustomer)
      End Get
    End Property

    Public Overridable Property MKT800EmailMessageCode As String Implements ICustomerHouseholdView.MKT800EmailMessageCode
      Get
        Return CStr(Getter("MKT800EmailMessageCode"))
      End Get
      Set(ByVal Value As String)
        ' The only property with a setter; writes go through the inherited Setter under the same
        ' field name the getter reads.
        Setter("MKT800EmailMessageCode", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property HouseholdOnlyFlag As Boolean Implements ICustomerHouseholdView.HouseholdOnlyFlag
      Get
        Return CBool(Getter("HouseholdOnlyFlag"))
      End Get
    End Property

#End Region

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim attributes As Attribute()
      Dim properties As PropertyDescriptorCollection
      ' Ten slots, indexes 0 to 9, one per listed property; CustomerInfo and the two *CodeString
      ' properties are not listed.
      Dim names(9) As String
      attributes = New Attribute(0) {}
      names(0) = "MasterCustomerId"
      names(1) = "SubCustomerId"
      names(2) = "BeginDate"
      names(3) = "EndDate"
      names(4) = "HouseholdRoleCode"
      names(5) = "CustomerHouseholdId"
      names(6) = "HouseholdName"
      names(7) = "HouseholdClassCode"
      names(8) = "MKT800EmailMessageCode"
      names(9) = "HouseholdOnlyFlag"
      ' Only properties marked Bindable(True) pass the filter used below.
      attributes(0) = New BindableAttribute(True)
      properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerHouseholdView)), attributes)
      ' The ten names come first in this order; any other property that passed the filter follows
      ' in the collection's default, usually alphabetical, sort.
      Return properties.Sort(names)
    End Function

  End Class

End Namespace
