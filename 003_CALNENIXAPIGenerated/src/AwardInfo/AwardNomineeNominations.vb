' Keeps a typed list of award nominee nomination business objects on top of
' BusinessObjectCollection and describes how each item maps to the AWD_NOMINEE_NOMINATION table.
' The constructors pass straight to the base. InitializeClass names the collection and resolves
' the list and item types through Global.App. InitializeSchema then builds the column, code,
' related-list and transient property descriptions, and it reads _ListInterface, so it depends on
' InitializeClass having set that field first. The typed Item, Add, AddNew, CreateNew, Remove and
' Fill members wrap base calls and cast results to the item interface, and the shared
' PropertyDescriptors resolves the concrete item type at run time.
#Region " Imports "

Imports CALNENIX.API.Core
Imports Microsoft.VisualBasic.CompilerServices
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces

#End Region

#Region " Base Class: AwardNomineeNominations"

Namespace AwardInfo
	
	''' <summary>
	''' Serializable lets instances go through the serialization constructor below, and the Bindable
	''' and ListBindable attributes mark the collection for list data binding in designers and
	''' grids.
	''' </summary>
	<Serializable(), _
	Bindable(True), _
	ListBindable(True), _
	Description("A collection of Award Nominee Nomination objects")> _
	Public Class AwardNomineeNominations
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations
		
		''' <summary>
		''' Parameterless constructor; all initialization is left to the base class.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
	
		''' <summary>
		''' Passes the organization and unit ids to the base constructor unchanged; this class does
		''' nothing else with them.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
	
		''' <summary>
		''' Passes a name and an owning object to the base; because InitializeClass only fills in
		''' Name when it is empty, a non-empty name given here is kept.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
	
		''' <summary>
		''' Deserialization constructor in the standard SerializationInfo/StreamingContext form; the
		''' base restores the state.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	
		''' <summary>
		''' Sets the identity of the collection: its default name, its namespace enum, and the
		''' interface/concrete type pairs for the list and its items.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default applies only when no name was supplied, so a name passed through the
			' Name/ParentObject constructor is not overwritten.
			If Name.Length = 0 Then Name = "AwardNomineeNominations"
			
			CALNENIXNamespace = NamespaceEnum.AwardInfo
			
			' The list interface is also used as the schema name in InitializeSchema, so this
			' assignment must come before the schema is built.
			_ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeNominations)
			' The concrete list type is looked up from the interface through the application, so
			' it may be a type other than this class.
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)

			_ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeNomination)
			' The item type is resolved the same way; AddNew, CreateNew and the casts in this
			' class all expect objects that implement the item interface.
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
			
		End Sub
		
		''' <summary>
		''' Returns Nothing instead of throwing for an index outside the list; with 3 items, indexes
		''' 0 to 2 return objects, while -1 and 3 both return Nothing.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeNomination _
		Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.Item
			Get
				' The non-short-circuit And evaluates both comparisons, which is harmless here
				' because neither has side effects.
				If nIndex >= 0 And nIndex < Items.Count Then
					' CType throws InvalidCastException if a stored object does not implement the
					' item interface.
					Return CType(MyBase.Items(nIndex), CALNENIX.API.AwardInfo.IAwardNomineeNomination)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads the collection for one nomination id by replacing the current filter with a single
		''' id criterion and running the parameterless Fill; for example, an id of 42 is added as
		''' the string "42".
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal AwardNomineeNominationId As Long) Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.Fill
			' Clears earlier criteria, so filters from a previous Fill call do not narrow this
			' query.
			Filter.Reset
			Filter.Add("AwardNomineeNominationId", CStr(AwardNomineeNominationId))
			' Calls the parameterless Fill overload, which runs the query using the filter set
			' above.
			Fill()
		End Sub
		
		''' <summary>
		''' Adds through the base and returns the position worked out as Count - 1 after the add, so
		''' with two items already present the new item's index is reported as 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeNomination) As Integer _
		Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function
		
		''' <summary>
		''' Shadows the base AddNew only to give it a typed return; DirectCast throws if the base
		''' produces an object that does not implement the item interface.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeNomination _
		Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.AddNew
			Return DirectCast(MyBase.AddNew(), CALNENIX.API.AwardInfo.IAwardNomineeNomination)
		End Function
		
		''' <summary>
		''' Gets a fresh object from BaseCreateNew and sets IsNewObjectFlag to True before returning
		''' it typed, so the object is marked as new rather than loaded.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeNomination _
		Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.CreateNew
			Dim oBusinessObject As IBusinessObject = MyBase.BaseCreateNew()
			oBusinessObject.IsNewObjectFlag = True
			Return DirectCast(oBusinessObject, CALNENIX.API.AwardInfo.IAwardNomineeNomination)
		End Function
		
		''' <summary>
		''' Typed pass-through to the base Remove.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeNomination) _
		Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.Remove
			MyBase.Remove(Item)
		End Sub
		
		''' <summary>
		''' Overridable so a derived class can supply the behavior; at this level every call throws
		''' NotImplementedException.
		''' </summary>
		Public Overridable Sub SetDeletableFiles(ByVal ActualFileName As String, ByVal UploadSubFolder As String) Implements CALNENIX.API.AwardInfo.IAwardNomineeNominations.SetDeletableFiles
		   Throw new NotImplementedException (" SetDeletableFiles is not implemeted in the generated layer.  Please use the base layer method.")
		End Sub
		
		''' <summary>
		''' Builds one Schema for the item type. It adds property descriptions in a fixed order:
		''' table columns first, then the status code, related lists, and finally transient values
		''' with no column. The schema is registered with Schemas at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim oSchema As ISchema
			Dim oPropertyInfo As IPropertyInfo
			
			oSchema = New Schema
			' Uses the list interface's full name set in InitializeClass; if that method had not
			' run, _ListInterface would be Nothing and this line would throw.
			oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Award Nominee Nomination"
			oSchema.TableName = "AWD_NOMINEE_NOMINATION"
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			
			
			' OrganizationId and OrganizationUnitId are both required, capped at 8 characters, set
			' to uppercase, and both use the ORG type reference.
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "This value property displays the name of the organization."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "ORG"
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Organization Unit."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "ORG"
			End With
			oSchema.Add(oPropertyInfo)
		
			' The one key column (KeyPosition 1). It is auto-numbered with the number generated
			' upfront, and unlike the other long ids its MinValue is 0, so negative values are
			' outside its range.
			oPropertyInfo = New LongValuePropertyInfo
			With CType(oPropertyInfo, LongValuePropertyInfo)
				.Name = "AwardNomineeNominationId"
				.ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Award Nominee Nomination Id"
				.Description = "This value property displays the Award Nominee Nomination Id."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			' AwardNomineeId and AwardId use a symmetric range of twelve nines either side of
			' zero, so negative ids fall within range, unlike the key above.
			oPropertyInfo = New LongValuePropertyInfo
			With CType(oPropertyInfo, LongValuePropertyInfo)
				.Name = "AwardNomineeId"
				.ColumnName = "AWARD_NOMINEE_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Award Nominee Id"
				.Description = "This value property displays the Award Nominee Id."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New LongValuePropertyInfo
			With CType(oPropertyInfo, LongValuePropertyInfo)
				.Name = "AwardId"
				.ColumnName = "AWARD_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Award Id"
				.Description = "This value property displays the Award Id."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			' The maximum length comes from the runtime parameter CustomerIDLength, which is read
			' when the schema is built. The value is set to uppercase and padded on the left with
			' '0', with an empty padding prefix.
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Master Customer Id"
				.Description = "This value property displays the Customer ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "CUSTOMER_ID"
			End With
			oSchema.Add(oPropertyInfo)
	
			' SubCustomerId is required, defaults to 0, and is bounded to -999 through 999.
			oPropertyInfo = New IntegerValuePropertyInfo
			With CType(oPropertyInfo, IntegerValuePropertyInfo)
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sub Customer Id"
				.Description = "This value property displays the Sub Customer Id."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(oPropertyInfo)
		
			' The default is the server date, without time, taken once when InitializeSchema runs,
			' so it is fixed at schema build time rather than worked out for each new record.
			oPropertyInfo = New DateValuePropertyInfo
			With CType(oPropertyInfo, DateValuePropertyInfo)
				.Name = "NominationDate"
				.ColumnName = "NOMINATION_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Nomination Date"
				.Description = "This value property displays the Nomination Date."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = Global.App.ServerDateTime.Date
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "datetime"
			End With
			oSchema.Add(oPropertyInfo)
		
			' Not marked required; it defaults to False.
			oPropertyInfo = New BooleanValuePropertyInfo
			With CType(oPropertyInfo, BooleanValuePropertyInfo)
				.Name = "FirstNominationFlag"
				.ColumnName = "FIRST_NOMINATION_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "First Nomination"
				.Description = "This value property displays the First Nomination Flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(oPropertyInfo)
		
			' The audit columns AddedBy and AddedOn are required, while ChangedBy and ChangedOn
			' below are not; the user id fields are capped at 20 characters and set to uppercase.
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who added this record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New DateValuePropertyInfo
			With CType(oPropertyInfo, DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "This value property displays the date when the record was added."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "datetime"
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "This value property displays the name of the user that last modified this record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New DateValuePropertyInfo
			With CType(oPropertyInfo, DateValuePropertyInfo)
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "This value property displays the date when this record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "datetime"
			End With
			oSchema.Add(oPropertyInfo)
		
			' ConcurrencyId is required and defaults to 0, with the same twelve-digit signed range
			' as the other long ids.
			oPropertyInfo = New LongValuePropertyInfo
			With CType(oPropertyInfo, LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			' Optional order number capped at 10 characters. It is left-padded with '0' and uses a
			' padding prefix of "1", unlike the customer ids, whose prefix is empty.
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "NominationFeeOrderNumber"
				.ColumnName = "NOMINATION_FEE_ORDER_NO"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order Number"
				.Description = ""
				.IsValueType = True
				.MaxLength = 10
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = "1"
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "ORDER_NO"
			End With
			oSchema.Add(oPropertyInfo)
		
			' Order line number, optional, defaulting to 0 and bounded to 0 through 999.
			oPropertyInfo = New IntegerValuePropertyInfo
			With CType(oPropertyInfo, IntegerValuePropertyInfo)
				.Name = "NominationFeeOrderLineNumber"
				.ColumnName = "NOMINATION_FEE_ORDER_LINE_NO"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Line"
				.Description = ""
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "numeric"
			End With
			oSchema.Add(oPropertyInfo)
		
			' The employer customer pair mirrors MasterCustomerId and SubCustomerId but is
			' optional; the employer sub id sets only a MaxValue of 999, with no MinValue or
			' default.
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "EmployerMasterCustomerId"
				.ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Employer Master Customer Id"
				.Description = "This value property displays the primary employer's master customer id"
				.IsValueType = True
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "CUSTOMER_ID"
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New IntegerValuePropertyInfo
			With CType(oPropertyInfo, IntegerValuePropertyInfo)
				.Name = "EmployerSubCustomerId"
				.ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Employer Sub Customer Id"
				.Description = "This value property displays the primary employer's sub customer id"
				.IsValueType = True
				.MaxValue = 999
				.AccessModifier = AccessModifiers.PublicReadWrite
				.TypeRef = "SUB_SEQUENCE"
			End With
			oSchema.Add(oPropertyInfo)
		
			' Required code property whose values are looked up with Type NOMINATION_STATUS and
			' SubSystem AWD.
			oPropertyInfo = New CodePropertyInfo
			With CType(oPropertyInfo, CodePropertyInfo)
				.Name = "NominationStatusCode"
				.ColumnName = "NOMINATION_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Nomination Status"
				.Description = ""
				.IsRequired = True
				.AccessModifier = AccessModifiers.PublicReadWrite
				.Parameters.Add(New CodeParameter("Type", "NOMINATION_STATUS", False))
				.Parameters.Add(New CodeParameter("SubSystem", "AWD", False))
			End With
			oSchema.Add(oPropertyInfo)
		
			' Child list of documents keyed on organization, unit, nomination id and award. Each
			' pair propagates changes from this nomination to the documents. Like the other
			' Relationship lists it uses MaxOccurs 0, while the ForeignKey lists below use 1.
			oPropertyInfo = New ListPropertyInfo
			With CType(oPropertyInfo, ListPropertyInfo)
				.Name = "Documents"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNomineeDocuments)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Documents"
				.Description = "This list property displays the attachment details for a nominee."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeDocuments)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId","OrganizationId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId","OrganizationUnitId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("AwardNomineeNominationId","AwardNomineeNominationId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("AwardId","AwardId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				' This is the only Documents pair whose third argument is False; the four pairs
				' above pass True.
				.Relationship.Add(New RelationshipPair("AwardNomineeId","AwardNomineeId",FALSE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.RelationshipType = RelationshipTypeEnum.Relationship
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' Questions are linked by the same four True pairs as Documents, without the
			' AwardNomineeId pair.
			oPropertyInfo = New ListPropertyInfo
			With CType(oPropertyInfo, ListPropertyInfo)
				.Name = "Questions"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNomineeQuestions)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Questions"
				.Description = "This list property displays the questions details for a nominee."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeQuestions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId","OrganizationId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId","OrganizationUnitId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("AwardNomineeNominationId","AwardNomineeNominationId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("AwardId","AwardId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.RelationshipType = RelationshipTypeEnum.Relationship
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' Foreign-key lookup of the nominating customer, matched on MasterCustomerId and
			' SubCustomerId with no value propagation. The property type is the single ICustomer,
			' but the target collection is ICustomers.
			oPropertyInfo = New ListPropertyInfo
			With CType(oPropertyInfo, ListPropertyInfo)
				.Name = "NominatedBy"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Nominated By"
				.Description = "This list property displays the customer details for a nominee."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("MasterCustomerId","MasterCustomerId",TRUE,ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("SubCustomerId","SubCustomerId",TRUE,ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' Foreign-key lookup of the nominee on organization, unit, nominee id and award, with
			' no propagation.
			oPropertyInfo = New ListPropertyInfo
			With CType(oPropertyInfo, ListPropertyInfo)
				.Name = "Nominee"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNominee)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Nominee"
				.Description = "This list property displays the nominee details for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominees)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId","OrganizationId",TRUE,ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId","OrganizationUnitId",TRUE,ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("AwardNomineeId","AwardNomineeId",TRUE,ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("AwardId","AwardId",TRUE,ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' Also a foreign key with MaxOccurs 1, but unlike NominatedBy and Nominee its pairs
			' propagate changes from this nomination to the target.
			oPropertyInfo = New ListPropertyInfo
			With CType(oPropertyInfo, ListPropertyInfo)
				.Name = "AwardProgram"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgram)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Award Program"
				.Description = "This list property displays the details for an award program."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardPrograms)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId","OrganizationId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId","OrganizationUnitId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.Add(New RelationshipPair("AwardId","AwardId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.RelationshipType = RelationshipTypeEnum.ForeignKey
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' Reviewers are linked only by the nomination id, without the organization pairs that
			' the other child lists carry.
			oPropertyInfo = New ListPropertyInfo
			With CType(oPropertyInfo, ListPropertyInfo)
				.Name = "NominationReviewers"
				.Type = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewers)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Nomination Reviewers"
				.Description = "Collection of nomination reviewers"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("AwardNomineeNominationId","AwardNomineeNominationId",TRUE,ValuePropogationFlags.PropagateChangesFromSourceToTarget))
				.Relationship.RelationshipType = RelationshipTypeEnum.Relationship
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' From here on, properties set no ColumnName, so they describe values that are not
			' mapped to a table column; DocumentsAttached defaults to 0.
			oPropertyInfo = New IntegerValuePropertyInfo
			With CType(oPropertyInfo, IntegerValuePropertyInfo)
				.Name = "DocumentsAttached"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Documents Attached"
				.Description = "This transient property returns count of attachments for a nominee."
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
				.DefaultValue = 0
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				' ResponseDetail, NominatorLastFirstName and NominatorLabelName are free strings
				' without length limits; the two name properties share the caption "Nominated By".
				.Name = "ResponseDetail"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Responses"
				.Description = "This transient property returns response details for a nominee."
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "NominatorLastFirstName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Nominated By"
				.Description = "This transient property returns Nominator Last First Name."
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "NominatorLabelName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Nominated By"
				.Description = "This transient property returns Nominator Label Name."
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' Unlike the two Required flags at the end, this transient Boolean sets no
			' DefaultValue.
			oPropertyInfo = New BooleanValuePropertyInfo
			With CType(oPropertyInfo, BooleanValuePropertyInfo)
				.Name = "IsRelatedDocumentDeleteRequired"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Is Related Document Delete Required"
				.Description = "This transient property allows setting the Is Related Document Delete Required flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "UploadFilePrefix"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "UploadFilePrefix"
				.Description = "This property returns the file prefix for the upload file"
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' The caption repeats the property name and the description is empty.
			oPropertyInfo = New StringValuePropertyInfo
			With CType(oPropertyInfo, StringValuePropertyInfo)
				.Name = "OrderNumberOrderLineNumberString"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "OrderNumberOrderLineNumberString"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
			End With
			oSchema.Add(oPropertyInfo)
		
			' RequiredAttachmentsUploadedFlag and RequiredResponsesProvidedFlag both default to
			' False.
			oPropertyInfo = New BooleanValuePropertyInfo
			With CType(oPropertyInfo, BooleanValuePropertyInfo)
				.Name = "RequiredAttachmentsUploadedFlag"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Required Attachments Uploaded"
				.Description = "This transient property returns True if all required attachments have been uploaded for the nomination, False otherwise"
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
				.DefaultValue = False
			End With
			oSchema.Add(oPropertyInfo)
		
			oPropertyInfo = New BooleanValuePropertyInfo
			With CType(oPropertyInfo, BooleanValuePropertyInfo)
				.Name = "RequiredResponsesProvidedFlag"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Required Responses Provided"
				.Description = "This transient property returns True if all required responses have been provided for the nomination, False otherwise"
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadWrite
				.DefaultValue = False
			End With
			oSchema.Add(oPropertyInfo)
		
			' The schema is added only after every property description has been attached to it.
			Schemas.Add(oSchema)

		End Sub

		''' <summary>
		''' Returns property descriptors for the item type without a compile-time reference to it.
		''' It resolves the concrete type from the item interface, then looks for a public static
		''' PropertyDescriptors method, including ones inherited through FlattenHierarchy.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		
			Dim miStaticMethod As MethodInfo
			Dim oInterfaceType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeNomination))
			miStaticMethod = oInterfaceType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

			' With no such method, falls back to the descriptors that TypeDescriptor finds for the
			' concrete type.
			If miStaticMethod Is Nothing Then
				Return TypeDescriptor.GetProperties(oInterfaceType)
			Else
				' Invoked with no target instance and no arguments because it is a static method;
				' DirectCast throws if the result is not a PropertyDescriptorCollection.
				Return DirectCast(miStaticMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If

		End Function

	End Class
	
End Namespace

#End Region
