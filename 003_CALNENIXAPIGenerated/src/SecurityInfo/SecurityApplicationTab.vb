' Represents one security application tab record as a business object whose properties read and
' write named fields through the base class's Getter and Setter. The string keys those accessors
' use are the same names listed in PropertyDescriptors. ContainerType names
' SecurityApplicationTabs as the collection type for these records. The constructors only forward
' to the base, so the object can be built empty, attached to a collection with or without a data
' row, or rebuilt during deserialization. Audit and concurrency values are read-only, while the
' tab-level, description and help fields can be assigned.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Visibility

Namespace SecurityInfo


#Region "Security Application Tab class"
''' <summary>
''' This provides a representation of a single object.
''' </summary>
<Serializable()>
<ComponentModel.Description("Security Application Tab")>
Public Class SecurityApplicationTab

	Inherits BusinessObject
	Implements CALNENIX.API.SecurityInfo.ISecurityApplicationTab


#Region " PropertyDescriptors "

   ''' <summary>
   ''' Builds the ordered list of bindable properties. It requests the properties of the type
   ''' resolved for ISecurityApplicationTab, with Bindable(True) as the attribute filter. Sort then
   ''' puts them in the order of the props array, and any property not named there follows in
   ''' default order.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' A name here that matches no property is skipped by Sort, so a renamed property falls to
      ' the unordered tail instead of keeping its place.
      Dim props() As String = New String() {"Application", "TabLevel1", "TabLevel2", "TabLevel3", "Description", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ContextHelpId"}
      Dim attributes() As Attribute = New Attribute() {New ComponentModel.BindableAttribute(True)}
      Dim pdc As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISecurityApplicationTab)), attributes)
      Return pdc.Sort(props)
   End Function

#End Region

#Region " Constructors "
   ''' <summary>
   ''' Creates a new SecurityApplicationTab Object
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(Container As IBusinessObjectCollection)
      ' Nothing is passed for the row, so the object joins its container without a supplied data
      ' row.
      MyBase.new(Container, Nothing)
   End Sub

   Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.new(Container, Row)
   End Sub

   ''' <summary>
   ''' Used to apply Schema during deserialization.
   ''' </summary>
   Public Sub New(Schema As ISchema)
      MyBase.new(Schema)
   End Sub

   ''' <summary>
   ''' This is the constructor signature runtime serialization uses to rebuild the object, and the
   ''' base constructor restores the state.
   ''' </summary>
   Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.new(info, context)
   End Sub

#End Region

#Region " Container Factory "

   ''' <summary>
   ''' Returns a new container
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType As Type
      Get
         Return GetType(SecurityApplicationTabs)
      End Get
   End Property


#Region " Application Property Code "

   Public Overridable Property [Application] As String Implements ISecurityApplicationTab.Application
      Get
         ' Getter's result is cast with CType, so the key string must match the one used by the
         ' setter and the name in PropertyDescriptors.
         Return CType(Getter("Application"), String)
      End Get
      Set(Value As String)
         Setter("Application", Value)
      End Set
   End Property


#End Region

#Region " TabLevel1 Property Code "

   Public Overridable Property TabLevel1 As String Implements ISecurityApplicationTab.TabLevel1
      Get
         Return CType(Getter("TabLevel1"), String)
      End Get
      Set(Value As String)
         Setter("TabLevel1", Value)
      End Set
   End Property


#End Region

#Region " TabLevel2 Property Code "

   Public Overridable Property TabLevel2 As String Implements ISecurityApplicationTab.TabLevel2
      Get
         Return CType(Getter("TabLevel2"), String)
      End Get
      Set(Value As String)
         Setter("TabLevel2", Value)
      End Set
   End Property


#End Region

#Region " TabLevel3 Property Code "

   Public Overridable Property TabLevel3 As String Implements ISecurityApplicationTab.TabLevel3
      Get
         Return CType(Getter("TabLevel3"), String)
      End Get
      Set(Value As String)
         Setter("TabLevel3", Value)
      End Set
   End Property


#End Region

#Region " Description Property Code "

   Public Overridable Property Description As String Implements ISecurityApplicationTab.Description
      Get
         Return CType(Getter("Description"), String)
      End Get
      Set(Value As String)
         Setter("Description", Value)
      End Set
   End Property


#End Region

#Region " AddedBy Property Code "

   ''' <summary>
   ''' The audit fields and ConcurrencyId have no setter, so callers can read them but cannot assign
   ''' them through this class or its interface.
   ''' </summary>
   Public Overridable ReadOnly Property AddedBy As String Implements ISecurityApplicationTab.AddedBy
      Get
         Return CType(Getter("AddedBy"), String)
      End Get
   End Property


#End Region

#Region " AddedOn Property Code "

   Public Overridable ReadOnly Property AddedOn As DateTime Implements ISecurityApplicationTab.AddedOn
      Get
         ' CType turns a Nothing value into the default DateTime, while a stored value that cannot
         ' convert to DateTime raises InvalidCastException.
         Return CType(Getter("AddedOn"), DateTime)
      End Get
   End Property


#End Region

#Region " ChangedBy Property Code "

   Public Overridable ReadOnly Property ChangedBy As String Implements ISecurityApplicationTab.ChangedBy
      Get
         Return CType(Getter("ChangedBy"), String)
      End Get
   End Property


#End Region

#Region " ChangedOn Property Code "

   Public Overridable ReadOnly Property ChangedOn As DateTime Implements ISecurityApplicationTab.ChangedOn
      Get
         Return CType(Getter("ChangedOn"), DateTime)
      End Get
   End Property


#End Region

#Region " ConcurrencyId Property Code "

   Public Overridable ReadOnly Property ConcurrencyId As Long Implements ISecurityApplicationTab.ConcurrencyId
      Get
         ' A Nothing value becomes 0 through CType, so a zero here does not tell an unset value
         ' from a stored zero.
         Return CType(Getter("ConcurrencyId"), Long)
      End Get
   End Property


#End Region

#Region " ContextHelpId Property Code "

   Public Overridable Property ContextHelpId As String Implements ISecurityApplicationTab.ContextHelpId
      Get
         Return CType(Getter("ContextHelpId"), String)
      End Get
      Set(Value As String)
         Setter("ContextHelpId", Value)
      End Set
   End Property


#End Region

#End Region


End Class

#End Region


End Namespace
