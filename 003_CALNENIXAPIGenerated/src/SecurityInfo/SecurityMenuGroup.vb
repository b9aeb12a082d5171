' SecurityMenuGroup is a business object for one security menu group row. It keeps no fields of
' its own: each property reads and writes through the base Getter and Setter by a property-name
' string. Those strings match the Name values that SecurityMenuGroups.InitializeSchema gives to
' the columns and child lists. The audit and concurrency values are exposed read-only. Accesss and
' Items hand back child collections through the same Getter. The shared PropertyDescriptors gives
' data binding a bindable property set in a fixed display order.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.Runtime.Serialization


Namespace SecurityInfo

  ''' <summary>
  ''' Marked Serializable and paired with the serialization constructor below, so instances can be
  ''' written to and restored from a serialization stream.
  ''' </summary>
  <Serializable()>
  <Description("Security Menu Group")>
  Public Class SecurityMenuGroup
    Inherits BusinessObject
    Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup


#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

      MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)

      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor: the base class rebuilds the object's state from the
    ''' SerializationInfo.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)

      MyBase.new(info, context)
    End Sub
#End Region


#Region "Shared Methods"
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Ties this item type to the SecurityMenuGroups collection class.
        Return GetType(CALNENIX.API.Generated.SecurityInfo.SecurityMenuGroups)
      End Get
    End Property
#End Region

    '  SECURITY_MENU_GROUP_ID ()
    Public Overridable Property SecurityMenuGroupId() As Int64 Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.SecurityMenuGroupId
      Get
        ' The key string must equal the Name set for this property in
        ' SecurityMenuGroups.InitializeSchema, because the value is looked up by that name.
        Return Me.Getter(Of Int64)("SecurityMenuGroupId")
      End Get
      Set(ByVal Value As Int64)
        Me.Setter("SecurityMenuGroupId", Value)
      End Set
    End Property

    '  MENU_GROUP (varchar 30)
    Public Overridable Property MenuGroup() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.MenuGroup
      Get
        Return Me.Getter(Of String)("MenuGroup")
      End Get
      Set(ByVal Value As String)
        Me.Setter("MenuGroup", Value)
      End Set
    End Property

    '  DISPLAY_SEQN (numeric 18)
    Public Overridable Property DisplaySeqn() As Int32 Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.DisplaySeqn
      Get
        Return Me.Getter(Of Int32)("DisplaySeqn")
      End Get
      Set(ByVal Value As Int32)
        Me.Setter("DisplaySeqn", Value)
      End Set
    End Property

    '  ADDOPER (varchar 20)
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.AddedBy
      Get
        ' AddedBy and the other audit values below have no setter, so callers cannot assign them
        ' through this class or the interface.
        Return Me.Getter(Of String)("AddedBy")
      End Get
    End Property

    '  ADDDATE (datetime )
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.AddedOn
      Get
        Return Me.Getter(Of Date)("AddedOn")
      End Get
    End Property

    '  MODOPER (varchar 20)
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.ChangedBy
      Get
        Return Me.Getter(Of String)("ChangedBy")
      End Get
    End Property

    '  MODDATE (datetime )
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.ChangedOn
      Get
        Return Me.Getter(Of Date)("ChangedOn")
      End Get
    End Property

    '  CONCURRENCY_ID (numeric 18)
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.ConcurrencyId
      Get
        ' Exposed read-only, like the audit values above, so callers cannot change the concurrency
        ' value through this class.
        Return Me.Getter(Of Int64)("ConcurrencyId")
      End Get
    End Property


    Public Overridable ReadOnly Property Accesss() As CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccesss Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.Accesss
      Get
        ' Child access records for this group; the schema links them through SecurityMenuGroupId,
        ' which is propagated to the child rows.
        Return Me.Getter(Of CALNENIX.API.SecurityInfo.ISecurityMenuGroupAccesss)("Accesss")
      End Get
    End Property

    Public Overridable ReadOnly Property Items() As CALNENIX.API.SecurityInfo.ISecurityMenuItems Implements CALNENIX.API.SecurityInfo.ISecurityMenuGroup.Items
      Get
        ' Child menu items, linked through SecurityMenuGroupId in the same way as Accesss.
        Return Me.Getter(Of CALNENIX.API.SecurityInfo.ISecurityMenuItems)("Items")
      End Get
    End Property


    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Dim sa(7) gives eight slots, 0 through 7, one per scalar property listed below.
      Dim sa(7) As String
      Dim aa(0) As Attribute
      sa(0) = "SecurityMenuGroupId"
      sa(1) = "MenuGroup"
      sa(2) = "DisplaySeqn"
      sa(3) = "AddedBy"
      sa(4) = "AddedOn"
      sa(5) = "ChangedBy"
      sa(6) = "ChangedOn"
      sa(7) = "ConcurrencyId"
      ' Only properties carrying Bindable(True) are returned by the type cache lookup.
      aa(0) = New BindableAttribute(True)
      Dim pdc As PropertyDescriptorCollection
      pdc = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(API.SecurityInfo.ISecurityMenuGroup)), aa)
      ' Sort(sa) places the named properties first, in the order given in sa, so bound grids show
      ' the ID first and ConcurrencyId last among them.
      Return pdc.Sort(sa)
    End Function

  End Class

End Namespace
