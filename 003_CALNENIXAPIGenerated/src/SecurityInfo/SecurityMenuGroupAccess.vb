Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Namespace SecurityInfo
  ''' <summary>
  ''' Represents a security menu group access entry in the collection.
  ''' </summary>
  <Serializable(),
   System.ComponentModel.Description("Security Menu Group Access")>
  Public Class SecurityMenuGroupAccess
    Inherits BusinessObject
    Implements ISecurityMenuGroupAccess
#Region " Constructors "

    ''' <summary>
    ''' Initializes a new instance of a Security Menu Group Access object.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a Security Menu Group Access object.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing for Row creates the object with no backing data row.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a Security Menu Group Access object.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection,
                   ByVal Row As System.Data.DataRow)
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

#Region " Framework Methods "

    ''' <summary>
    ''' The Type of the owning collection type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' This names the concrete collection class directly, while the collection resolves its
        ' item type through App.GetAPITypeForInterface.
        ContainerType = GetType(SecurityMenuGroupAccesss)
      End Get
    End Property

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Organization Id
    ''' </summary>
    Public Overridable Shadows Property OrganizationId As String Implements ISecurityMenuGroupAccess.OrganizationId
      Get
        OrganizationId = CType(Me.Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        ' The name string must match the Name given to the field in the collection's schema, here
        ' "OrganizationId".
        Me.Setter("OrganizationId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Org Unit Id
    ''' </summary>
    Public Overridable Shadows Property OrganizationUnitId As String Implements ISecurityMenuGroupAccess.OrganizationUnitId
      Get
        OrganizationUnitId = CType(Me.Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Me.Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    ''' User Group
    ''' </summary>
    Public Overridable Shadows Property UserGroup As String Implements ISecurityMenuGroupAccess.UserGroup
      Get
        UserGroup = CType(Me.Getter("UserGroup"), String)
      End Get
      Set(ByVal Value As String)
        Me.Setter("UserGroup", Value)
      End Set
    End Property

    ''' <summary>
    ''' Security Menu Group Id 
    ''' </summary>
    Public Overridable Shadows Property SecurityMenuGroupId As Long Implements ISecurityMenuGroupAccess.SecurityMenuGroupId
      Get
        ' If Getter returns Nothing, CType yields 0 here rather than throwing; the same holds for
        ' AccessPrivilege and ConcurrencyId.
        SecurityMenuGroupId = CType(Me.Getter("SecurityMenuGroupId"), Long)
      End Get
      Set(ByVal Value As Long)
        Me.Setter("SecurityMenuGroupId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Access privilege
    ''' </summary>
    Public Overridable Shadows Property AccessPrivilege As Integer Implements ISecurityMenuGroupAccess.AccessPrivilege
      Get
        AccessPrivilege = CType(Me.Getter("AccessPrivilege"), Integer)
      End Get
      Set(ByVal value As Integer)
        Me.Setter("AccessPrivilege", value)
      End Set
    End Property

    ''' <summary>
    ''' The name of the user that added this record.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property AddedBy As String Implements ISecurityMenuGroupAccess.AddedBy
      Get
        ' The audit fields have no Set, so callers cannot change them through this type.
        AddedBy = CType(Me.Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' The date that this record was created.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property AddedOn As Date Implements ISecurityMenuGroupAccess.AddedOn
      Get
        AddedOn = CType(Me.Getter("AddedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' The name of the user that last modified this record.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property ChangedBy As String Implements ISecurityMenuGroupAccess.ChangedBy
      Get
        ChangedBy = CType(Me.Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' The date that this record was last modified.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property ChangedOn As Date Implements ISecurityMenuGroupAccess.ChangedOn
      Get
        ChangedOn = CType(Me.Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' ConcurrencyId -- used for data concurrency issues
    ''' </summary>
    Public Overridable Shadows ReadOnly Property ConcurrencyId As Long Implements ISecurityMenuGroupAccess.ConcurrencyId
      Get
        ConcurrencyId = CType(Me.Getter("ConcurrencyId"), Long)
      End Get
    End Property

    '''<summary>
    ''' Returns the property descriptors for the business object
    ''' which can themselves then be customized
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' sSort(9) declares indexes 0 to 9, which is ten names; adding a property to the sort order
      ' means raising this bound.
      Dim sSort(9) As String
      Dim Att(0) As System.Attribute
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection

      sSort(0) = "OrganizationId"
      sSort(1) = "OrganizationUnitId"
      sSort(2) = "UserGroup"
      sSort(3) = "SecurityMenuGroupId"
      sSort(4) = "AccessPrivilege"
      sSort(5) = "AddedBy"
      sSort(6) = "AddedOn"
      sSort(7) = "ChangedBy"
      sSort(8) = "ChangedOn"
      sSort(9) = "ConcurrencyId"
      Att(0) = New System.ComponentModel.BindableAttribute(True)
      ' The type is resolved from the interface, so the descriptors come from whatever type the
      ' application maps to ISecurityMenuGroupAccess.
      pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ISecurityMenuGroupAccess)), Att)
      ' Sort places the names in sSort first, in that order, and any other properties after them
      ' in the default order.
      Return pdc.Sort(sSort)
    End Function

#End Region

  End Class

End Namespace
