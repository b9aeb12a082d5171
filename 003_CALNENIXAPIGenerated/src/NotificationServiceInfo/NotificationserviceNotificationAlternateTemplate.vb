' Represents one alternate notification template record as a business object whose property values
' all live in base-class storage, read and written by property-name string through Getter and
' Setter. Constructors hand a typed collection, a DataRow, a schema or serialization data to the
' base, and ContainerType tells the base which collection type owns instances. Code-valued columns
' come in pairs: an ICode property plus a String twin that reads the same name with an extra flag
' and writes by looking the text up through the code's List. The shared PropertyDescriptors
' function returns the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace NotificationServiceInfo
''' <summary>
''' Serializable together with the SerializationInfo constructor below lets instances be serialized
''' and rebuilt, and the Description text is exposed as component metadata through TypeDescriptor.
''' </summary>
<Serializable(), Description("Notificationservice Notification Alternate Template")>  _
Public Class NotificationserviceNotificationAlternateTemplate
 	Inherits BusinessObject
 	Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate

#Region "Constructors"

	''' <summary>
	''' Supplies no container, row or schema, so all setup is left to the base.
	''' </summary>
	Public Sub New
		MyBase.New()
	End Sub

	Public Sub New(Container As IBusinessObjectCollection)
		' Casting Nothing to DataRow makes the call bind to the base overload taking a container
		' and a row, so the object gets its container but no backing row. Unlike the next
		' constructor, it does not assert the container type.
		MyBase.New(Container, DirectCast(Nothing,DataRow)) 

	End Sub

	Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
		' The row supplies the stored values, and the assertion below runs only in Debug builds,
		' so a container of another collection type goes unnoticed in Release.
		MyBase.New(Container, Row) 
 			' Verify our typed container has been passed
 			Debug.Assert(TypeOf Container Is NotificationserviceNotificationAlternateTemplates)
 	End Sub

	''' <summary>
	''' Builds the object from a schema alone, without container or row.
	''' </summary>
	Public Sub New(Schema As ISchema)
		MyBase.New(Schema) 

 	End Sub

	''' <summary>
	''' Deserialization constructor that the runtime calls for a type marked Serializable; restoring
	''' all state is left to the base.
	''' </summary>
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context) 
  End Sub 

#End Region

#Region "Shared type info properties"

	''' <summary>
	''' Names the same collection type that the row constructor asserts against.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get 
			Return GetType(NotificationserviceNotificationAlternateTemplates)
		End Get 
	End Property
#End Region

