Namespace PersonaSecurityInfo

  ''' -----------------------------------------------------------------------------
  ''' Project	 : CslaGeneratorNamespaceBusinessObjectGen
  ''' Class	 : PersonaSecurityPermission
  ''' 
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' A PersonaSecurityPermission object represents the data on one row of the PSM_PERMISSION table.
  ''' </summary>
  ''' -----------------------------------------------------------------------------
  <Serializable(), System.ComponentModel.Description("Persona Security Permission")> _
  Public Class PersonaSecurityPermission
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermission

    ''' <summary>
    ''' This field is Friend so other code in this assembly can set it. Nothing in this class
    ''' assigns it, and it is not a row column.
    ''' </summary>
    Friend _IsObjectStateAdded As Boolean

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
      ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(PersonaSecurityPermissions)
      End Get
    End Property


    ''' <summary>
    ''' A code property displays the type of application for the permission. .
    ''' </summary>
    Public Overridable Property ApplicationTypeCode() As CALNENIX.API.Core.ICode Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.ApplicationTypeCode
      Get
        Return CType(Me.Getter("ApplicationTypeCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal value As CALNENIX.API.Core.ICode)
        Me.Setter("ApplicationTypeCode", value)
      End Set
    End Property

    ''' <summary>
    ''' A code property displays the type of application for the permission. .
    ''' </summary>
    Public Overloads Property ApplicationTypeCodeString() As String Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.ApplicationTypeCodeString
      Get
        ' This reads the same ApplicationTypeCode property as the code object view, so the string
        ' and the object always stay in step.
        Return Me.Getter("ApplicationTypeCode", True)
      End Get
      Set(ByVal value As String)
        ' The value is looked up in the list of the current ApplicationTypeCode. That property
        ' must already hold a code object before this setter runs; otherwise the call throws on
        ' Nothing.
        Me.ApplicationTypeCode = Me.ApplicationTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' This value property displays the PERMISSION_DESCR column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable Property PermissionDescription() As String Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.PermissionDescription
      Get
        Return Me.Getter("PermissionDescription")
      End Get
      Set(ByVal value As String)
        Me.Setter("PermissionDescription", value)
      End Set
    End Property

    ''' <summary>
    ''' This value property displays the ADDOPER column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.AddedBy
      Get
        Return Me.Getter("AddedBy")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the ADDDATE column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.AddedOn
      Get
        Return Me.Getter("AddedOn")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the MODOPER column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.ChangedBy
      Get
        Return Me.Getter("ChangedBy")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the MODDATE column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.ChangedOn
      Get
        Return Me.Getter("ChangedOn")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the CONCURRENCY_ID column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.ConcurrencyId
      Get
        Return Me.Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' This value property displays the PERMISSION_CODE column from the PSM_PERMISSION table.
    ''' </summary>
    Public Overridable Property PermissionCode() As String Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.PermissionCode
      Get
        ' The collection's schema marks this key column read-only on update.
        Return Me.Getter("PermissionCode")
      End Get
      Set(ByVal value As String)
        Me.Setter("PermissionCode", value)
      End Set
    End Property


    ''' <summary>
    ''' This list property displays the Application Permissions.
    ''' </summary>
    Public Overridable ReadOnly Property MemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.MemberApplicationPermissions
      Get
        Return CType(Me.Getter("MemberApplicationPermissions"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
      End Get
    End Property

    Public Overridable ReadOnly Property IsObjectStateAdded() As Boolean Implements API.PersonaSecurityInfo.IPersonaSecurityPermission.IsObjectStateAdded
      Get
        Return _IsObjectStateAdded
      End Get
    End Property


    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' (7) is the upper bound, so the array holds eight names, 0 to 7.
      Dim propertyNames(7) As String
      propertyNames(0) = "ApplicationTypeCode"
      propertyNames(1) = "PermissionDescription"
      propertyNames(2) = "AddedBy"
      propertyNames(3) = "AddedOn"
      propertyNames(4) = "ChangedBy"
      propertyNames(5) = "ChangedOn"
      propertyNames(6) = "ConcurrencyId"
      propertyNames(7) = "PermissionCode"

      Dim attributes(0) As System.Attribute
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Only Bindable(True) properties are returned, and Sort lists these eight first in array
      ' order, with the rest alphabetical. MemberApplicationPermissions and IsObjectStateAdded
      ' appear only if they carry that attribute.
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityPermission)), attributes)
      Return pdc.Sort(propertyNames)
    End Function


  End Class

End Namespace
