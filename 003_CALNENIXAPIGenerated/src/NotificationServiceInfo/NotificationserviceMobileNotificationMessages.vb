' Gives typed access to a list of mobile notification message business objects, built on the
' shared BusinessObjectCollection base. InitializeClass names the list and finds the concrete list
' and item types from their interfaces through App. InitializeSchema then uses the list interface
' from that step to describe every field and its column in the NTS_MOBILE_NOTIFICATION_MESSAGE
' table. Item, Add, AddNew, CreateNew and Remove wrap the base members and cast between
' IBusinessObject and the message interface. Fill(MessageId) loads by key through the base filter,
' and the shared PropertyDescriptors supplies binding descriptors from the item type.
Option Explicit On
Option Strict On
Imports System.Runtime.Serialization
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core
Namespace NotificationServiceInfo

	''' <summary>
	''' A collection of Notificationservice Mobile Notification Message objects
	''' </summary>
	<Serializable(), _
	  ListBindable(True), _
	  Description("A collection of Notificationservice Mobile Notification Message objects"), _
	  Bindable(True)> _
	Public Class NotificationserviceMobileNotificationMessages
		Inherits BusinessObjectCollection
		Implements API.NotificationServiceInfo.INotificationserviceMobileNotificationMessages
		''' <summary>
		''' Overloaded class constructor
		''' </summary>
		Public Sub New()
			' All four constructors only forward their arguments to the base. Any setup specific
			' to this collection lives in the overridden InitializeClass and InitializeSchema.
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Overloaded new class constructor 
		''' </summary>
		Public Sub New(ByVal OrgId As String, _
		   ByVal OrgUnitId As String)
			' OrgId and OrgUnitId are passed through unchanged, and this class does not read them
			' anywhere.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		
		''' <summary>
		''' Overloaded class collection constructor 
		''' </summary>
		Public Sub New(ByVal Name As String, _
		   ByVal ParentObject As API.Core.IBusinessObject)
			' InitializeClass replaces Me.Name only when it is empty, so any non-empty name
			' already set on the collection is kept.
			MyBase.New(Name, ParentObject)
		End Sub
		
		''' <summary>
		''' Overloaded serializable class constructor 
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			' This is the deserialization constructor that .NET serialization needs for a type
			' marked Serializable. All of the state is restored by the base.
			MyBase.New(info, context)
		End Sub
		
		''' <summary>
		''' This method is called when a new collection is created; it will initialize all data specific to this object
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default name applies only when no name has been set. For example, a collection
			' named "Inbox" keeps that name.
			If Me.Name.Length = 0 Then
				Me.Name = "NotificationserviceMobileNotificationMessages"
			End If
			Me.CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
			' The concrete list and item classes are looked up at run time from their interfaces
			' instead of being named directly. InitializeSchema reads _ListInterface, so it
			' depends on this method having run first.
			Me._ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessages)
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub
		
		''' <summary>
		''' Overload the list item inderxer so only INotificationserviceMobileNotificationMessage objects will be accepted
		''' </summary>
		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage
			Get
				Item = Nothing
				' An out-of-range index gives Nothing instead of throwing. With 3 items, indexes 0
				' to 2 return messages, while -1 and 3 both return Nothing. Evaluating both sides
				' of the non-short-circuit And is harmless here.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					' DirectCast throws InvalidCastException if the stored object does not
					' implement the message interface.
					Item = DirectCast(MyBase.Item(nIndex), API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage)
				End If

			End Get
		End Property

		''' <summary>
		''' Extends the underlying collection fill methods based on the key field fill parameters
		''' </summary>
		Public Overridable Overloads Sub Fill(MessageId As Long)
			' Reset clears any earlier conditions, so the load is limited by MessageId alone and
			' not mixed with a previous filter.
			Me.Filter.Reset()
			' The filter value is passed as text, so a MessageId of 42 is added as "42" under the
			' property name "MessageId", which is the schema's key field.
			Me.Filter.Add("MessageId", CStr(MessageId))
			' The parameterless base Fill does the actual load, using the filter just built.
			Me.Fill()
		End Sub

		''' <summary>
		''' Overloaded Add method that accepts INotificationserviceMobileNotificationMessage items
		''' </summary>
		Public Overloads Function Add(Item As API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage) As Integer
			' The item is passed to the base as a plain IBusinessObject.
			MyBase.Add(DirectCast(Item, API.Core.IBusinessObject))
			' The returned index assumes the item was appended at the end. With 2 items before the
			' call, Count becomes 3 and 2 is returned.
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Overloaded AddNew method that accepts and returns INotificationserviceMobileNotificationMessage items
		''' </summary>
		Public Overloads Function AddNew() As API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage
			' The base creates and adds the item, and this overload only narrows the returned
			' type. The cast throws if the created object does not implement the message
			' interface.
			Return DirectCast(MyBase.AddNew(), API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage)
		End Function
		
		''' <summary>
		''' CreateNew method creates and returns a new INotificationserviceMobileNotificationMessage item
		''' but - unlike AddNew - does not add it to the collection
		''' </summary>
		Public Overloads Function CreateNew() As API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage
			' The base creates the object but, unlike AddNew, does not add it to this collection.
			' The caller decides whether to pass it to Add later.
			Dim ReturnValue As API.Core.IBusinessObject = MyBase.BaseCreateNew()
			' The object is marked as new before being returned.
			ReturnValue.IsNewObjectFlag = True
			Return DirectCast(ReturnValue, API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage)
		End Function

		''' <summary>
		''' Overloaded Remove method that accepts INotificationserviceMobileNotificationMessage items
		''' </summary>
		Public Overloads Sub Remove(Item As API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage)
			' The item is passed to the base as a plain IBusinessObject, so removal follows the
			' base collection's rules for matching items.
			MyBase.Remove(DirectCast(Item, API.Core.IBusinessObject))
		End Sub

		''' <summary>
		''' This method initializes all schema defining properties that apply to all instances of this collection
		''' </summary>
		''' <remarks>This schema can be modified at runtime; such modifications will not be saved when this object is deactivated</remarks>
		Protected Overrides Sub InitializeSchema()
			' One Schema object is filled with a property description for every field and then
			' registered in Me.Schemas at the end.
			Dim oSchema As API.Core.ISchema = New API.Core.Schema
			Dim AddedBy_Property As Core.StringValuePropertyInfo
			Dim AddedOn_Property As Core.DateValuePropertyInfo
			Dim ChangedBy_Property As Core.StringValuePropertyInfo
			Dim ChangedOn_Property As Core.DateValuePropertyInfo
			Dim ConcurrencyId_Property As Core.LongValuePropertyInfo
			Dim MasterCustomerId_Property As Core.StringValuePropertyInfo
			Dim MessageActionLabel_Property As Core.StringValuePropertyInfo
			Dim MessageDate_Property As Core.DateValuePropertyInfo
			Dim MessageExpirationDate_Property As Core.DateValuePropertyInfo
			Dim MessageId_Property As Core.LongValuePropertyInfo
			Dim MessageText_Property As Core.StringValuePropertyInfo
			Dim MessageTitle_Property As Core.StringValuePropertyInfo
			Dim MessageViewedDate_Property As Core.DateValuePropertyInfo
			Dim MessageViewedFlag_Property As Core.StringValuePropertyInfo
			Dim NotificationId_Property As Core.LongValuePropertyInfo
			Dim SubCustomerId_Property As Core.IntegerValuePropertyInfo
			Dim Url_Property As Core.StringValuePropertyInfo
			' Reading FullName needs _ListInterface, which InitializeClass sets. If it were
			' Nothing here, this line would throw a NullReferenceException.
			oSchema.Name = Me._ListInterface.FullName
			oSchema.ItemCaption = "Notificationservice Mobile Notification Message"
			oSchema.TableName = "NTS_MOBILE_NOTIFICATION_MESSAGE"
			' The schema is marked as mapping directly to a table, not to any other kind of
			' database object.
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			MessageId_Property = New Core.LongValuePropertyInfo
			With MessageId_Property
				.Name = "MessageId"
				.ColumnName = "MESSAGE_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Id"
				.Description = "Message Id"
				.IsValueType=True
				.IsRequired = True
				' MessageId is the only property in this schema given a KeyPosition, which makes
				' it the single key field that Fill(MessageId) filters on.
				.KeyPosition = 1
				' The allowed range is plus or minus twelve nines, well inside what Long can hold.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(MessageId_Property)
			
			NotificationId_Property = New Core.LongValuePropertyInfo
			With NotificationId_Property
				.Name = "NotificationId"
				.ColumnName = "NOTIFICATION_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Notification Id"
				.Description = "Notification Id"
				.IsValueType=True
				' NotificationId is required and has the same numeric range and NUMERIC_ID type
				' reference as MessageId, but it is not part of the key.
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(NotificationId_Property)
			
			MasterCustomerId_Property = New Core.StringValuePropertyInfo
			With MasterCustomerId_Property
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType=True
				.IsRequired = True
				' The maximum length is not fixed here but read from the application's runtime
				' parameters. The field is also set to upper case and left padding with the
				' character "0".
				.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			oSchema.Add(MasterCustomerId_Property)
			
			SubCustomerId_Property = New Core.IntegerValuePropertyInfo
			With SubCustomerId_Property
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType=True
				.IsRequired = True
				' SubCustomerId is an Integer kept between -999 and 999.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(SubCustomerId_Property)
			
			MessageTitle_Property = New Core.StringValuePropertyInfo
			With MessageTitle_Property
				.Name = "MessageTitle"
				.ColumnName = "MESSAGE_TITLE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Title"
				.Description = "Message Title"
				.IsValueType=True
				.IsRequired = True
				' MessageTitle is required. Url and MessageActionLabel share the 255-character
				' limit and varchar type reference but are optional.
				.MaxLength = 255
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			oSchema.Add(MessageTitle_Property)
			
			Url_Property = New Core.StringValuePropertyInfo
			With Url_Property
				.Name = "Url"
				.ColumnName = "URL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Url"
				.Description = "Url"
				.IsValueType=True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			oSchema.Add(Url_Property)
			
			MessageActionLabel_Property = New Core.StringValuePropertyInfo
			With MessageActionLabel_Property
				.Name = "MessageActionLabel"
				.ColumnName = "MESSAGE_ACTION_LABEL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Action Label"
				.Description = "Message Action Label"
				.IsValueType=True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			oSchema.Add(MessageActionLabel_Property)
			
			MessageText_Property = New Core.StringValuePropertyInfo
			With MessageText_Property
				.Name = "MessageText"
				.ColumnName = "MESSAGE_TEXT"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Text"
				.Description = "Message Text"
				.IsValueType=True
				.IsRequired = True
				' MessageText is the only nvarchar field and allows up to 4000 characters.
				.MaxLength = 4000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "nvarchar"
			End With
			oSchema.Add(MessageText_Property)
			
			MessageDate_Property = New Core.DateValuePropertyInfo
			With MessageDate_Property
				.Name = "MessageDate"
				.ColumnName = "MESSAGE_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Date"
				.Description = "Message Date"
				.IsValueType=True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(MessageDate_Property)
			
			MessageExpirationDate_Property = New Core.DateValuePropertyInfo
			With MessageExpirationDate_Property
				.Name = "MessageExpirationDate"
				.ColumnName = "MESSAGE_EXPIRATION_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Expiration Date"
				.Description = "Message Expiration Date"
				.IsValueType=True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(MessageExpirationDate_Property)
			
			MessageViewedFlag_Property = New Core.StringValuePropertyInfo
			With MessageViewedFlag_Property
				.Name = "MessageViewedFlag"
				.ColumnName = "MESSAGE_VIEWED_FLG"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Viewed"
				.Description = "Message Viewed"
				.IsValueType=True
				' MessageViewedFlag is a single character with the YES_NO type reference. It is
				' optional, like MessageViewedDate.
				.MaxLength = 1
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(MessageViewedFlag_Property)
			
			MessageViewedDate_Property = New Core.DateValuePropertyInfo
			With MessageViewedDate_Property
				.Name = "MessageViewedDate"
				.ColumnName = "MESSAGE_VIEWED_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Message Viewed Date"
				.Description = "Message Viewed Date"
				.IsValueType=True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(MessageViewedDate_Property)
			
			AddedBy_Property = New Core.StringValuePropertyInfo
			With AddedBy_Property
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType=True
				' The audit user fields are upper case and limited to 20 characters, and only
				' AddedBy is required.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(AddedBy_Property)
			
			AddedOn_Property = New Core.DateValuePropertyInfo
			With AddedOn_Property
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType=True
				.IsRequired = True
				' The default is captured once, when this schema is built, rather than when each
				' record is created. It is a date with no time part.
				.DefaultValue = Date.Today.Date
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(AddedOn_Property)
			
			ChangedBy_Property = New Core.StringValuePropertyInfo
			With ChangedBy_Property
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType=True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(ChangedBy_Property)
			
			ChangedOn_Property = New Core.DateValuePropertyInfo
			With ChangedOn_Property
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType=True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			oSchema.Add(ChangedOn_Property)
			
			ConcurrencyId_Property = New Core.LongValuePropertyInfo
			With ConcurrencyId_Property
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.NormalProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType=True
				.IsRequired = True
				' ConcurrencyId is required and starts at 0 unless a value is supplied.
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(ConcurrencyId_Property)
			
			' The finished schema is registered on the collection only after every property has
			' been added.
			Me.Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Support for UI binding
		''' </summary>
		''' <remarks>Streamlines data and UI separation for run time display binding</remarks>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim MethodInfo As MethodInfo
			' This method is Shared, so it cannot use the instance _ItemType and instead repeats
			' the interface-to-type lookup used in InitializeClass.
			Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage))
			' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
			' of the item type be found as well.
			MethodInfo = ItemType.GetMethod("PropertyDescriptors", _
				BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)

			' When the item type has no such method, the standard TypeDescriptor reflection over
			' its properties is used instead.
			If MethodInfo Is Nothing Then Return TypeDescriptor.GetProperties(ItemType)
			' The method is static and takes no arguments, so it is invoked with no target and no
			' parameters. The cast throws if it returns anything other than a
			' PropertyDescriptorCollection.
			Return DirectCast(MethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

		End Function


	End Class

End Namespace