#Region "Custom Properties"
	''' <summary>
	''' The only property marked IsKey. Sequence values run from 1 to 23 across the properties and
	''' match the order of the name array in PropertyDescriptors.
	''' </summary>
	<BusinessObjectProperty("AlternateTemplateId", IsKey:=1, sequence:=1, KeyDBObjectIndex:= 0)> _ 
	Public Overridable Property AlternateTemplateId As Long Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.AlternateTemplateId 
		Get 
			Return Getter("AlternateTemplateId")
		End Get 
		Set(Value As Long) 
			Setter("AlternateTemplateId", Value)
		End Set
	End Property

	''' <summary>
	''' OrganizationId, OrganizationUnitId, ActiveFlag and NotificationId are the only properties
	''' flagged Important in their attributes.
	''' </summary>
	<BusinessObjectProperty("OrganizationId", Important:=True, sequence:=2)> _ 
	Public Overridable Property OrganizationId As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.OrganizationId 
		Get 
			Return Getter("OrganizationId")
		End Get 
		Set(Value As String) 
			Setter("OrganizationId", Value)
		End Set
	End Property

	<BusinessObjectProperty("OrganizationUnitId", Important:=True, sequence:=3)> _ 
	Public Overridable Property OrganizationUnitId As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.OrganizationUnitId 
		Get 
			Return Getter("OrganizationUnitId")
		End Get 
		Set(Value As String) 
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	<BusinessObjectProperty("TemplateKey", sequence:=4)> _ 
	Public Overridable Property TemplateKey As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.TemplateKey 
		Get 
			Return Getter("TemplateKey")
		End Get 
		Set(Value As String) 
			Setter("TemplateKey", Value)
		End Set
	End Property

	<BusinessObjectProperty("EmailSubject", sequence:=5)> _ 
	Public Overridable Property EmailSubject As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailSubject 
		Get 
			Return Getter("EmailSubject")
		End Get 
		Set(Value As String) 
			Setter("EmailSubject", Value)
		End Set
	End Property

	<BusinessObjectProperty("EmailTemplateBody", sequence:=6)> _ 
	Public Overridable Property EmailTemplateBody As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailTemplateBody 
		Get 
			Return Getter("EmailTemplateBody")
		End Get 
		Set(Value As String) 
			Setter("EmailTemplateBody", Value)
		End Set
	End Property

	<BusinessObjectProperty("EmailFromAddress", sequence:=7)> _ 
	Public Overridable Property EmailFromAddress As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailFromAddress 
		Get 
			Return Getter("EmailFromAddress")
		End Get 
		Set(Value As String) 
			Setter("EmailFromAddress", Value)
		End Set
	End Property

	<BusinessObjectProperty("EmailCCAddress", sequence:=8)> _ 
	Public Overridable Property EmailCCAddress As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailCCAddress 
		Get 
			Return Getter("EmailCCAddress")
		End Get 
		Set(Value As String) 
			Setter("EmailCCAddress", Value)
		End Set
	End Property

	<BusinessObjectProperty("EmailBccAddress", sequence:=9)> _ 
	Public Overridable Property EmailBccAddress As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailBccAddress 
		Get 
			Return Getter("EmailBccAddress")
		End Get 
		Set(Value As String) 
			Setter("EmailBccAddress", Value)
		End Set
	End Property

	<BusinessObjectProperty("EmailReplyToAddress", sequence:=10)> _ 
	Public Overridable Property EmailReplyToAddress As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailReplyToAddress 
		Get 
			Return Getter("EmailReplyToAddress")
		End Get 
		Set(Value As String) 
			Setter("EmailReplyToAddress", Value)
		End Set
	End Property

	<BusinessObjectProperty("ActiveFlag", Important:=True, sequence:=11)> _ 
	Public Overridable Property ActiveFlag As Boolean Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.ActiveFlag 
		Get 
			Return Getter("ActiveFlag")
		End Get 
		Set(Value As Boolean) 
			Setter("ActiveFlag", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so their
	''' values come only from what the base Getter holds.
	''' </summary>
	<BusinessObjectProperty("AddedBy", sequence:=12)> _ 
	Public Overridable ReadOnly Property AddedBy As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.AddedBy 
		Get 
			Return Getter("AddedBy")
		End Get 
	End Property

	<BusinessObjectProperty("AddedOn", sequence:=13)> _ 
	Public Overridable ReadOnly Property AddedOn As Date Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.AddedOn 
		Get 
			Return Getter("AddedOn")
		End Get 
	End Property

	<BusinessObjectProperty("ChangedBy", sequence:=14)> _ 
	Public Overridable ReadOnly Property ChangedBy As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.ChangedBy 
		Get 
			Return Getter("ChangedBy")
		End Get 
	End Property

	<BusinessObjectProperty("ChangedOn", sequence:=15)> _ 
	Public Overridable ReadOnly Property ChangedOn As Date Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.ChangedOn 
		Get 
			Return Getter("ChangedOn")
		End Get 
	End Property

	<BusinessObjectProperty("ConcurrencyId", sequence:=16)> _ 
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.ConcurrencyId 
		Get 
			Return Getter("ConcurrencyId")
		End Get 
	End Property

	''' <summary>
	''' Has no sequence, is read-only, and its name is absent from the PropertyDescriptors sort
	''' array, so if it is among the bindable properties it sorts after every listed name.
	''' </summary>
	<BusinessObjectProperty("NotificationEvent")> _ 
	Public Overridable ReadOnly Property NotificationEvent As API.NotificationServiceInfo.INotificationserviceNotification Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.NotificationEvent 
		Get 
			Return Getter("NotificationEvent")
		End Get 
	End Property

	''' <summary>
	''' Each of the three ICode properties here carries a listCode naming its code list, in this
	''' case AllNoEventNotification, and has a String twin below it.
	''' </summary>
	<BusinessObjectProperty("NotificationId", Important:=True, listCode:="AllNoEventNotification", sequence:=17)> _ 
	Public Overridable Property NotificationId As ICode Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.NotificationId 
		Get 
			Return Getter("NotificationId")
		End Get 
		Set(Value As ICode) 
			Setter("NotificationId", Value)
		End Set
	End Property

	Public Property NotificationIdString As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.NotificationIdString 
		Get 
			' Reads the same stored NotificationId entry as the ICode property, passing True as
			' Getter's second argument and returning the result as a String.
			Return Getter("NotificationId", True)
		End Get
		Set(value As String)
			' The text is resolved through List on the current code value and ToCodeObject, then
			' assigned through the NotificationId property, so the stored value always goes
			' through the normal Setter path rather than being stored as the raw string.
			NotificationId = NotificationId.List(value).ToCodeObject
		End Set
	End Property

	<BusinessObjectProperty("EmailHeaderId", listCode:="NotificationserviceTemplateHeaders", sequence:=18)> _ 
	Public Overridable Property EmailHeaderId As ICode Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailHeaderId 
		Get 
			Return Getter("EmailHeaderId")
		End Get 
		Set(Value As ICode) 
			Setter("EmailHeaderId", Value)
		End Set
	End Property

	''' <summary>
	''' Same pairing as NotificationIdString, keyed on EmailHeaderId and its
	''' NotificationserviceTemplateHeaders list.
	''' </summary>
	Public Property EmailHeaderIdString As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailHeaderIdString 
		Get 
			Return Getter("EmailHeaderId", True)
		End Get
		Set(value As String)
			EmailHeaderId = EmailHeaderId.List(value).ToCodeObject
		End Set
	End Property

	<BusinessObjectProperty("EmailFooterId", listCode:="NotificationserviceTemplateFooters", sequence:=19)> _ 
	Public Overridable Property EmailFooterId As ICode Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailFooterId 
		Get 
			Return Getter("EmailFooterId")
		End Get 
		Set(Value As ICode) 
			Setter("EmailFooterId", Value)
		End Set
	End Property

	''' <summary>
	''' Same pairing again, keyed on EmailFooterId and its NotificationserviceTemplateFooters list.
	''' </summary>
	Public Property EmailFooterIdString As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.EmailFooterIdString 
		Get 
			Return Getter("EmailFooterId", True)
		End Get
		Set(value As String)
			EmailFooterId = EmailFooterId.List(value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' The mobile fields continue the sequence at 20, after the three code properties, matching
	''' their position at the end of the sort array.
	''' </summary>
	<BusinessObjectProperty("MobileSubject", sequence:=20)> _ 
	Public Overridable Property MobileSubject As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.MobileSubject 
		Get 
			Return Getter("MobileSubject")
		End Get 
		Set(Value As String) 
			Setter("MobileSubject", Value)
		End Set
	End Property

	<BusinessObjectProperty("MobileTemplateBody", sequence:=21)> _ 
	Public Overridable Property MobileTemplateBody As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.MobileTemplateBody 
		Get 
			Return Getter("MobileTemplateBody")
		End Get 
		Set(Value As String) 
			Setter("MobileTemplateBody", Value)
		End Set
	End Property

	<BusinessObjectProperty("MobileActionLabel", sequence:=22)> _ 
	Public Overridable Property MobileActionLabel As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.MobileActionLabel 
		Get 
			Return Getter("MobileActionLabel")
		End Get 
		Set(Value As String) 
			Setter("MobileActionLabel", Value)
		End Set
	End Property

	''' <summary>
	''' Its name is the last entry in the PropertyDescriptors sort array; a new property needs a
	''' matching entry there, or it will sort after all listed names.
	''' </summary>
	<BusinessObjectProperty("MobileActionURL", sequence:=23)> _ 
	Public Overridable Property MobileActionURL As String Implements API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate.MobileActionURL 
		Get 
			Return Getter("MobileActionURL")
		End Get 
		Set(Value As String) 
			Setter("MobileActionURL", Value)
		End Set
	End Property
#End Region

#Region "Shared Helpers"
#Const SortByArgumentOrder = True     ' sort the property descriptor collection according to the order in which they are listed.

#If SortByArgumentOrder Then
	''' <summary>
	''' When SortByArgumentOrder is False, this function is not compiled at all. Because it is
	''' declared Overloads Shared, it is called on the type rather than on an instance.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() as PropertyDescriptorCollection
 		' Asks the type cache for the properties of whatever type GetAPITypeForInterface returns
 		' for the interface, passing a BindableAttribute(True) array as the filter.
 		Dim returnCollection As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplate)), new Attribute() {New BindableAttribute(True)})
 		' PropertyDescriptorCollection.Sort with a name array returns a new collection that puts
 		' the named properties first, in array order, followed by any others in alphabetical
 		' order. For example, NotificationEvent or the String twins, if returned above, would
 		' follow MobileActionURL. Listed names with no matching property are simply skipped.
 		Return returnCollection.Sort(New String() {"AlternateTemplateId","OrganizationId","OrganizationUnitId","TemplateKey","EmailSubject","EmailTemplateBody","EmailFromAddress","EmailCCAddress","EmailBccAddress","EmailReplyToAddress","ActiveFlag","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","NotificationId","EmailHeaderId","EmailFooterId","MobileSubject","MobileTemplateBody","MobileActionLabel","MobileActionURL"})
  	End Function

#End If
#End Region


End Class

End Namespace
