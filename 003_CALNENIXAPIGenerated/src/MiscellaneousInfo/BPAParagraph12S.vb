' Defines a typed collection of BPA paragraph 1 2 items on top of BusinessObjectCollection, which
' holds the items and does the loading. InitializeClass gives the collection its default name and
' namespace, and looks up the concrete list and item types from their interfaces. InitializeSchema
' then maps each property to a column of BPA_PARAGRAPH_1_2 and marks five of them as a composite
' key. The five-argument Fill turns those same five key values into filter entries before calling
' the base Fill. The Item, Add, AddNew, CreateNew and Remove members only cast between the item
' interface and IBusinessObject around the matching base members.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Shared
Imports CALNENIX.Shared.Extensions

Namespace MiscellaneousInfo
	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, and the two
	''' binding attributes let the collection act as a bindable list.
	''' </summary>
	<Serializable()> _
	<Description("A collection of BPA Paragraph 1 2 objects")> _
	<ListBindable(True),Bindable(True)> _
	Public Class BPAParagraph12S
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements API.MiscellaneousInfo.IBPAParagraph12S
	
#Region "Private Fields"
#End Region 'Private Fields

#Region "Constructors"

		Public Sub New()
			MyBase.New()
		End Sub 

		''' <summary>
		''' Scopes the collection to an organization and org unit; this class adds no handling of
		''' those ids beyond passing them on.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' When a non-empty Name is passed here, InitializeClass leaves it as it is, because it
		''' only puts in its default when Name is empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub 

		''' <summary>
		''' This is the constructor signature used by the ISerializable pattern. All serialized
		''' state is passed straight to the base.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub 
#End Region 'Constructors

#Region "Protected Methods"

		''' <summary>
		''' Fills in the fields that InitializeSchema and the base collection read later.
		''' InitializeSchema uses _ListInterface.FullName, so _ListInterface must be set here before
		''' the schema is built.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "BPAParagraph12S"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
			_ListInterface = GetType(API.MiscellaneousInfo.IBPAParagraph12S)
			' The concrete types come from App.GetAPITypeForInterface rather than being named
			' here, so this class refers only to the interfaces.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(API.MiscellaneousInfo.IBPAParagraph12)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub 

#End Region 'Protected Methods

#Region "Public Methods"

		''' <summary>
		''' Gives typed access by position. An out-of-range index returns Nothing instead of
		''' throwing: with 3 items, indexes 0 to 2 return items, while -1 and 3 both return Nothing.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As API.MiscellaneousInfo.IBPAParagraph12 
			Get 
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), API.MiscellaneousInfo.IBPAParagraph12) 
				Else
					Return Nothing
				End If 
			End Get 
		End Property 

		''' <summary>
		''' Loads the rows that match one full composite key. Reset clears any earlier criteria so
		''' filters do not pile up across calls, and the parameterless Fill then runs the load using
		''' this filter.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal IssueSeq As Long)
			Filter.Reset
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("Publication", Publication)
			' CStr on a Date uses the current culture's short date format and leaves out the time
			' when it is midnight, so the filter text depends on culture. IssueSeq 42 becomes
			' "42".
			Filter.Add("StatementDate", CStr(StatementDate))
			Filter.Add("IssueSeq", CStr(IssueSeq))
			Fill()
		End Sub 

		''' <summary>
		''' Returns Count minus one, taken as the new item's position: adding to a collection of 2
		''' returns 2. CType throws InvalidCastException if the item does not also implement
		''' IBusinessObject.
		''' </summary>
		Public Overloads Function Add(ByVal Item as API.MiscellaneousInfo.IBPAParagraph12) As Integer
			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			Return Me.Count - 1
		End Function 

		''' <summary>
		''' DirectCast throws if the base creates an object that does not implement the item
		''' interface.
		''' </summary>
		Public Overloads Function AddNew() As API.MiscellaneousInfo.IBPAParagraph12
			Return DirectCast(MyBase.AddNew(), API.MiscellaneousInfo.IBPAParagraph12)
		End Function 

		''' <summary>
		''' Unlike AddNew, this creates the item through BaseCreateNew and sets IsNewObjectFlag
		''' itself before handing it back as the item interface.
		''' </summary>
		Public Overloads Function CreateNew() As API.MiscellaneousInfo.IBPAParagraph12
			Dim NewItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
			NewItem.IsNewObjectFlag = True
			Return DirectCast(NewItem, API.MiscellaneousInfo.IBPAParagraph12)
		End Function 

		Public Overloads Sub Remove(ByVal Item as API.MiscellaneousInfo.IBPAParagraph12)
			MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub 

		''' <summary>
		''' Shared, so property metadata can be fetched without an instance. It prefers a public
		''' static PropertyDescriptors method on the concrete item type and falls back to reflected
		''' properties.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim objMethod As System.Reflection.MethodInfo
			Dim objType As Type = App.GetAPITypeForInterface(GetType(API.MiscellaneousInfo.IBPAParagraph12))
			' FlattenHierarchy makes public static methods declared on base types of the item type
			' visible too. If more than one overload with this name is found, GetMethod throws
			' AmbiguousMatchException instead of returning Nothing.
			objMethod = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If objMethod Is Nothing Then
				' With no such method, TypeDescriptor supplies the item type's own public
				' properties.
				Return TypeDescriptor.GetProperties(objType)
			End If
			' Invoke is called with no instance and no arguments, which fits a shared,
			' parameterless method.
			Return DirectCast(objMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

#End Region 'Public Methods

#Region "Private Methods"

		''' <summary>
		''' Builds the single schema for this collection: one property info per column, added in
		''' order, with the schema registered only at the end. KeyPosition 1 to 5 gives
		''' OrganizationId, OrganizationUnitId, Publication, StatementDate and IssueSeq, the same
		''' five values the typed Fill filters on.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim objSchema As ISchema = new Schema
			objSchema.Name = _ListInterface.FullName
			objSchema.ItemCaption = "BPA Paragraph 1 2" 
			objSchema.TableName = "BPA_PARAGRAPH_1_2"
			objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' First key part: 8 characters at most, uppercase rule applied, with TypeRef ORG
			' shared with OrganizationUnitId.
			Dim propOrganizationId As new StringValuePropertyInfo
			With propOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "ORG"
			End With
			objSchema.Add(propOrganizationId)

			Dim propOrganizationUnitId As new StringValuePropertyInfo
			With propOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "ORG"
			End With
			objSchema.Add(propOrganizationUnitId)

			' Third key part: 24 characters at most and, unlike the two org ids, no capitalization
			' rule, so letter case is kept as entered.
			Dim propPublication As new StringValuePropertyInfo
			With propPublication
				.Name = "Publication"
				.ColumnName = "PUBLICATION"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Publication"
				.Description = "This value property displays the publication."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				.MaxLength = 24
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "PRODUCT_CODE"
			End With
			objSchema.Add(propPublication)

			' Fourth key part, stored as a date. Fill passes it to the filter as culture-formatted
			' text rather than as a Date.
			Dim propStatementDate As new DateValuePropertyInfo
			With propStatementDate
				.Name = "StatementDate"
				.ColumnName = "STATEMENT_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Statement Date"
				.Description = "This value property displays the statement date."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "datetime"
			End With
			objSchema.Add(propStatementDate)

			' Fifth key part, a Long limited to twelve digits either way: 999999999999 is allowed,
			' 1000000000000 is outside MaxValue.
			Dim propIssueSeq As new LongValuePropertyInfo
			With propIssueSeq
				.Name = "IssueSeq"
				.ColumnName = "ISSUE_SEQ"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Issue Sequence"
				.Description = "This value property displays the issue sequence."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 5
				.MinValue = -999999999999L
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "NUMERIC_ID"
			End With
			objSchema.Add(propIssueSeq)

			' Required but not part of the key, so two rows can differ only in their key fields
			' and still share an IssueDate.
			Dim propIssueDate As new DateValuePropertyInfo
			With propIssueDate
				.Name = "IssueDate"
				.ColumnName = "ISSUE_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Issue Date"
				.Description = "This value property displays the issue date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "datetime"
			End With
			objSchema.Add(propIssueDate)

			' From here the count columns are Decimal with a ten-digit range, -9999999999 to
			' 9999999999, which is narrower than the twelve-digit Long fields. A value of
			' 10000000000 would fall outside MaxValue.
			Dim propJobId As new DecimalValuePropertyInfo
			With propJobId
				.Name = "JobId"
				.ColumnName = "JOB_ID"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Job"
				.Description = "This value property displays the job ID."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propJobId)

			' Start of the six QNP columns, each a required Decimal with the same ten-digit bounds
			' and the numeric TypeRef.
			Dim propQnpRemovals As new DecimalValuePropertyInfo
			With propQnpRemovals
				.Name = "QnpRemovals"
				.ColumnName = "QNP_REMOVALS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QNP Removals"
				.Description = "This value property displays the QNP removals."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQnpRemovals)

			Dim propQnpAdditions As new DecimalValuePropertyInfo
			With propQnpAdditions
				.Name = "QnpAdditions"
				.ColumnName = "QNP_ADDITIONS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QNP Additions"
				.Description = "This value property displays the QNP additions."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQnpAdditions)

			Dim propQnpIndividual As new DecimalValuePropertyInfo
			With propQnpIndividual
				.Name = "QnpIndividual"
				.ColumnName = "QNP_INDIVIDUAL"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QNP Individual"
				.Description = "This value property displays the QNP individual."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQnpIndividual)

			Dim propQnpMemberBenefit As new DecimalValuePropertyInfo
			With propQnpMemberBenefit
				.Name = "QnpMemberBenefit"
				.ColumnName = "QNP_MEMBER_BENEFIT"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QNP Member Benefit"
				.Description = "This value property displays the QNP member benefits."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQnpMemberBenefit)

			Dim propQnpMulticopySameaddress As new DecimalValuePropertyInfo
			With propQnpMulticopySameaddress
				.Name = "QnpMulticopySameaddress"
				.ColumnName = "QNP_MULTICOPY_SAMEADDRESS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QNP Multicopy Same Address"
				.Description = "This value property displays the QNP mulicopy for the same address."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQnpMulticopySameaddress)

			Dim propQnpSinglecopy As new DecimalValuePropertyInfo
			With propQnpSinglecopy
				.Name = "QnpSinglecopy"
				.ColumnName = "QNP_SINGLECOPY"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QNP Single Copy"
				.Description = "This value property displays the QNP single copy."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQnpSinglecopy)

			' Start of the seven QP columns, built the same way as the QNP group, plus
			' QpSponsoredIndividually.
			Dim propQpRemovals As new DecimalValuePropertyInfo
			With propQpRemovals
				.Name = "QpRemovals"
				.ColumnName = "QP_REMOVALS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Removals"
				.Description = "This value property displays the QP removals."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpRemovals)

			Dim propQpAdditions As new DecimalValuePropertyInfo
			With propQpAdditions
				.Name = "QpAdditions"
				.ColumnName = "QP_ADDITIONS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Additions"
				.Description = "This value property displays the QP additions."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpAdditions)

			Dim propQpIndividual As new DecimalValuePropertyInfo
			With propQpIndividual
				.Name = "QpIndividual"
				.ColumnName = "QP_INDIVIDUAL"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Individual"
				.Description = "This value property displays the QP individual."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpIndividual)

			Dim propQpSponsoredIndividually As new DecimalValuePropertyInfo
			With propQpSponsoredIndividually
				.Name = "QpSponsoredIndividually"
				.ColumnName = "QP_SPONSORED_INDIVIDUALLY"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Sponsored Individually"
				.Description = "This value property displays the QP sponsored individually."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpSponsoredIndividually)

			Dim propQpMemberBenefit As new DecimalValuePropertyInfo
			With propQpMemberBenefit
				.Name = "QpMemberBenefit"
				.ColumnName = "QP_MEMBER_BENEFIT"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Member Benefit"
				.Description = "This value property displays the QP member benefit."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpMemberBenefit)

			Dim propQpMulticopySameaddress As new DecimalValuePropertyInfo
			With propQpMulticopySameaddress
				.Name = "QpMulticopySameaddress"
				.ColumnName = "QP_MULTICOPY_SAMEADDRESS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Multicopy Same Address"
				.Description = "This value property displays the QP mulitcopy for the same address."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpMulticopySameaddress)

			Dim propQpSinglecopy As new DecimalValuePropertyInfo
			With propQpSinglecopy
				.Name = "QpSinglecopy"
				.ColumnName = "QP_SINGLECOPY"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "QP Single Copy"
				.Description = "This value property displays the QP single copy."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propQpSinglecopy)

			' Start of the four NQ columns, the last of the required Decimal counts.
			Dim propNqAdvertiserAgency As new DecimalValuePropertyInfo
			With propNqAdvertiserAgency
				.Name = "NqAdvertiserAgency"
				.ColumnName = "NQ_ADVERTISER_AGENCY"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "NQ Advertiser Agency"
				.Description = "This value property displays the NQ advertiser agency."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propNqAdvertiserAgency)

			Dim propNqRotatedOccasional As new DecimalValuePropertyInfo
			With propNqRotatedOccasional
				.Name = "NqRotatedOccasional"
				.ColumnName = "NQ_ROTATED_OCCASIONAL"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "NQ Rotated Occasional"
				.Description = "This value property displays the NQ rotated occasional."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propNqRotatedOccasional)

			Dim propNqTradeshowConvention As new DecimalValuePropertyInfo
			With propNqTradeshowConvention
				.Name = "NqTradeshowConvention"
				.ColumnName = "NQ_TRADESHOW_CONVENTION"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "NQ Tradeshow Convention"
				.Description = "This value property displays the NQ tradeshow convention."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propNqTradeshowConvention)

			Dim propNqAllOthers As new DecimalValuePropertyInfo
			With propNqAllOthers
				.Name = "NqAllOthers"
				.ColumnName = "NQ_ALL_OTHERS"
				.Type = GetType(Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "NQ All Others"
				.Description = "This value property displays the NQ for all others."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -9999999999D
				.MaxValue = 9999999999D
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "numeric"
			End With
			objSchema.Add(propNqAllOthers)

			' The audit pair AddedBy and AddedOn are both required. The user id is capped at 20
			' characters and forced to uppercase.
			Dim propAddedBy As new StringValuePropertyInfo
			With propAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(propAddedBy)

			Dim propAddedOn As new DateValuePropertyInfo
			With propAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "datetime"
			End With
			objSchema.Add(propAddedOn)

			' Leaves IsRequired unset, unlike AddedBy, so a row can exist without a modifier.
			' ChangedOn below is optional in the same way.
			Dim propChangedBy As new StringValuePropertyInfo
			With propChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(propChangedBy)

			Dim propChangedOn As new DateValuePropertyInfo
			With propChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "datetime"
			End With
			objSchema.Add(propChangedOn)

			' The only property in this schema given an explicit DefaultValue, 0. It keeps the
			' same twelve-digit Long range as IssueSeq.
			Dim propConcurrencyId As new LongValuePropertyInfo
			With propConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Standard
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999L
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.Write
				.TypeRef = "CONCURRENCY_ID"
			End With
			objSchema.Add(propConcurrencyId)

			' Registered only after every property info has been added, so the schema is complete
			' when it reaches Schemas.
			Schemas.Add(objSchema)
		End Sub 

#End Region 'Private Methods

	End Class 
End Namespace 
