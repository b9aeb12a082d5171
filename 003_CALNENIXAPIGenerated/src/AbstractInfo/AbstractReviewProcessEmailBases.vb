' Holds a typed list of review-process email base records on top of the shared
' BusinessObjectCollection. InitializeClass sets the collection name and namespace, then resolves
' the concrete list and item types from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema builds a Schema that maps each item property to a column of
' ABS_REVIEW_PROCESS_EMAIL_BASE and registers it in Schemas. InitializeSchema reads _ListInterface
' for the schema name, so it depends on InitializeClass having set that field first. The typed
' Item, Add, AddNew, CreateNew and Remove members cast between the item interface and
' IBusinessObject, and Fill(id) narrows the filter to one key before loading.
Namespace AbstractInfo
	
	
	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, and the Bindable
	''' and ListBindable attributes let data-binding designers treat the collection as a bindable
	''' list.
	''' </summary>
	<System.Serializable()>
	<System.ComponentModel.Bindable(true)>
	<System.ComponentModel.ListBindable(true)>
	<System.ComponentModel.Description("A collection of Abstract Review Process Email Base objects")>
	Public Class AbstractReviewProcessEmailBases
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements API.AbstractInfo.IAbstractReviewProcessEmailBases
		
		
		''' <summary>
		''' Adds nothing of its own; Visual Basic implicitly calls the base parameterless
		''' constructor.
		''' </summary>
		Public Sub New()
			
		End Sub
		
		
		''' <summary>
		''' Forwards the organization and organization unit identifiers to the base constructor
		''' unchanged.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			
			MyBase.New(OrgId, OrgUnitId)
			
		End Sub
		
		
		''' <summary>
		''' Creates the collection under a name and a parent business object, both passed straight
		''' to the base.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
			
			MyBase.New(Name, ParentObject)
			
		End Sub
		
		
		''' <summary>
		''' Runs during deserialization and hands the stored serialization data to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			
			MyBase.New(info, context)
			
		End Sub
		
		
		''' <summary>
		''' Sets up the collection's identity and the type pairs that the rest of the class and the
		''' schema rely on.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			
			' Keeps a name already given through a constructor and falls back to the default name
			' only when it is empty.
			If (Me.Name.Length = 0) Then
				Me.Name = "AbstractReviewProcessEmailBases"
			End If
			
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
			
			' The list and item types are resolved from their interfaces at run time, so the
			' concrete classes come from App's mapping rather than being fixed in this file.
			_ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases)
			_ListType = App.GetAPITypeForInterface(Me._ListInterface)
			
			_ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
			_ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
			
		End Sub
		
		
		''' <summary>
		''' Typed indexer that returns Nothing instead of throwing when the index is out of range,
		''' so callers must check for Nothing.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases.Item
			Get
				
				' With three items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
				If ((nIndex >= 0) _
							And (nIndex < Me.Items.Count)) Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
				Else
					Return Nothing
				End If
				
			End Get
		End Property
		
		
		''' <summary>
		''' Loads only the record whose key equals the given id, by replacing any current filter
		''' criteria with a single key condition.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal AbstractReviewProcessEmailBaseId As Long)
			
			' Resetting first stops criteria from an earlier Fill or filter being combined with
			' the key condition.
			Me.Filter.Reset
			' The key is passed as text, so 42 becomes "42" under the
			' AbstractReviewProcessEmailBaseId property name.
			Me.Filter.Add("AbstractReviewProcessEmailBaseId", CStr(AbstractReviewProcessEmailBaseId))
			Me.Fill()
			
		End Sub
		
		
		''' <summary>
		''' Adds an existing item through the base collection and returns Count - 1, the last
		''' position: if the list then holds five items, it returns 4.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases.Add
			
			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			Return (Me.Count - 1)
			
		End Function
		
		
		''' <summary>
		''' Delegates creation to the base AddNew and casts the result to the item interface.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases.AddNew
			
			Return CType(MyBase.AddNew,CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
			
		End Function
		
		
		''' <summary>
		''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before returning it typed.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases.CreateNew
			
			Dim obj As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew
			obj.IsNewObjectFlag = true
			
			Return CType(obj,CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
			
		End Function
		
		
		''' <summary>
		''' Casts the item to IBusinessObject and lets the base collection remove it.
		''' </summary>
		Public Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase) Implements CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases.Remove
			
			MyBase.Remove(CType(Item,CALNENIX.API.Core.IBusinessObject))
			
		End Sub
		
		'''<summary>
		'''Schema Initialization
		'''</summary>
		Protected Overrides Sub InitializeSchema()
			
			' The schema is named after the list interface's full name, which needs _ListInterface
			' from InitializeClass.
			Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			schema.Name = Me._ListInterface.FullName
			schema.ItemCaption = "Abstract Review Process Email Base"
			schema.TableName = "ABS_REVIEW_PROCESS_EMAIL_BASE"
			schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
			
			' Key column at KeyPosition 1: it is auto-numbered with the number generated upfront,
			' it is required, it is read-only on update, and it must lie between 0 and
			' 999999999999.
			Dim abstractreviewprocessemailbaseidProperty As CALNENIX.API.Core.LongValuePropertyInfo
			abstractreviewprocessemailbaseidProperty = New CALNENIX.API.Core.LongValuePropertyInfo
				With abstractreviewprocessemailbaseidProperty
					.Name = "AbstractReviewProcessEmailBaseId"
					.ColumnName = "ABS_REVIEW_PROCESS_EMAIL_BASE_ID"
					.Type = GetType(System.Int64)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Abstract Review Process Email Base Id"
					.Description = "Abstract Review Process Email Base Id"
					.IsValueType = true
					.IsAutoNumbered = true
					.IsNumberGeneratedUpfront = true
					.IsRequired = true
					.IsReadOnly.OnUpdate = true
					.KeyPosition = 1
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "NUMERIC_ID"
				End With
				schema.Add(abstractreviewprocessemailbaseidProperty)
			
			' Parent process id: it is required and read-only on both insert and update, with the
			' same 0 to 999999999999 range as the key.
			Dim abstractreviewprocessbaseidProperty As CALNENIX.API.Core.LongValuePropertyInfo
			abstractreviewprocessbaseidProperty = New CALNENIX.API.Core.LongValuePropertyInfo
				With abstractreviewprocessbaseidProperty
					.Name = "AbstractReviewProcessBaseId"
					.ColumnName = "ABS_REVIEW_PROCESS_BASE_ID"
					.Type = GetType(System.Int64)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Abstract Review Process Base Id"
					.Description = "Abstract Review Process Base Id"
					.IsValueType = true
					.IsRequired = true
					.IsReadOnly.OnInsert = true
					.IsReadOnly.OnUpdate = true
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "NUMERIC_ID"
				End With
				schema.Add(abstractreviewprocessbaseidProperty)
			
			' Organization id is limited to 8 characters, capitalized fully, and read-only on
			' insert and update.
			Dim organizationidProperty As CALNENIX.API.Core.StringValuePropertyInfo
			organizationidProperty = New CALNENIX.API.Core.StringValuePropertyInfo
				With organizationidProperty
					.Name = "OrganizationId"
					.ColumnName = "ORG_ID"
					.Type = GetType(System.String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Organization Id"
					.Description = "Organization Id"
					.IsValueType = true
					.IsRequired = true
					.IsReadOnly.OnInsert = true
					.IsReadOnly.OnUpdate = true
					.MaxLength = 8
					.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "ORG"
				End With
				schema.Add(organizationidProperty)
			
			' Organization unit id follows the same rules as the organization id: 8 characters,
			' all caps, and read-only on insert and update.
			Dim organizationunitidProperty As CALNENIX.API.Core.StringValuePropertyInfo
			organizationunitidProperty = New CALNENIX.API.Core.StringValuePropertyInfo
				With organizationunitidProperty
					.Name = "OrganizationUnitId"
					.ColumnName = "ORG_UNIT_ID"
					.Type = GetType(System.String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Organization Unit Id"
					.Description = "Organization Unit Id"
					.IsValueType = true
					.IsRequired = true
					.IsReadOnly.OnInsert = true
					.IsReadOnly.OnUpdate = true
					.MaxLength = 8
					.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "ORG"
				End With
				schema.Add(organizationunitidProperty)
			
			' Notification id is required and read-only on insert and update, with the same
			' numeric range as the other ids.
			Dim notificationservicenotificationidProperty As CALNENIX.API.Core.LongValuePropertyInfo
			notificationservicenotificationidProperty = New CALNENIX.API.Core.LongValuePropertyInfo
				With notificationservicenotificationidProperty
					.Name = "NotificationServiceNotificationId"
					.ColumnName = "NTS_NOTIFICATION_ID"
					.Type = GetType(System.Int64)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Notification Service Notification Id"
					.Description = "Notification Service Notification Id"
					.IsValueType = true
					.IsRequired = true
					.IsReadOnly.OnInsert = true
					.IsReadOnly.OnUpdate = true
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "NUMERIC_ID"
				End With
				schema.Add(notificationservicenotificationidProperty)
			
			' The email body is optional and may hold up to 4000 characters.
			Dim notificationemailbodyProperty As CALNENIX.API.Core.StringValuePropertyInfo
			notificationemailbodyProperty = New CALNENIX.API.Core.StringValuePropertyInfo
				With notificationemailbodyProperty
					.Name = "NotificationEmailBody"
					.ColumnName = "NOTIFICATION_EMAIL_BODY"
					.Type = GetType(System.String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Notification Email Body"
					.Description = "Notification Email Body"
					.IsValueType = true
					.MaxLength = 4000
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "varchar"
				End With
				schema.Add(notificationemailbodyProperty)
			
			' Comments are optional, with up to 255 characters.
			Dim commentsProperty As CALNENIX.API.Core.StringValuePropertyInfo
			commentsProperty = New CALNENIX.API.Core.StringValuePropertyInfo
				With commentsProperty
					.Name = "Comments"
					.ColumnName = "COMMENTS"
					.Type = GetType(System.String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Comments"
					.Description = "Comments"
					.IsValueType = true
					.MaxLength = 255
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "COMMENTS_MEDIUM"
				End With
				schema.Add(commentsProperty)
			
			' AddedOn and AddedBy are required audit columns, while ChangedOn and ChangedBy
			' further down are optional.
			Dim addedonProperty As CALNENIX.API.Core.DateValuePropertyInfo
			addedonProperty = New CALNENIX.API.Core.DateValuePropertyInfo
				With addedonProperty
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(System.DateTime)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Added On"
					.Description = "Added On"
					.IsValueType = true
					.IsRequired = true
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "datetime"
				End With
				schema.Add(addedonProperty)
			
			' AddedBy is limited to 20 characters and is stored fully capitalized.
			Dim addedbyProperty As CALNENIX.API.Core.StringValuePropertyInfo
			addedbyProperty = New CALNENIX.API.Core.StringValuePropertyInfo
				With addedbyProperty
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(System.String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Added By"
					.Description = "Added By"
					.IsValueType = true
					.IsRequired = true
					.MaxLength = 20
					.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "USER_ID"
				End With
				schema.Add(addedbyProperty)
			
			' ChangedOn has no IsRequired setting, unlike AddedOn.
			Dim changedonProperty As CALNENIX.API.Core.DateValuePropertyInfo
			changedonProperty = New CALNENIX.API.Core.DateValuePropertyInfo
				With changedonProperty
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(System.DateTime)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Changed On"
					.Description = "Changed On"
					.IsValueType = true
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "datetime"
				End With
				schema.Add(changedonProperty)
			
			' ChangedBy is limited to 20 characters and fully capitalized, but it is not required.
			Dim changedbyProperty As CALNENIX.API.Core.StringValuePropertyInfo
			changedbyProperty = New CALNENIX.API.Core.StringValuePropertyInfo
				With changedbyProperty
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(System.String)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Changed By"
					.Description = "Changed By"
					.IsValueType = true
					.MaxLength = 20
					.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.All
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "USER_ID"
				End With
				schema.Add(changedbyProperty)
			
			' The concurrency id is required, defaults to 0, and stays within 0 to 999999999999.
			Dim concurrencyidProperty As CALNENIX.API.Core.LongValuePropertyInfo
			concurrencyidProperty = New CALNENIX.API.Core.LongValuePropertyInfo
				With concurrencyidProperty
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(System.Int64)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.StandardProperty
					.Caption = "Concurrency Id"
					.Description = "Concurrency Id"
					.IsValueType = true
					.IsRequired = true
					.DefaultValue = 0
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.TypeRef = "CONCURRENCY_ID"
				End With
				schema.Add(concurrencyidProperty)
			
			' Code-table properties are typed as AppCode and scoped by Type and Subsystem
			' parameters; only StaffOrReviewerCode is marked required.
			Dim staffOrReviewerCodeProperty As CALNENIX.API.Core.CodePropertyInfo
			staffOrReviewerCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
				With staffOrReviewerCodeProperty
					.Name = "StaffOrReviewerCode"
					.ColumnName = "STAFF_OR_REVIEWER_CODE"
					.IsValueType = true
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTableProperty
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Staff Or Reviewer Code"
					.Description = "Staff Or Reviewer Code"
					.IsRequired = true
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "STAFF_OR_REVIEWER", false))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS", false))
				End With
				schema.Add(staffOrReviewerCodeProperty)
			
			' ReviewerRoleCode is an optional code from the REVIEWER_ROLE type in the ABS
			' subsystem.
			Dim reviewerRoleCodeProperty As CALNENIX.API.Core.CodePropertyInfo
			reviewerRoleCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
				With reviewerRoleCodeProperty
					.Name = "ReviewerRoleCode"
					.ColumnName = "REVIEWER_ROLE_CODE"
					.IsValueType = true
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTableProperty
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Reviewer Role Code"
					.Description = "Reviewer Role Code"
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REVIEWER_ROLE", false))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS", false))
				End With
				schema.Add(reviewerRoleCodeProperty)
			
			' StaffRoleCode adds its Subsystem parameter before its Type parameter, the reverse of
			' the two codes above.
			Dim staffRoleCodeProperty As CALNENIX.API.Core.CodePropertyInfo
			staffRoleCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
				With staffRoleCodeProperty
					.Name = "StaffRoleCode"
					.ColumnName = "STAFF_ROLE_CODE"
					.IsValueType = true
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTableProperty
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Staff Role Code"
					.Description = "Staff Role Code"
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publicly
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS", false))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "STAFF_ROLE", false))
				End With
				schema.Add(staffRoleCodeProperty)
			
			' The schema is registered only after every property has been added to it.
			Me.Schemas.Add(schema)
			
		End Sub
		
		
		''' <summary>
		''' Returns the item type's property descriptors without needing an instance, preferring a
		''' shared PropertyDescriptors method on that type when it has one.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			
			  ' The item type is resolved from its interface, so the descriptors follow whichever
			  ' concrete class App maps to it.
			  Dim type As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase))
			  ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors
			  ' method declared on a base class of the item type.
			  Dim piShared As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", (Global.System.Reflection.BindingFlags.Static _
			              Or (Global.System.Reflection.BindingFlags.Public _
			              Or Global.System.Reflection.BindingFlags.FlattenHierarchy _
			                )))
			  ' When no such method exists, it falls back to TypeDescriptor's standard property
			  ' discovery for the type.
			  If (piShared Is Nothing) Then
			      Return System.ComponentModel.TypeDescriptor.GetProperties(type)
			  Else
			      ' Invokes the shared method with no target and no arguments, and casts its
			      ' result to a PropertyDescriptorCollection.
			      Return CType(piShared.Invoke(Nothing, Nothing),System.ComponentModel.PropertyDescriptorCollection)
			  End If
			
		End Function
		
	End Class
	
End Namespace
