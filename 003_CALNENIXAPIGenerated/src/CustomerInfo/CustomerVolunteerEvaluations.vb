' Provides a typed, bindable collection of customer volunteer evaluation records on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves its concrete list
' and item types from their interfaces through [Global].App. InitializeSchema then describes how
' each item maps onto the CUS_VOLUNTEER_EVALUATION table: the key, customer and audit columns,
' concurrency id, a score code and a child link to the evaluating user. The typed members (Item,
' Fill by id, Add, AddNew, CreateNew, Remove) forward to the base class and cast results to
' ICustomerVolunteerEvaluation. The shared PropertyDescriptors hands the descriptor lookup to the
' resolved item type.
Imports CALNENIX.API.Core

Namespace CustomerInfo

	<Serializable> _
	<System.ComponentModel.Description("A collection of Customer Volunteer Evaluation objects")> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	Public Class CustomerVolunteerEvaluations
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and organization unit straight to the base collection, which
		''' this class does not otherwise use.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a named collection under a parent object; a non-empty name given here is kept by
		''' InitializeClass.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that goes with the Serializable attribute; all restoring is
		''' left to the base class.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' The default name is applied only when none is set, so a name from the
			' Name/ParentObject constructor survives.
			If Me.Name.Length = 0 Then Me.Name = "CustomerVolunteerEvaluations"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
			Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations)
			' The concrete types are looked up from the interfaces rather than named here, so the
			' list and item types are whatever [Global].App maps each interface to.
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation)
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation
			Get
				' Out-of-range indexes return Nothing instead of throwing; with three items,
				' indexes -1 and 3 both give Nothing. Shadows hides the base Item, so code holding
				' a base-typed reference does not pass through this check.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ByVal CustomerVolunteerEvaluationId As Long)

			' Clearing the filter first makes the fill match only this key, not conditions left
			' over from an earlier fill.
			Me.Filter.Reset()
			' The key is passed as text, so an id of 42 becomes the filter value "42".
			Me.Filter.Add("CustomerVolunteerEvaluationId", CStr(CustomerVolunteerEvaluationId))
			Me.Fill()

		End Sub

		Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations.Add

			MyBase.Add(Item)
			' The index is taken as the last position, so adding to a collection of two items
			' returns 2.
			Return Me.Count - 1

		End Function

		Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations.AddNew

			Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation)

		End Function

		Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluations.CreateNew

			' Unlike AddNew, the new-object flag is set here on the created item before it is
			' returned.
			Dim item As IBusinessObject = MyBase.BaseCreateNew
			item.IsNewObjectFlag = True
			Return DirectCast(item, CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation)

		End Function

		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation)

			MyBase.Remove(Item)

		End Sub

		Protected Overrides Sub InitializeSchema()

			' Relies on InitializeClass having already set _ListInterface, whose full name becomes
			' the schema name.
			Dim s As ISchema = New Schema
			s.Name = Me._ListInterface.FullName
			s.ItemCaption = "Customer Volunteer Evaluation"
			s.TableName = "CUS_VOLUNTEER_EVALUATION"
			s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Sole key column (KeyPosition 1). It is auto-numbered with the number generated
			' upfront, and limited to 0 through 999999999999.
			Dim pKEY As LongValuePropertyInfo = New LongValuePropertyInfo
			With pKEY
				.Name = "CustomerVolunteerEvaluationId"
				.ColumnName = "CUS_VOLUNTEER_EVALUATION_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Customer Volunteer Evaluation Id"
				.Description = "This value property displays the Customer Volunteer Evaluation ID."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			s.Add(pKEY)

			' The organization and organization unit ids are both required, up to 8 characters,
			' and keep their case.
			Dim pORGID As StringValuePropertyInfo = New StringValuePropertyInfo
			With pORGID
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Id"
				.Description = "This value property displays the Organization ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.None
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			s.Add(pORGID)

			Dim pORGUNITID As StringValuePropertyInfo = New StringValuePropertyInfo
			With pORGUNITID
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Organization Unit ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.None
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			s.Add(pORGUNITID)

			' Length comes from the runtime CustomerIDLength parameter, with zero padding on the
			' left and no prefix; at a length of 8 this asks for 123 to become 00000123.
			Dim pMASTERCUSTOMERID As StringValuePropertyInfo = New StringValuePropertyInfo
			With pMASTERCUSTOMERID
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Master Customer Id"
				.Description = "This value property displays the customer's Master Customer ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Enumerations.CapitalizationRuleEnum.None
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			s.Add(pMASTERCUSTOMERID)

			' Required, defaults to 0 and is limited to -999 through 999.
			Dim pSUBCUSTOMERID As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
			With pSUBCUSTOMERID
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sub Customer Id"
				.Description = "This value property displays the customer's Sub Customer ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			s.Add(pSUBCUSTOMERID)

			' Not marked required, unlike the audit date AddedOn.
			Dim pEVALUATION_DATE As DateValuePropertyInfo = New DateValuePropertyInfo
			With pEVALUATION_DATE
				.Name = "EvaluationDate"
				.ColumnName = "EVALUATION_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Evaluation Date"
				.Description = "This value property displays the Evaluation Date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(pEVALUATION_DATE)

			' Optional user id of up to 20 characters. It is also the source side of the
			' EvaluatorInfo relationship below, so renaming it means updating that pair.
			Dim pEVALUATION_BY As StringValuePropertyInfo = New StringValuePropertyInfo
			With pEVALUATION_BY
				.Name = "EvaluatedByUserId"
				.ColumnName = "EVALUATED_BY_USER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Assigned To"
				.Description = "This code property displays the Evaluated By User ID."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.None
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			s.Add(pEVALUATION_BY)

			' The evaluation period begin and end dates are both optional datetime values.
			Dim pEVALUATION_PERIOD_BEGIN_DATE As DateValuePropertyInfo = New DateValuePropertyInfo
			With pEVALUATION_PERIOD_BEGIN_DATE
				.Name = "EvaluationPeriodBeginDate"
				.ColumnName = "EVALUATION_PERIOD_BEGIN_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Evaluation Period Begin Date"
				.Description = "This value property displays the Evaluation Period Begin Date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(pEVALUATION_PERIOD_BEGIN_DATE)

			Dim pEVALUATION_PERIOD_END_DATE As DateValuePropertyInfo = New DateValuePropertyInfo
			With pEVALUATION_PERIOD_END_DATE
				.Name = "EvaluationPeriodEndDate"
				.ColumnName = "EVALUATION_PERIOD_END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Evaluation Period End Date"
				.Description = "This value property displays the Evaluation Period End Date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(pEVALUATION_PERIOD_END_DATE)

			' Allows up to 2000 characters and sets no capitalization rule, unlike the id strings.
			Dim pEVALUATION_COMMENTS As StringValuePropertyInfo = New StringValuePropertyInfo
			With pEVALUATION_COMMENTS
				.Name = "EvaluationComments"
				.ColumnName = "EVALUATION_COMMENTS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Comments"
				.Description = "This value property displays the Evaluation Comments."
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "COMMENTS_LONG"
			End With
			s.Add(pEVALUATION_COMMENTS)

			' Required creator id, up to 20 characters, sharing the USER_ID type reference with
			' the evaluator and modifier fields.
			Dim pADDOPER As StringValuePropertyInfo = New StringValuePropertyInfo
			With pADDOPER
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.None
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			s.Add(pADDOPER)

			Dim pADDDATE As DateValuePropertyInfo = New DateValuePropertyInfo
			With pADDDATE
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "This value property dipslays the date the record was created."
				.IsValueType = True
				.IsRequired = True
				' Date.Today is read when InitializeSchema runs, so the default is the date the
				' schema was built, not the date a record is created.
				.DefaultValue = Date.Today.Date
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(pADDDATE)

			' The modifier and modification date are optional, unlike their Added counterparts.
			Dim pMODOPER As StringValuePropertyInfo = New StringValuePropertyInfo
			With pMODOPER
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "This value property dipslays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.None
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			s.Add(pMODOPER)

			Dim pMODDATE As DateValuePropertyInfo = New DateValuePropertyInfo
			With pMODDATE
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			s.Add(pMODDATE)

			' Required, defaults to 0, and ranges from -999999999999 to 999999999999.
			Dim pCONCURRENCYID As LongValuePropertyInfo = New LongValuePropertyInfo
			With pCONCURRENCYID
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			s.Add(pCONCURRENCYID)

			' Holds an AppCode rather than a plain string; valid values are looked up under
			' subsystem VOL and type EVALUATION_SCORE, with both parameters passed as False.
			Dim pOVERALL_SCORE_CODE_ID As CodePropertyInfo = New CodePropertyInfo
			With pOVERALL_SCORE_CODE_ID
				.Name = "OverallEvaluationScoreCode"
				.ColumnName = "OVERALL_EVALUATION_SCORE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Evaluation Score"
				.Description = "This code property displays the Overall Evaluation Score code."
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
				.Parameters.Add(New CodeParameter("Type", "EVALUATION_SCORE", False))
			End With
			s.Add(pOVERALL_SCORE_CODE_ID)

			' Has no column of its own: it is a child link to at most one persona security user
			' (MinOccurs 0, MaxOccurs 1). The link matches this item's EvaluatedByUserId to the
			' user's UserId, with the value passed on during Fill.
			Dim pEVALUATOR_USER_INFO As ListPropertyInfo = New ListPropertyInfo
			With pEVALUATOR_USER_INFO
				.Name = "EvaluatorInfo"
				.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
				.PropertyType = Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays user info of the evaluating customer."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("EvaluatedByUserId", "UserId", True, Enumerations.ValuePropogationFlags.Fill))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
			End With
			s.Add(pEVALUATOR_USER_INFO)

			' The schema takes effect only once added to Schemas; properties built above but never
			' added would be left out.
			Me.Schemas.Add(s)
		End Sub

		''' <summary>
		''' Shared, so descriptors can be had without an instance. The item type is resolved the
		''' same way InitializeClass does it.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

			Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation))
			' FlattenHierarchy lets a public static PropertyDescriptors inherited by the item type
			' be found as well as one it declares.
			Dim GetSchema As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or _
																													 Reflection.BindingFlags.Public Or _
																													 Reflection.BindingFlags.FlattenHierarchy)
			If GetSchema Is Nothing Then
				' When the item type has no such method, the standard component-model descriptors
				' for that type are returned.
				Return ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				' Invoked with no target because the method is static, and with no arguments.
				Return DirectCast(GetSchema.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

	End Class

End Namespace
