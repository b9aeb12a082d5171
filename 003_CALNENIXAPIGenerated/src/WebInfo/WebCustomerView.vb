' Exposes one read-only customer record for the web layer as a business object. Each property
' reads a named value through the inherited Getter, so the class keeps no fields of its own. The
' constructors only forward to BusinessObject, which decides how values arrive: from a container's
' DataRow, a schema, or serialized state. ContainerType names WebCustomerViewList as the
' collection type for these objects. The shared PropertyDescriptors gives data-binding consumers
' the Bindable properties in a fixed display order instead of the default one.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports System.Reflection

Namespace WebInfo

  <Serializable(),
   Description("Web Customer View")>
  Public Class WebCustomerView

    Inherits BusinessObject
    Implements CALNENIX.API.WebInfo.IWebCustomerView

    Public Sub New()
      Call MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is attached to its container without initial data
    ''' from a DataRow; what the base does without a row is decided there.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      Call MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      Call MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      Call MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Signature used when rebuilding an instance from serialized data; all state is restored by
    ''' the base constructor, since this class declares none.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      Call MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Lets framework code that works from an item find its list type, here WebCustomerViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(WebCustomerViewList)
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Master Customer Id")>
    Public Overridable ReadOnly Property MasterCustomerId As String Implements CALNENIX.API.WebInfo.IWebCustomerView.MasterCustomerId
      Get
        ' Each property passes its own name to Getter, so the string must match exactly; renaming
        ' a property without changing its string breaks the lookup.
        Return Getter("MasterCustomerId")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Customer Number")>
    Public Overridable ReadOnly Property SubCustomerId As Integer Implements CALNENIX.API.WebInfo.IWebCustomerView.SubCustomerId
      Get
        ' Bound controls caption this value "Customer Number", not its property name; it is the
        ' only Integer among the scalar properties.
        Return Getter("SubCustomerId")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Customer Organization Id")>
    Public Overridable ReadOnly Property CustomerOrganizationId As String Implements CALNENIX.API.WebInfo.IWebCustomerView.CustomerOrganizationId
      Get
        Return Getter("CustomerOrganizationId")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Customer Organization Unit Id")>
    Public Overridable ReadOnly Property CustomerOrganizationUnitId As String Implements CALNENIX.API.WebInfo.IWebCustomerView.CustomerOrganizationUnitId
      Get
        Return Getter("CustomerOrganizationUnitId")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Label Name")>
    Public Overridable ReadOnly Property LabelName As String Implements CALNENIX.API.WebInfo.IWebCustomerView.LabelName
      Get
        Return Getter("LabelName")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Name Prefix")>
    Public Overridable ReadOnly Property NamePrefix As String Implements CALNENIX.API.WebInfo.IWebCustomerView.NamePrefix
      Get
        Return Getter("NamePrefix")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("First Name")>
    Public Overridable ReadOnly Property FirstName As String Implements CALNENIX.API.WebInfo.IWebCustomerView.FirstName
      Get
        Return Getter("FirstName")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Middle Name")>
    Public Overridable ReadOnly Property MiddleName As String Implements CALNENIX.API.WebInfo.IWebCustomerView.MiddleName
      Get
        Return Getter("MiddleName")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Last Name")>
    Public Overridable ReadOnly Property LastName As String Implements CALNENIX.API.WebInfo.IWebCustomerView.LastName
      Get
        Return Getter("LastName")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Last, First Name")>
    Public Overridable ReadOnly Property LastFirstName As String Implements CALNENIX.API.WebInfo.IWebCustomerView.LastFirstName
      Get
        Return Getter("LastFirstName")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Name Suffix")>
    Public Overridable ReadOnly Property NameSuffix As String Implements CALNENIX.API.WebInfo.IWebCustomerView.NameSuffix
      Get
        Return Getter("NameSuffix")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("User Defined Field 1")>
    Public Overridable ReadOnly Property UserDefinedField1 As String Implements CALNENIX.API.WebInfo.IWebCustomerView.UserDefinedField1
      Get
        Return Getter("UserDefinedField1")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("User Defined Field 2")>
    Public Overridable ReadOnly Property UserDefinedField2 As String Implements CALNENIX.API.WebInfo.IWebCustomerView.UserDefinedField2
      Get
        Return Getter("UserDefinedField2")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("User Defined Field 3")>
    Public Overridable ReadOnly Property UserDefinedField3 As String Implements CALNENIX.API.WebInfo.IWebCustomerView.UserDefinedField3
      Get
        Return Getter("UserDefinedField3")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("User Defined Field 4")>
    Public Overridable ReadOnly Property UserDefinedField4 As String Implements CALNENIX.API.WebInfo.IWebCustomerView.UserDefinedField4
      Get
        Return Getter("UserDefinedField4")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("User Defined Field 5")>
    Public Overridable ReadOnly Property UserDefinedField5 As String Implements CALNENIX.API.WebInfo.IWebCustomerView.UserDefinedField5
      Get
        Return Getter("UserDefinedField5")
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Membership Renewals")>
    Public Overridable ReadOnly Property MembershipRenewals As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList Implements CALNENIX.API.WebInfo.IWebCustomerView.MembershipRenewals
      Get
        ' DirectCast succeeds only when the stored object already implements the list interface
        ' and throws InvalidCastException otherwise; a Nothing value is returned as Nothing.
        Return DirectCast(Getter("MembershipRenewals"), CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList)
      End Get
    End Property

    <Bindable(True)> <System.ComponentModel.DisplayName("Contact Information")>
    Public Overridable ReadOnly Property ContactInformation As CALNENIX.API.WebInfo.IWebCustomerContactView Implements CALNENIX.API.WebInfo.IWebCustomerView.ContactInformation
      Get
        ' Same cast rule as MembershipRenewals: the stored object must implement the contact view
        ' interface.
        Return DirectCast(Getter("ContactInformation"), CALNENIX.API.WebInfo.IWebCustomerContactView)
      End Get
    End Property

    ''' <summary>
    ''' Shadows the base member so a call made through this type gets this ordering; being Shared,
    ''' it describes the type and needs no instance.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      ' The upper bound 15 gives 16 slots, one for each scalar property; adding a property to the
      ' order means raising this bound as well.
      Dim sortOrder(15) As String
      sortOrder(0) = "MasterCustomerId"
      sortOrder(1) = "SubCustomerId"
      sortOrder(2) = "CustomerOrganizationId"
      sortOrder(3) = "CustomerOrganizationUnitId"
      sortOrder(4) = "LabelName"
      sortOrder(5) = "NamePrefix"
      sortOrder(6) = "FirstName"
      sortOrder(7) = "MiddleName"
      sortOrder(8) = "LastName"
      sortOrder(9) = "LastFirstName"
      sortOrder(10) = "NameSuffix"
      sortOrder(11) = "UserDefinedField1"
      sortOrder(12) = "UserDefinedField2"
      sortOrder(13) = "UserDefinedField3"
      sortOrder(14) = "UserDefinedField4"
      sortOrder(15) = "UserDefinedField5"
      ' The filter selects properties marked Bindable(True), which here covers MembershipRenewals
      ' and ContactInformation as well as the sixteen named above.
      Dim filter(0) As Attribute
      filter(0) = New BindableAttribute(True)
      ' Whatever class App maps the interface to is described, which need not be this class
      ' itself.
      Dim pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerView)), filter)
      ' Standard Sort puts the named properties first, in array order, and the rest after them
      ' alphabetically, so the two object-valued properties come last.
      Return pdc.Sort(sortOrder)

    End Function

  End Class

End Namespace
