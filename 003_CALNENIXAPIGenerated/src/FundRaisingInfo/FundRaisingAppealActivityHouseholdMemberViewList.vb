' Describes a bindable, serializable list of fund-raising appeal activity household member rows
' read from a database view, and gives typed access to them. InitializeClass sets a default name
' and asks App for the concrete list and item classes behind the two interfaces. InitializeSchema
' then builds the column map, validation limits and code lookups for the view, and it reads the
' list interface that InitializeClass stored. Fill narrows the load to one customer activity
' through the shared Filter. The typed Item, Add, AddNew, CreateNew and Remove members cast
' between the item interface and the base collection's IBusinessObject items.
#Region " Imports "

Option Infer Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo

#End Region

Namespace FundRaisingInfo

	#Region " FundRaisingAppealActivityHouseholdMemberViewList Class "

	''' <summary>
	''' A collection of Fund Raising Appeal Activity Household Member View objects
	''' </summary>
	<Serializable(), Description("A collection of Fund Raising Appeal Activity Household Member View objects"), ListBindable(True), Bindable(True)>
	Public Class FundRaisingAppealActivityHouseholdMemberViewList
		Inherits BusinessObjectCollection
		Implements IFundRaisingAppealActivityHouseholdMemberViewList

		#Region " Constructors "

		''' <summary>
		''' Creates a new instance of the Fund Raising Appeal Activity Household Member View list.
		''' </summary>
		Public Sub New()
			' Each constructor only forwards its arguments to BusinessObjectCollection, so any
			' setup work happens in the base class and the overrides below.
			MyBase.New()
		End Sub
	
		''' <summary>
		''' Constructor 
		''' </summary>
		''' <param name="OrgId">Organization Id</param>
		''' <param name="OrgUnitId">Organization Unit Id</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		
		''' <summary>
		''' Constructor. 
		''' </summary>
		''' <param name="Name">The name of this object.</param>
		''' <param name="ParentObject">A reference to this object's parent object, if any.</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Creates a new instance of the Fund Raising Appeal Activity Household Member View list.
		''' </summary>
		''' <param name="info">An object that holds the information needed to serialize or deserialize an object.</param>
		''' <param name="context">Descriptions of the source and destination of a given serialized stream, and provides an additional caller-defined context.</param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Deserialization constructor that the Serializable pattern needs; all restoring of
			' state is left to the base class.
			MyBase.New(info, context)
		End Sub
		
		#End Region

		#Region " Schema Initialization "

		''' <summary>
		''' Initializes class metadata.
		''' </summary>
		Protected Overrides Sub InitializeClass()		
			' Assigns the default name only when Name is empty, so any name already set on the
			' object is kept.
			If Me.Name.Length = 0 Then 
				Me.Name = "FundRaisingAppealActivityHouseholdMemberViewList"
			End If
			Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo 
			Me._ListInterface = GetType(IFundRaisingAppealActivityHouseholdMemberViewList) 
			' The concrete list and item types are looked up from App at runtime instead of being
			' named here, so the interfaces are the only types this class fixes.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IFundRaisingAppealActivityHouseholdMemberView) 
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingAppealActivityHouseholdMemberView Implements IFundRaisingAppealActivityHouseholdMemberViewList.Item
			Get
				' An out-of-range index gives Nothing instead of throwing: with 3 items, indexes 3
				' and -1 both return Nothing. Both sides of And are always evaluated, which is
				' harmless here.
				If nIndex >= 0 And nIndex < MyBase.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), IFundRaisingAppealActivityHouseholdMemberView)
				End If
				
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Reset clears earlier criteria, so a second call with another id replaces the first
		''' filter instead of adding to it. The id goes in as text, e.g. 42 becomes "42", under the
		''' property name CustomerActivityId, which is also the schema's only key column.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal CustomerActivityId As Long) Implements IFundRaisingAppealActivityHouseholdMemberViewList.Fill
			Me.Filter.Reset()
			Me.Filter.Add("CustomerActivityId", CStr(CustomerActivityId))
			' Hands over to the parameterless Fill overload, which runs with the filter just set.
			Me.Fill()
		End Sub
		
		''' <summary>
		''' Count - 1 is the index of the new item when the base Add appends it at the end: a list
		''' of 2 items returns 2.
		''' </summary>
		Public Function Add(ByVal Item As IFundRaisingAppealActivityHouseholdMemberView) As Integer Implements IFundRaisingAppealActivityHouseholdMemberViewList.Add
			MyBase.Add(DirectCast(Item, IBusinessObject))
			Return Me.Count - 1
		End Function
		
		Public Function AddNew() As IFundRaisingAppealActivityHouseholdMemberView Implements IFundRaisingAppealActivityHouseholdMemberViewList.AddNew
			' The cast to BindingList(Of IBusinessObject) reaches that class's AddNew, which this
			' method's own AddNew hides by name. BindingList.AddNew creates the item and appends
			' it, and the result is then cast to the item interface.
			Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), IFundRaisingAppealActivityHouseholdMemberView)
		End Function
		
		Public Function CreateNew() As IFundRaisingAppealActivityHouseholdMemberView Implements IFundRaisingAppealActivityHouseholdMemberViewList.CreateNew
			' The item comes from the base collection and is flagged as new. Unlike AddNew, this
			' method does not add it to the list itself.
			Dim Item As IBusinessObject = MyBase.BaseCreateNew()
			Item.IsNewObjectFlag = True
			
			Return DirectCast(Item, IFundRaisingAppealActivityHouseholdMemberView)
		End Function
		
		Public Overloads Sub Remove(ByVal Item As IFundRaisingAppealActivityHouseholdMemberView) Implements IFundRaisingAppealActivityHouseholdMemberViewList.Remove
			' Converts to the base item type so the base Remove can match the object held in the
			' collection.
			MyBase.Remove(DirectCast(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Builds a single schema of 19 properties, each pairing an API property name with a column
		''' of the view and a set of validation rules. The properties are added in the order they
		''' are defined.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim SchemaInfo As ISchema = New Schema()
			Dim lpropCustomerHouseholdMemberId As LongValuePropertyInfo
			Dim lpropCustomerHouseholdID As StringValuePropertyInfo
			Dim lpropLastFirstName As StringValuePropertyInfo
			Dim lpropCustomerActivityId As LongValuePropertyInfo
			Dim propOrganizationId As StringValuePropertyInfo
			Dim propOrganizationUnitId As StringValuePropertyInfo
			Dim propMasterCustomerId As StringValuePropertyInfo
			Dim propSubCustomerId As IntegerValuePropertyInfo
			Dim propActivityDate As DateValuePropertyInfo
			Dim lpropFundRaisingAppealActivityId As LongValuePropertyInfo
			Dim propComments As StringValuePropertyInfo
			Dim propKeyCode As StringValuePropertyInfo
			Dim propDescription As StringValuePropertyInfo
			Dim propListCode As StringValuePropertyInfo
			Dim propMarketCode As StringValuePropertyInfo
			Dim propAppealActivityCode As CodePropertyInfo
			Dim propAppeal As CodePropertyInfo
			Dim propCampaign As CodePropertyInfo
			Dim propFund As CodePropertyInfo
			' Reads _ListInterface, so it must already be set as InitializeClass does; otherwise
			' FullName would raise a NullReferenceException.
			SchemaInfo.Name = Me._ListInterface.FullName
			SchemaInfo.ItemCaption = "Fund Raising Appeal Activity Household Member View" 
			SchemaInfo.TableName = "FND_APPEAL_ACTIVITY_HH_MEMBER_VW" 
			' Assigned as the string "False", not a Boolean, which matches the type this property
			' accepts.
			SchemaInfo.UsePrimarySearchGroup = "False" 
			' Marks the source as a database view, not a table.
			SchemaInfo.DatabaseObjectType = DatabaseObjectTypeEnum.View 

			lpropCustomerHouseholdMemberId = New LongValuePropertyInfo()
			With lpropCustomerHouseholdMemberId
				.Name = "CustomerHouseholdMemberId"
				.ColumnName = "CUS_HH_MEMBER_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Customer Household Member Id"
				.Description = "Customer Household Member Id"
				.IsValueType = True
				.IsRequired = True
				' Load validation rule information.
				.MaxValue = Convert.ToInt64("999999999999")
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "NUMERIC_ID"
			End With
			SchemaInfo.Add(lpropCustomerHouseholdMemberId)
            
			lpropCustomerHouseholdID = New StringValuePropertyInfo()
			With lpropCustomerHouseholdID
				.Name = "CustomerHouseholdId"
				.ColumnName = "CUS_HOUSEHOLD_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Customer Household Id"
				.Description = "Customer Household Id"
				.IsValueType = True
				.IsRequired = True
				' The length limit comes from a runtime parameter, so it depends on the
				' configuration. The padding settings describe a left fill with "0" up to that
				' length: with a length of 9, "123" would become "000000123".
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "CUSTOMER_ID"
			End With
			SchemaInfo.Add(lpropCustomerHouseholdID)
            
			lpropLastFirstName = New StringValuePropertyInfo()
			With lpropLastFirstName
				.Name = "LastFirstName"
				.ColumnName = "LAST_FIRST_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Last First Name"
				.Description = "Last First Name"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "FULL_NAME"
			End With
			SchemaInfo.Add(lpropLastFirstName)
            
			lpropCustomerActivityId = New LongValuePropertyInfo() 
			With lpropCustomerActivityId
				.Name = "CustomerActivityId" 
				.ColumnName = "CUS_ACTIVITY_ID" 
				.Type = GetType(Long) 
				.PropertyType = PropertyTypeEnum.DataProperty 
				.Caption = "Customer Activity Id" 
				.Description = "Customer Activity Id" 
				.IsValueType = True 
				.IsRequired = True
				' The only property given a KeyPosition, so CustomerActivityId is the schema's
				' sole key. It is also the column that Fill filters on.
				.KeyPosition = 1 
				' Load validation rule information.
				.MaxValue = Convert.ToInt64("999999999999") 
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "NUMERIC_ID"
			End With
			SchemaInfo.Add(lpropCustomerActivityId) 
            
			propOrganizationId = New StringValuePropertyInfo()
			With propOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				' Organization codes are limited to 8 characters and forced to upper case; the
				' organization unit below uses the same rule.
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "ORG"
			End With
			SchemaInfo.Add(propOrganizationId)
            
			propOrganizationUnitId = New StringValuePropertyInfo()
			With propOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "ORG"
			End With
			SchemaInfo.Add(propOrganizationUnitId)
            
			propMasterCustomerId = New StringValuePropertyInfo()
			With propMasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' Same configured length and zero left-padding as CustomerHouseholdId, because
				' both use the CUSTOMER_ID type reference.
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "CUSTOMER_ID"
			End With
			SchemaInfo.Add(propMasterCustomerId)
            
			' Create property metadata.
			propSubCustomerId = New IntegerValuePropertyInfo()
			With propSubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The sub-customer sequence may go up to 999.
				.MaxValue = 999
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "SUB_SEQUENCE"
			End With
			SchemaInfo.Add(propSubCustomerId)				    
            
			propActivityDate = New DateValuePropertyInfo() 
			With propActivityDate
				.Name = "ActivityDate" 
				.ColumnName = "ACTIVITY_DATE" 
				.Type = GetType(Date) 
				.PropertyType = PropertyTypeEnum.DataProperty 
				.Caption = "Date" 
				.Description = "Activity Date" 
				.IsValueType = True 
				.IsRequired = True 
				' Date.Today is evaluated when the schema is built, not when each item is created,
				' so the default holds the date on which InitializeSchema ran, with no time part.
				.DefaultValue = Date.Today.Date	'date w/no time
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "datetime"
			End With
			SchemaInfo.Add(propActivityDate) 
            
			lpropFundRaisingAppealActivityId = New LongValuePropertyInfo()
			With lpropFundRaisingAppealActivityId
				.Name = "FundRaisingAppealActivityId"
				.ColumnName = "FND_APPEAL_ACTIVITY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Appeal Activity Id"
				.Description = "Fund Raising Appeal Activity Id"
				' Unlike the other id columns, this one has no IsRequired setting and keeps the
				' class default.
				.IsValueType = True
				' Load validation rule information.
				.MaxValue = Convert.ToInt64("999999999999")
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "NUMERIC_ID"
			End With
			SchemaInfo.Add(lpropFundRaisingAppealActivityId)
            
			propComments = New StringValuePropertyInfo()
			With propComments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				' Long comments may hold up to 2000 characters.
				.MaxLength = 2000
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "COMMENTS_LONG"
			End With
			SchemaInfo.Add(propComments)
            
			propKeyCode = New StringValuePropertyInfo()
			With propKeyCode
				.Name = "KeyCode"
				.ColumnName = "KEY_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Key"
				.Description = "Key"
				.IsValueType = True
				.MaxLength = 12
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "varchar"
			End With
			SchemaInfo.Add(propKeyCode)
            
			propDescription = New StringValuePropertyInfo()
			With propDescription
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Description"
				.Description = "Description"
				.IsValueType = True
				' Description is the only required free-text column. It is limited to 50
				' characters.
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			SchemaInfo.Add(propDescription) 
            
			propListCode = New StringValuePropertyInfo()
			With propListCode
				.Name = "ListCode"
				.ColumnName = "LIST_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "List Code"
				' ListCode and MarketCode have empty descriptions, and both allow up to 24
				' characters.
				.Description = ""
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "varchar"
			End With
			SchemaInfo.Add(propListCode)
            
			propMarketCode = New StringValuePropertyInfo()
			With propMarketCode
				.Name = "MarketCode"
				.ColumnName = "MARKET_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Market Code"
				.Description = ""
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = AccessModifiers.Private1
				.TypeRef = "varchar"
			End With
			SchemaInfo.Add(propMarketCode) 
            
			' A code property uses a lookup instead of a plain value, and its choices are narrowed
			' by the Type and Subsystem parameters that follow.
			propAppealActivityCode = New CodePropertyInfo() 
			With propAppealActivityCode
				.Name = "AppealActivityCode" 
				.ColumnName = "APPEAL_ACTIVITY_CODE" 
				.IsValueType = True 
				.PropertyType = PropertyTypeEnum.CodeProperty 
				.Type = GetType(CALNENIX.API.Core.AppCode) 
				.Caption = "Appeal Activity" 
				.Description = "Appeal Activity" 
				.AccessModifier = AccessModifiers.Private1
				.Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY")) 
				.Parameters.Add(New CodeParameter("Subsystem", "FND")) 
			End With
			SchemaInfo.Add(propAppealActivityCode) 
            
			propAppeal = New CodePropertyInfo() 
			With propAppeal
				.Name = "Appeal" 
				.ColumnName = "APPEAL" 
				.IsValueType = True 
				.PropertyType = PropertyTypeEnum.CodeProperty 
				' Appeal, Campaign and Fund each point at a list type. Each passes parameters
				' named after the ORG_ID and ORG_UNIT_ID columns defined above.
				.Type = GetType(CALNENIX.API.Core.AppealList) 
				.Caption = "Appeal" 
				.Description = "" 
				.AccessModifier = AccessModifiers.Private1
				.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True)) 
				.Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True)) 
			End With
			SchemaInfo.Add(propAppeal) 
            
			propCampaign = New CodePropertyInfo() 
			With propCampaign
				.Name = "Campaign" 
				.ColumnName = "CAMPAIGN" 
				.IsValueType = True 
				.PropertyType = PropertyTypeEnum.CodeProperty 
				.Type = GetType(CALNENIX.API.Core.CampaignList) 
				.Caption = "Campaign" 
				.Description = "" 
				.AccessModifier = AccessModifiers.Private1
				.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True)) 
				.Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True)) 
			End With
			SchemaInfo.Add(propCampaign) 
            
			propFund = New CodePropertyInfo() 
			With propFund
				.Name = "Fund" 
				.ColumnName = "FUND" 
				.IsValueType = True 
				.PropertyType = PropertyTypeEnum.CodeProperty 
				.Type = GetType(CALNENIX.API.Core.FundList) 
				.Caption = "Fund" 
				.Description = "" 
				.AccessModifier = AccessModifiers.Private1
				.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True)) 
				.Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True)) 
			End With
			SchemaInfo.Add(propFund)

			' Registers the finished schema with the collection. Until this line runs, none of the
			' properties above are part of the list's metadata.
			Me.Schemas.Add(SchemaInfo)

		End Sub
	
		#End Region

		''' <summary>
		''' Returns the property descriptors of the concrete item type, not of this list class, so
		''' bound controls can show item columns even when the list is empty.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection 
			Dim infoType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingAppealActivityHouseholdMemberView)) 
			' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method
			' declared on a base class of the item type.
			Dim info As System.Reflection.MethodInfo = infoType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
			If (info Is Nothing) Then
				' If no such method exists, falls back to standard reflection over the item type's
				' properties.
				Return System.ComponentModel.TypeDescriptor.GetProperties(infoType)
			Else
				' Passes Nothing as the target because the method found is static.
				Return DirectCast(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function
	End Class

	#End Region

End Namespace
