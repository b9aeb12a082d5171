' Defines the collection type for customer audit history records and the table schema behind them.
' InitializeClass names the collection and resolves the concrete list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema maps each item property to a
' column of CUS_AUDIT_HISTORY, with its caption, limits and code lookups, and registers the result
' in Schemas. The typed members (Item, Add, AddNew, CreateNew, Remove, Fill) narrow the base
' collection's operations to ICustomerAuditHistory. The shared PropertyDescriptors hands off to
' the item type's own PropertyDescriptors when one exists, so bound lists show the item's columns
' in the item's order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
	<Serializable(), Bindable(True), ListBindable(True), Description("A collection of CustomerAuditHistory objects.")>
	Partial Public Class CustomerAuditHistories
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories

		Public Sub New
			MyBase.New
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Builds the collection as a named child of ParentObject; the base constructor keeps both.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor; the base rebuilds the collection state from the
		''' SerializationInfo.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the identity fields that the rest of the class reads. InitializeSchema uses
		''' _ListInterface for the schema name, so this must run before it.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' A name already given through the named constructor is kept; the default applies only
			' when the name is empty.
			If Me.Name.Length = 0 Then Me.Name = "CustomerAuditHistories"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
			Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAuditHistories)
			' The concrete list and item classes are looked up from their interfaces rather than
			' named directly, so whatever App maps to each interface is what gets created.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAuditHistory)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' Typed indexer that returns Nothing instead of throwing for an index outside the list.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAuditHistory Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories.Item
			Get
				' With three items, indexes 0 to 2 return an item, and both 3 and -1 return
				' Nothing. `And` evaluates both sides, which is harmless here because neither side
				' has side effects.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerAuditHistory)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads the collection by its key column through the base Fill, using the filter built
		''' here.
		''' </summary>
		Public Overridable Overloads Sub Fill(CustomerAuditHistoryId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories.Fill
			' Clears any earlier conditions first, so that only this key's condition applies to
			' the load.
			Me.Filter.Reset()
			Me.Filter.Add("CustomerAuditHistoryId", CustomerAuditHistoryId)
			Me.Fill()
		End Sub

        ''' <summary>
        ''' Returns Count - 1, the last position after the base Add, as the new item's index.
        ''' </summary>
        Public Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerAuditHistory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAuditHistory Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories.AddNew
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it with IsNewObjectFlag before returning
        ''' it as the typed interface.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAuditHistory Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories.CreateNew
            Dim objNewItem As IBusinessObject = Me.BaseCreateNew
            objNewItem.IsNewObjectFlag = True
            Return CType(objNewItem, CALNENIX.API.CustomerInfo.ICustomerAuditHistory)
        End Function

		''' <summary>
		''' The cast to IBusinessObject selects the base Remove overload, so this typed overload
		''' does not call itself.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAuditHistory) Implements CALNENIX.API.CustomerInfo.ICustomerAuditHistories.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Describes each item property for the base class: the column it maps to, its .NET type,
		''' whether it is required, its caption, its limits and its lookup codes. Every property
		''' goes into one Schema object, which is then added to Schemas.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim p_AddedBy As StringValuePropertyInfo
			Dim p_AddedOn, p_AuditDate As DateValuePropertyInfo
			Dim p_ChangeCode As CodePropertyInfo
			Dim p_ChangedBy As StringValuePropertyInfo
			Dim p_ChangedOn As DateValuePropertyInfo
			Dim p_ChangeSubcode As CodePropertyInfo
			Dim p_ChangeText As ObjectValuePropertyInfo
			Dim p_ConcurrencyId, p_CustomerAuditHistoryId As LongValuePropertyInfo
			Dim p_MasterCustomerId As StringValuePropertyInfo
			Dim p_SubCustomerId As IntegerValuePropertyInfo
			Dim p_Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

			' The schema is named after the list interface's full name, which InitializeClass must
			' already have set.
			p_Schema.Name = Me._ListInterface.FullName

			p_Schema.ItemCaption = "Customer Audit History"

			p_Schema.TableName = "CUS_AUDIT_HISTORY"
			p_Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			p_CustomerAuditHistoryId = New LongValuePropertyInfo
			With p_CustomerAuditHistoryId
				.Name = "CustomerAuditHistoryId"
				.ColumnName = "CUS_AUDIT_HISTORY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Audit History ID"
				.Description = "This value property displays the audit history ID."
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 is set only on this property, so the audit history ID is the
				' single key column of the schema. Fill(CustomerAuditHistoryId) filters on the
				' same name.
				.KeyPosition = 1
				.DefaultValue = 0
				.MinValue = 0
				' Allows from 0 up to a twelve-digit value; new items start at DefaultValue 0.
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			p_Schema.Add(p_CustomerAuditHistoryId)

			p_MasterCustomerId = New StringValuePropertyInfo
			With p_MasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Ship-To ID"
				.Description = "This value property displays the master customer ID."
				.IsValueType = True
				.IsRequired = True
				' The length limit comes from runtime parameters, so the allowed length of a
				' customer ID is configured rather than fixed here.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				' Customer IDs are stored upper case, with "0" as the padding character and an
				' empty padding prefix.
				.PaddingDirection = 1
				.PaddingCharacter = "0"
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			p_Schema.Add(p_MasterCustomerId)

			p_SubCustomerId = New IntegerValuePropertyInfo
			With p_SubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sub ID"
				.Description = "This value property displays the sub customer ID."
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				' The sub customer ID must lie from 0 to 999.
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			p_Schema.Add(p_SubCustomerId)

			p_AuditDate = New DateValuePropertyInfo
			With p_AuditDate
				.Name = "AuditDate"
				.ColumnName = "AUDIT_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Audit Date"
				.Description = "This value property displays the audit date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			p_Schema.Add(p_AuditDate)

			' ChangeText is typed as Object and mapped to a "text" TypeRef, so the item property
			' exposes it as Object and does not limit its length.
			p_ChangeText = New ObjectValuePropertyInfo
			With p_ChangeText
				.Name = "ChangeText"
				.ColumnName = "CHANGE_TEXT"
				.Type = GetType(Object)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Reason for Change"
				.Description = "This value property displays the reason for change."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "text"
			End With
			p_Schema.Add(p_ChangeText)

			' Among the four record-stamp columns (ADDOPER, ADDDATE, MODOPER, MODDATE), only
			' AddedBy is required. The two user columns are limited to 20 characters and stored
			' upper case.
			p_AddedBy = New StringValuePropertyInfo
			With p_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			p_Schema.Add(p_AddedBy)

			p_AddedOn = New DateValuePropertyInfo
			With p_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			p_Schema.Add(p_AddedOn)

			p_ChangedBy = New StringValuePropertyInfo
			With p_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			p_Schema.Add(p_ChangedBy)

			p_ChangedOn = New DateValuePropertyInfo
			With p_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			p_Schema.Add(p_ChangedOn)

			' The concurrency column is not required and defaults to 0. The item class exposes it
			' as read-only.
			p_ConcurrencyId = New LongValuePropertyInfo
			With p_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			p_Schema.Add(p_ConcurrencyId)

			' A code property is checked against an AppCode list selected by its parameters, here
			' subsystem "CUS" and type "CHANGE".
			p_ChangeCode = New CodePropertyInfo
			With p_ChangeCode
				.Name = "ChangeCode"
				.ColumnName = "CHANGE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Change Type"
				.Description = "This code property displays the Change code."
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
				.Parameters.Add(New CodeParameter("Type", "CHANGE", False))
			End With
			p_Schema.Add(p_ChangeCode)

			' Uses the same subsystem as ChangeCode, but draws from the separate "CHANGE_SUBCODE"
			' list.
			p_ChangeSubcode = New CodePropertyInfo
			With p_ChangeSubcode
				.Name = "ChangeSubcode"
				.ColumnName = "CHANGE_SUBCODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Sub-Change"
				.Description = "This code property displays the Change subcode."
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
				.Parameters.Add(New CodeParameter("Type", "CHANGE_SUBCODE", False))
			End With
			p_Schema.Add(p_ChangeSubcode)

			' Only this final Add registers the schema; the property additions above just fill the
			' local Schema object.
			Schemas.Add(p_Schema)

		End Sub

		''' <summary>
		''' Gives binding code the property list for items of this collection without needing an
		''' item instance.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim objMethod As System.Reflection.MethodInfo
			Dim p_APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAuditHistory))

			'- Access the type's method that enumerates the properties, if defined
			objMethod = p_APIType.GetMethod(
				"PropertyDescriptors",
				System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public _
				Or System.Reflection.BindingFlags.FlattenHierarchy
			)

			' When the mapped type has no such method, the default TypeDescriptor properties are
			' returned, in no set order. Otherwise the method is invoked with no target, because
			' it is shared. When the mapped type is CustomerAuditHistory, this runs its
			' PropertyDescriptors.
			If objMethod Is Nothing Then
				'- The generated method doesn't exist, revert to default
				Return System.ComponentModel.TypeDescriptor.GetProperties(p_APIType)
			Else
				'- Execute the Generated PropertyDescriptors() method
				Return objMethod.Invoke(Nothing, Nothing)
			End If
		End Function

	End Class
End Namespace
