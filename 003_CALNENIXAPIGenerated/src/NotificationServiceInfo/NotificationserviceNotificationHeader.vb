' Represents one notification header record as a business object whose typed properties are thin
' wrappers over the base class Getter and Setter, keyed by property-name strings. Those names must
' match the names declared in NotificationserviceNotificationHeaders.InitializeSchema, which maps
' each one to a column of NTS_NOTIFICATION_HEADER. The two organization code properties each have
' a String companion. The companion reads through a second Getter overload and writes by looking
' up the text in the current code's List. The audit fields and ConcurrencyId have no setter here,
' and the two child lists are read-only too. The shared PropertyDescriptors gives data binding the
' twelve value fields in a fixed order.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace NotificationServiceInfo

  '''<summary>NotificationserviceNotificationHeader business object class</summary>
  <Serializable(), _
  ComponentModel.Description("Notificationservice Notification Header")> _
  Public Class NotificationserviceNotificationHeader
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader

#Region "Constructors"
    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base BusinessObject.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Same as the container-and-row constructor but with no DataRow, so the item starts without a
    ''' backing row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Builds an item owned by Container and backed by Row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds an item from an explicit schema rather than from a container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub
#End Region

#Region "System Code"

    ''' <summary>
    ''' Deserialization constructor; it only forwards info and context to the base, so no state of
    ''' this class is restored beyond what the base handles.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

		''' <summary>
		''' Names the collection class whose InitializeSchema declares every property key this class
		''' passes to Getter and Setter.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(NotificationserviceNotificationHeaders)
			End Get
		End Property

#End Region 'System Code

#Region "Business Code"


    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the HeaderId property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The HeaderId property is a Long type.</value>
    Public Overridable Property [HeaderId]() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.HeaderId
      Get
        ' The string key must equal the schema Name "HeaderId" exactly; a mismatch compiles fine
        ' and is only seen at run time.
        Return Getter("HeaderId")
      End Get
      Set(Value As Long)
        Setter("HeaderId", Value)
      End Set
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the OrganizationId property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The OrganizationId property is a ICode type.</value>
    Public Overridable Property [OrganizationId]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("OrganizationId", Value)
      End Set
    End Property

		Public Property [OrganizationIdString]() As String
			Get
				' Uses the two-argument Getter overload with True, unlike OrganizationId, and
				' returns the result as a String.
				Return Getter("OrganizationId", True)
			End Get
			Set(value As String)
				' Calls List on the current OrganizationId value, so OrganizationId must already
				' hold a code object; if it is Nothing, this member call throws. The looked-up
				' entry is converted back with ToCodeObject and stored through the typed setter.
				OrganizationId = OrganizationId.List(value).ToCodeObject()
			End Set
		End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the OrganizationUnitId property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The OrganizationUnitId property is a ICode type.</value>
    Public Overridable Property [OrganizationUnitId]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

		Public Property [OrganizationUnitIdString]() As String
			Get
				' Same text-form read as OrganizationIdString, but for the unit code.
				Return Getter("OrganizationUnitId", True)
			End Get
			Set(value As String)
				' Looks the text up through the current unit code's List, so OrganizationUnitId
				' must not be Nothing. The schema gives the unit code an ORG_ID parameter, which
				' ties the unit to OrganizationId.
				OrganizationUnitId = OrganizationUnitId.List(value).ToCodeObject()
			End Set
		End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the HeaderName property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The HeaderName property is a String type.</value>
    Public Overridable Property [HeaderName]() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.HeaderName
      Get
        Return Getter("HeaderName")
      End Get
      Set(Value As String)
        ' The schema caps HeaderName at 255 characters and marks it required.
        Setter("HeaderName", Value)
      End Set
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the HeaderDescription property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The HeaderDescription property is a String type.</value>
    Public Overridable Property [HeaderDescription]() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.HeaderDescription
      Get
        Return Getter("HeaderDescription")
      End Get
      Set(Value As String)
        Setter("HeaderDescription", Value)
      End Set
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the HeaderText property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The HeaderText property is a String type.</value>
    Public Overridable Property [HeaderText]() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.HeaderText
      Get
        Return Getter("HeaderText")
      End Get
      Set(Value As String)
        ' The schema marks HeaderText as required and caps it at 8000 characters.
        Setter("HeaderText", Value)
      End Set
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets or sets the ActiveFlag property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The ActiveFlag property is a Boolean type.</value>
    Public Overridable Property [ActiveFlag]() As Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.ActiveFlag
      Get
        ' The schema gives ActiveFlag a default of True and does not mark it required.
        Return Getter("ActiveFlag")
      End Get
      Set(Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets the AddedBy property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The AddedBy property is a String type.</value>
    Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.AddedBy
      Get
        ' There is no setter, so callers of this class cannot assign AddedBy. The schema stores it
        ' in ADDOPER as uppercase text of at most 20 characters.
        Return Getter("AddedBy")
      End Get
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets the AddedOn property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The AddedOn property is a Date type.</value>
    Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.AddedOn
      Get
        ' Read-only. The schema default for AddedOn is the date on which the schema was built.
        Return Getter("AddedOn")
      End Get
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets the ChangedBy property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The ChangedBy property is a String type.</value>
    Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets the ChangedOn property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The ChangedOn property is a Date type.</value>
    Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    ''' ---------------------------------------------------------------------------------
    '''<Summary>Gets the ConcurrencyId property</Summary>
    ''' ---------------------------------------------------------------------------------
    '''<value>The ConcurrencyId property is a Long type.</value>
    Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.ConcurrencyId
      Get
        ' Read-only. The schema gives it a default of 0 and a range of ±999999999999.
        Return Getter("ConcurrencyId")
      End Get
    End Property


		Public Overridable ReadOnly Property Notifications() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.Notifications
			Get
				' Child notifications. The schema links this header's HeaderId to each child's
				' EmailHeaderId, with cascading update and delete.
				Return Getter("Notifications")
			End Get
		End Property

		Public Overridable ReadOnly Property AlternateTemplates() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader.AlternateTemplates
			Get
				' Child alternate templates, linked through the same HeaderId to EmailHeaderId
				' pair as Notifications.
				Return Getter("AlternateTemplates")
			End Get
		End Property

    ''' <summary>
    ''' Returns bindable descriptors ordered by Names. Notifications and AlternateTemplates are not
    ''' in Names, so they receive no explicit position in the sort.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' A VB upper bound of 11 gives 12 slots, indexes 0 through 11, one for each value property.
      Dim Names(11) As String
      Dim Attributes(0) As Attribute

			Names(0) = "HeaderId"
			Names(1) = "OrganizationId"
			Names(2) = "OrganizationUnitId"
			Names(3) = "HeaderName"
			Names(4) = "HeaderDescription"
			Names(5) = "HeaderText"
			Names(6) = "ActiveFlag"
			Names(7) = "AddedBy"
			Names(8) = "AddedOn"
			Names(9) = "ChangedBy"
			Names(10) = "ChangedOn"
			Names(11) = "ConcurrencyId"
      ' Only properties that carry Bindable(True) pass the attribute filter used below.
      Attributes(0) = New Global.System.ComponentModel.BindableAttribute(True)

      ' Resolves the concrete class mapped to the header interface through Global.App, so
      ' descriptors come from that type, which may be a subclass of this one.
      Dim Props As ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader)), Attributes)
      ' PropertyDescriptorCollection.Sort with a name array puts the listed names first, in array
      ' order. For example, HeaderId comes before ConcurrencyId.
      Return Props.Sort(Names)
    End Function

#End Region 'Business Code

  End Class 'NotificationserviceNotificationHeader

End Namespace
