' Defines the collection of application-event email recipients and, through InitializeSchema, the
' metadata that maps each item property to a column of APP_EVENT_EMAIL_ADDRESS, with its caption,
' length, case, range, validation and relationship rules. InitializeClass sets the interface and
' concrete type fields that InitializeSchema and the base collection rely on, so it must run
' before the schema is built. The typed members wrap the base collection's IBusinessObject
' operations with casts to the item interface, and Fill loads rows for one key through the shared
' Filter. The shared PropertyDescriptors hands off, through reflection, to the matching method on
' the item type.
Imports System.Runtime.Serialization

Namespace ApplicationInfo

	<Serializable()> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	<System.ComponentModel.Description("A collection of ApplicationEventEmailAddress objects.")> _
	Public Class ApplicationEventEmailAddresses
		Inherits API.Core.BusinessObjectCollection
		Implements API.ApplicationInfo.IApplicationEventEmailAddresses

		#Region " New / Initialization "

		''' <summary>
		''' Every constructor only forwards to BusinessObjectCollection. The other overloads scope
		''' the collection by organization and org unit, attach it under a named parent object, or
		''' restore serialized state.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' A name already supplied by a constructor is kept and only an empty name gets the
			' default; Name must not be Nothing here, because its Length is read.
			If Me.Name.Length = 0 Then Me.Name = "ApplicationEventEmailAddresses"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

			' These four fields pair each interface with the concrete type
			' App.GetAPITypeForInterface maps it to; InitializeSchema reads
			' _ListInterface.FullName, so it depends on this assignment.
			_ListInterface = GetType(API.ApplicationInfo.IApplicationEventEmailAddresses)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(API.ApplicationInfo.IApplicationEventEmailAddress)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
			
		End Sub

		#End Region ' New / Initialization

		#Region " Collection Operations "

		Public Default ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationEventEmailAddress
			Get
				' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0
				' to 2 return items, while -1 or 3 return Nothing. And evaluates both comparisons,
				' which is harmless because neither has side effects.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(Me.Items(nIndex), API.ApplicationInfo.IApplicationEventEmailAddress)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Shadows hides the base Fill overloads by name for callers typed as this class; the key
		''' becomes a filter, and the base parameterless Fill does the loading.
		''' </summary>
		Public Overridable Shadows Sub Fill(ApplicationEventEmailAddressId As Long)

			' Reset comes first so that criteria left from an earlier call are not applied
			' together with the new key; Fill(42) then loads only the row whose
			' ApplicationEventEmailAddressId is 42.
			Filter.Reset()
			Filter.Add("ApplicationEventEmailAddressId", ApplicationEventEmailAddressId)

			MyBase.Fill()

		End Sub

		Public Function Add(ByVal Item As API.ApplicationInfo.IApplicationEventEmailAddress) As Integer Implements API.ApplicationInfo.IApplicationEventEmailAddresses.Add
		
			MyBase.Add(CType(Item, API.Core.IBusinessObject))

			' The index is computed after the base Add, as Count - 1, the last position: adding to
			' a collection of 4 items returns 4.
			Add = Me.Count - 1

		End Function

		Public Shadows Function AddNew() As API.ApplicationInfo.IApplicationEventEmailAddress Implements API.ApplicationInfo.IApplicationEventEmailAddresses.AddNew
			' Shadows lets AddNew return the item interface instead of the base type; the base
			' call does the work, and the cast only narrows the type.
			Return CType(MyBase.AddNew(), API.ApplicationInfo.IApplicationEventEmailAddress)
		End Function

		Public Function CreateNew() As API.ApplicationInfo.IApplicationEventEmailAddress Implements API.ApplicationInfo.IApplicationEventEmailAddresses.CreateNew
			Dim obj As API.Core.IBusinessObject = Me.BaseCreateNew()
			' The object from BaseCreateNew is flagged as new before it is handed back, typed as
			' the item interface.
			obj.IsNewObjectFlag = True
			Return CType(obj, API.ApplicationInfo.IApplicationEventEmailAddress)
		End Function

		Public Overloads Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationEventEmailAddress) Implements API.ApplicationInfo.IApplicationEventEmailAddresses.Remove
			' Casting to IBusinessObject sends the call to the base Remove overload rather than
			' back to this one.
			MyBase.Remove(CType(Item, API.Core.IBusinessObject))
		End Sub

		#End Region ' Collection Operations

		#Region " Schema Definition "

		Protected Overrides Sub InitializeSchema()

			' The schema Name is the list interface's full name, which ties it to the type set in
			' InitializeClass. TableName and each ColumnName give the database names behind the
			' property names that ApplicationEventEmailAddress passes to Getter and Setter.
			Dim oSchema As API.Core.ISchema = New API.Core.Schema
			oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Application Event Email Address"
			oSchema.TableName = "APP_EVENT_EMAIL_ADDRESS"
			oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

			Dim oPropertyInfo As API.Core.LongValuePropertyInfo

			oPropertyInfo = New API.Core.LongValuePropertyInfo
			With oPropertyInfo
				.Name = "ApplicationEventEmailAddressId"
				.ColumnName = "APP_EVENT_EMAIL_ADDRESS_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Application Event Email Address Id"
				.Description = "This value property displays the application event email address ID."
				.IsValueType = True
				' This is the only property with a KeyPosition, and it is auto-numbered; its
				' range, 0 to 999999999999, allows up to twelve digits.
				.IsAutoNumbered = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oPropertyInfo)

			Dim oOrganizationIdPropertyInfo As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With oOrganizationIdPropertyInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				' Organization and org unit IDs both allow up to 8 characters, are uppercased by
				' rule and share the TypeRef ORG.
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "ORG"
			End With
			oSchema.Add(oOrganizationIdPropertyInfo)

			Dim oOrganizationUnitIdPropertyInfo As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With oOrganizationUnitIdPropertyInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "ORG"
			End With
			oSchema.Add(oOrganizationUnitIdPropertyInfo)

			Dim oSubsystemPropertyInfo As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With oSubsystemPropertyInfo
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Subsystem"
				.Description = "This value property displays the subsystem."
				.IsValueType = True
				.IsRequired = True
				' Subsystem values are limited to 4 uppercased characters.
				.MaxLength = 4
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "SUBSYSTEM_CODE"
			End With
			oSchema.Add(oSubsystemPropertyInfo)

			Dim oEmailAddressPropertyInfo As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With oEmailAddressPropertyInfo
				.Name = "EmailAddress"
				.ColumnName = "EMAIL_ADDRESS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Email"
				.Description = "This value property displays the email address."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 100
				.ValidationExpression = "^.+@[\w-]+(\.[\w-]+)+$"
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "EMAIL_ADDRESS"
			End With
			oSchema.Add(oEmailAddressPropertyInfo)

			Dim oInternalFlagPropertyInfo As API.Core.BooleanValuePropertyInfo = New API.Core.BooleanValuePropertyInfo
			With oInternalFlagPropertyInfo
				.Name = "InternalFlag"
				.ColumnName = "INTERNAL_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Internal"
				.Description = "This value property allows for the setting of the Internal flag."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oInternalFlagPropertyInfo)

			Dim oAddedByPropertyInfo As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With oAddedByPropertyInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				' AddedBy is marked required, while ChangedBy below is not; both are capped at 20
				' uppercased characters.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oAddedByPropertyInfo)

			Dim oAddedOnPropertyInfo As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo
			With oAddedOnPropertyInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			oSchema.Add(oAddedOnPropertyInfo)

			Dim oChangedByPropertyInfo As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With oChangedByPropertyInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oChangedByPropertyInfo)

			Dim oChangedOnPropertyInfo As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo
			With oChangedOnPropertyInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			oSchema.Add(oChangedOnPropertyInfo)

			' ConcurrencyId has the same range as the key but is neither auto-numbered nor
			' required.
			Dim oConcurrencyIdPropertyInfo As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo
			With oConcurrencyIdPropertyInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oConcurrencyIdPropertyInfo)

			' Code properties hold AppCode objects rather than plain values, and the CodeParameter
			' entries pick which codes apply; here it is codes of Type EVENT.
			Dim oEventCodePropertyInfo As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With oEventCodePropertyInfo
				.Name = "EventCode"
				.ColumnName = "EVENT_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(API.Core.AppCode)
				.Caption = "Event"
				.Description = "This code property displays the Event code."
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				.Parameters.Add(New API.Core.CodeParameter("Type", "EVENT", False))
			End With
			oSchema.Add(oEventCodePropertyInfo)

			Dim oRecipientTypeCodePropertyInfo As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With oRecipientTypeCodePropertyInfo
				.Name = "RecipientTypeCode"
				.ColumnName = "RECIPIENT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(API.Core.AppCode)
				.Caption = "Recipient Type"
				.Description = "This code property displays the Receipt Type code."
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
				' Recipient type codes are narrowed by two parameters, Subsystem APP and Type
				' RECIPIENTS_TYPE.
				.Parameters.Add(New API.Core.CodeParameter("Subsystem", "APP", False))
				.Parameters.Add(New API.Core.CodeParameter("Type", "RECIPIENTS_TYPE", False))
			End With
			oSchema.Add(oRecipientTypeCodePropertyInfo)

			Dim orProductsPropertyInfo As API.Core.ListPropertyInfo = New API.Core.ListPropertyInfo
			With orProductsPropertyInfo
				.Name = "Products"
				.Type = GetType(API.ApplicationInfo.IApplicationEventProducts)
				.PropertyType = Enumerations.PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the products."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationEventProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Products is a list, not a column, so it has no ColumnName. The pair links this
				' item's ApplicationEventEmailAddressId to the same-named property on each child
				' product, with the propagation flag SetChildOnChange.
				.Relationship.Add(New API.Core.RelationshipPair("ApplicationEventEmailAddressId", "ApplicationEventEmailAddressId", True, Enumerations.ValuePropogationFlags.SetChildOnChange))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			End With
			oSchema.Add(orProductsPropertyInfo)

			' The schema is registered only after every property has been added to it.
			Schemas.Add(oSchema)


		End Sub

		#End Region ' Schema Definition

		#Region " GetPropertyDescriptors Methods "

		' This class is designed to pass back the PropertyDescriptorCollection for the UI.
		' This allows a Presenter to retrieve the PropertyDescriptorCollection of the UitComponents for the Grid.
		' This is needed since the View can not provide this information.
		' This method is used by the Presenter to Retrieve the PropertyDescriptors for the UitComponents
		' which define the Columns for the Grid View.

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The concrete item type is resolved from the interface at call time, so the result
			' follows whatever class App.GetAPITypeForInterface returns.
			Dim oType As Type = App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationEventEmailAddress))
			' FlattenHierarchy lets the search also find a public shared PropertyDescriptors
			' declared on a base class of that type.
			Dim oMethod As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

			If oMethod Is Nothing Then
				' If no such method exists, the fallback returns every property TypeDescriptor
				' reports, with no Bindable filter and no fixed column order.
				Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
			Else
				' Call the Shared Method on the Object type that was passed in.
				' Effectively if passing a Document, this will call Document.PropertyDescriptors()
				Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If


		End Function

		#End Region ' GetPropertyDescriptors Methods

	End Class

End Namespace
