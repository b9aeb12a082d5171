' Holds award nominee reviewer records as a bindable, serializable collection built on the
' CALNENIX business object collection base. InitializeClass records the list and item interfaces
' and resolves their concrete types through App. InitializeSchema then uses the list interface
' name to build one schema that maps the AWD_NOMINEE_REVIEWER table columns, two application code
' lists, several related lists and a set of column-less properties. The typed members wrap the
' untyped base collection and cast its results to IAwardNomineeReviewer. Fill narrows the shared
' Filter to a single reviewer key before loading, and the shared PropertyDescriptors function
' passes the request for binding metadata on to the resolved item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Enumerations

Namespace AwardInfo
	
	''' <summary>
	''' The binding attributes let designers and data-bound controls treat this class as a list
	''' source. Serializable works together with the deserialization constructor further down, so
	''' the collection can be rebuilt from a SerializationInfo.
	''' </summary>
	<Serializable>
	<System.ComponentModel.ListBindable(True)>
	<System.ComponentModel.Bindable(True)>
	<System.ComponentModel.Description("A collection of Award Nominee Reviewer objects")>
	Public Class AwardNomineeReviewers
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewers
		

		''' <summary>
		''' Parameterless constructor that defers all setup to the base class. Name, interfaces and
		''' schema are filled in through the InitializeClass and InitializeSchema overrides.
		''' </summary>
		Public Sub New()
			MyBase.New	
		End Sub

		''' <summary>
		''' Passes the organization and organization unit identifiers to the base constructor. These
		''' correspond to the OrganizationId and OrganizationUnitId columns that the schema declares
		''' as required eight-character uppercase strings.
		''' </summary>
		Public Sub New( ByVal OrgId As String, ByVal OrgUnitId As String) 
            MyBase.New(OrgId, OrgUnitId)
		End Sub	

	
		''' <summary>
		''' Creates the collection under a given name and parent business object. InitializeClass
		''' only replaces Name when it is empty, so a non-empty Name given here is kept.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Needed by .NET serialization, which calls a constructor with this exact signature when
		''' it deserializes a Serializable type. Without it, deserializing the collection would
		''' fail.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			'deserialization constructor.
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets the identity and type information that the rest of the class relies on.
		''' InitializeSchema reads _ListInterface.FullName, so _ListInterface must be set here
		''' before the schema is built. Otherwise that read throws a NullReferenceException.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Falls back to the class name only when no name was supplied, so a name from the
			' Name/ParentObject constructor survives.
			If Name.Length = 0 Then Name = "AwardNomineeReviewers"
            
            MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AwardInfo 
            _ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewers)
            ' The concrete list and item types are looked up from their interfaces through App
            ' rather than named directly. Whatever type App maps to IAwardNomineeReviewer is what
            ' the casts in Item, AddNew and CreateNew must accept.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewer)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub	
		
		''' <summary>
		''' Typed indexer that returns Nothing instead of throwing for an index outside the list.
		''' With three items, indexes 0 to 2 return items, while -1 or 3 return Nothing. Callers
		''' must therefore check for Nothing rather than catch an exception.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeReviewer Implements IAwardNomineeReviewers.Item
			Get
				' The bound is checked against Items.Count, and only then is the base indexer used
				' and its result cast to the item interface.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardNomineeReviewer)
				End If 
				Return Nothing 
			End Get
			
		End Property

        ''' <summary>
        ''' Loads the collection for one reviewer record, keyed by AwardNomineeReviewerId. That
        ''' field is declared in the schema below with KeyPosition 1 and a range of 0 to
        ''' 999999999999. The parameterless Fill then runs with whatever is in Filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AwardNomineeReviewerId As Long) Implements IAwardNomineeReviewers.Fill
            ' Filter is shared state on the collection. Resetting it first keeps criteria from an
            ' earlier call out of this load, so the only condition is the reviewer id added on the
            ' next line.
            Me.Filter.Reset()
			Filter.Add("AwardNomineeReviewerId", AwardNomineeReviewerId)
			Fill()
        End Sub

		''' <summary>
		''' Appends through the base Add and reports the new item's position as Count - 1. Adding to
		''' an empty collection makes Count 1 and returns 0, and adding a fourth item returns 3. The
		''' result is only the new index as long as the base Add appends at the end.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewer) As Integer Implements IAwardNomineeReviewers.Add
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Typed wrapper over the base AddNew. The cast throws an InvalidCastException if the base
		''' produces an object that does not implement IAwardNomineeReviewer.
		''' </summary>
		Public Overloads Function AddNew as CALNENIX.API.AwardInfo.IAwardNomineeReviewer Implements IAwardNomineeReviewers.AddNew
			Return DirectCast(MyBase.AddNew, CALNENIX.API.AwardInfo.IAwardNomineeReviewer)
		End Function
			

		''' <summary>
		''' Builds a new item through BaseCreateNew and marks it as new before handing it back.
		''' Nothing in this method adds the item to the collection, so a caller that wants it listed
		''' still calls Add. That separation is the difference from AddNew as seen here.
		''' </summary>
		Public Function CreateNew As CALNENIX.API.AwardInfo.IAwardNomineeReviewer Implements IAwardNomineeReviewers.CreateNew
			Dim Item As CALNENIX.API.Core.IBusinessObject
			Item = MyBase.BaseCreateNew

			' The flag is set before the item is returned, so the caller always receives an object
			' already marked as new.
			Item.IsNewObjectFlag = True

			Return DirectCast(Item, CALNENIX.API.AwardInfo.IAwardNomineeReviewer)
		End Function
			

		''' <summary>
		''' Typed wrapper that lets the interface's Remove take an IAwardNomineeReviewer and
		''' forwards it unchanged to the base Remove.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewer) Implements IAwardNomineeReviewers.Remove
			MyBase.Remove(Item)
		End Sub	
			
		''' <summary>
		''' Describes every property of the item type in one schema: table columns first, then the
		''' two code lists, the related lists, and finally properties with no ColumnName. The schema
		''' is only registered by the Schemas.Add call at the very end, after all properties have
		''' been added to it.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			' The schema is named after the list interface's full name, which InitializeClass must
			' already have set.
			Dim schema As ISchema = New Schema
			schema.Name = Me._ListInterface.FullName
			schema.ItemCaption = "Award Nominee Reviewer"

			schema.TableName = "AWD_NOMINEE_REVIEWER"
			schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.TABLE

            ' Organization and organization unit ids are required, limited to 8 characters and
            ' uppercased. They are also two of the four keys that the AwardReviewProcess and
            ' ReviewerQuestions relationships match on.
            Dim oOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "This value property displays the name of the organization."
                .IsValueType = True
                .IsRequired =true
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(oOrganizationId)
			
            Dim oOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit."
                .IsValueType = True
                .IsRequired =true
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.Add(oOrganizationUnitId)
			
            ' This is the only property given a KeyPosition, so AwardNomineeReviewerId alone
            ' identifies a row. It is auto-numbered with the number generated upfront, and its
            ' range stays within 0 to 999999999999 (twelve nines).
            Dim oAwardNomineeReviewerId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oAwardNomineeReviewerId
                .Name = "AwardNomineeReviewerId"
                .ColumnName = "AWARD_NOMINEE_REVIEWER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Nominee Reviewer Id"
                .Description = "This value property displays the Award Nominee Reviewer Id."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired =true
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(oAwardNomineeReviewerId)
			
            ' Unlike the record's own id, the foreign ids AwardId, AwardNomineeId and
            ' AwardReviewerId allow the symmetric range of -999999999999 to 999999999999.
            Dim oAwardId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oAwardId
                .Name = "AwardId"
                .ColumnName = "AWARD_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Id"
                .Description = "This value property displays the Award Id."
                .IsValueType = True
                .IsRequired =true
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(oAwardId)
			
            Dim oAwardNomineeId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oAwardNomineeId
                .Name = "AwardNomineeId"
                .ColumnName = "AWARD_NOMINEE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Nominee Id"
                .Description = "This value property displays the Award Nominee Id."
                .IsValueType = True
                .IsRequired =true
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(oAwardNomineeId)
			
            ' AwardReviewerId is the only id column here that is also flagged for advanced search.
            Dim oAwardReviewerId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oAwardReviewerId
                .Name = "AwardReviewerId"
                .ColumnName = "AWARD_REVIEWER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Reviewer Id"
                .Description = "This value property displays the Award Reviewer Id."
                .IsValueType = True
                .IsRequired =true
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(oAwardReviewerId)
            Dim oAssignedDate As New CALNENIX.API.Core.DateValuePropertyInfo
            With oAssignedDate
                .Name = "AssignedDate"
                .ColumnName = "ASSIGNED_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Assigned Date"
                .Description = "This value property displays the Assigned Date."
                .IsValueType = True
                .IsRequired =true
                ' The default takes the date part of App.ServerDateTime at the moment
                ' InitializeSchema runs. A server time in mid-afternoon therefore becomes midnight
                ' of that day, and the value is not re-read for each new record.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(oAssignedDate)
            ' ReviewDate is not marked required, unlike AssignedDate, so a record can exist before
            ' it has been reviewed.
            Dim oReviewDate As New CALNENIX.API.Core.DateValuePropertyInfo
            With oReviewDate
                .Name = "ReviewDate"
                .ColumnName = "REVIEW_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Review Date"
                .Description = "This value property displays the Review Date."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(oReviewDate)
            ' Score is an integer from 0 to 9999999, which is seven digits. AverageScore and
            ' MedianScore allow the same whole part plus two decimals, up to 9999999.99.
            Dim oScore As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oScore
                .Name = "Score"
                .ColumnName = "SCORE"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Total Score"
                .Description = "This value property displays the Score."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "int"
            End With
            schema.Add(oScore)
            ' Both summary scores default to 0 and cannot go negative because MinValue is 0.
            Dim oAverageScore As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oAverageScore
                .Name = "AverageScore"
                .ColumnName = "AVERAGE_SCORE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Average Score"
                .Description = "This value property displays the Average Score"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            schema.Add(oAverageScore)
            Dim oMedianScore As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oMedianScore
                .Name = "MedianScore"
                .ColumnName = "MEDIAN_SCORE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Median Score"
                .Description = "This value property displays the Median Score"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            schema.Add(oMedianScore)
            Dim oReviewDueDate As New CALNENIX.API.Core.DateValuePropertyInfo
            With oReviewDueDate
                .Name = "ReviewDueDate"
                .ColumnName = "REVIEW_DUE_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Due Date"
                .Description = "This value property displays the Review Due Date"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(oReviewDueDate)
            ' Comments is optional and capped at 255 characters.
            Dim oComments As New CALNENIX.API.Core.StringValuePropertyInfo
            With oComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays the Comments."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            schema.Add(oComments)
            ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so a record
            ' that was never modified can leave the change columns empty. All four user id fields
            ' are uppercased and limited to 20 characters.
            Dim oAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added this record."
                .IsValueType = True
                .IsRequired =true
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(oAddedBy)
			
            Dim oAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date when the record was added."
                .IsValueType = True
                .IsRequired =true
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(oAddedOn)
			
            Dim oChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the user that last modified this record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(oChangedBy)
			
            Dim oChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date when this record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(oChangedOn)
			
            ' ConcurrencyId is required, starts at 0 by default, and takes the same signed
            ' twelve-digit range as the foreign ids.
            Dim oConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired =true
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(oConcurrencyId)
			
            ' The maximum length comes from App.ApplicationRuntimeParameters.CustomerIDLength when
            ' the schema is built, not from a fixed number. Values are uppercased and padded on
            ' the left with '0' and no prefix. If that length were 8 and padding fills to
            ' MaxLength, 123 would become 00000123.
            Dim oMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Master Customer Id"
                .Description = "This value property displays the Customer ID."
                .IsValueType = True
                .IsRequired =true
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(oMasterCustomerId)
			
            ' SubCustomerId is required with a default of 0 and a range of -999 to 999. Together
            ' with MasterCustomerId it forms the pair that the Reviewer relationship uses to find
            ' the customer.
            Dim oSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the Sub Customer Id."
                .IsValueType = True
                .IsRequired =true
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(oSubCustomerId)
			
            ' The employer customer fields repeat the customer id rules but are not required.
            ' EmployerSubCustomerId sets only a MaxValue of 999, with no MinValue and no default.
            Dim oEmployerMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oEmployerMasterCustomerId
                .Name = "EmployerMasterCustomerId"
                .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Employer Master Customer Id"
                .Description = "This value property displays the primary employer's master customer id"
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(oEmployerMasterCustomerId)
			
            Dim oEmployerSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oEmployerSubCustomerId
                .Name = "EmployerSubCustomerId"
                .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Employer Sub Customer Id"
                .Description = "This value property displays the primary employer's sub customer id"
                .IsValueType = True
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(oEmployerSubCustomerId)
		
            ' Both status and stage are required code properties whose allowed values come from an
            ' application code list. Each list is chosen by two parameters: the AWD subsystem and
            ' the list type, REVIEW_STATUS here and REVIEW_STAGE for the stage.
            Dim oReviewStatusCode As New CALNENIX.API.Core.CodePropertyInfo
            With oReviewStatusCode
				.Name = "ReviewStatusCode"
				.ColumnName = "REVIEW_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.AppCodeList
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Review Status"
                .Description = "This code property displays the Review Status Code."
                .IsRequired =true
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
                .Parameters.Add(New CodeParameter("Type", "REVIEW_STATUS", False))
            End With
            schema.Add(oReviewStatusCode)
			
            ' ReviewStageCode is part of the matching keys for the AwardReviewProcess,
            ' ReviewerScorings and ReviewerQuestions relationships. Changing how it is stored
            ' affects all three.
            Dim oReviewStageCode As New CALNENIX.API.Core.CodePropertyInfo
            With oReviewStageCode
				.Name = "ReviewStageCode"
				.ColumnName = "REVIEW_STAGE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.AppCodeList
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Review Stage"
                .Description = "The name of the review stage. In 7.5.1, two review stages will be supported."
                .IsRequired =true
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False)) 
                .Parameters.Add(New CodeParameter("TYPE", "REVIEW_STAGE", False))
            End With
            schema.Add(oReviewStageCode)
            ' Links each reviewer row to at most one customer record by matching MasterCustomerId
            ' and SubCustomerId on both sides. This link uses ValuePropogationFlags.None, whereas
            ' every other relationship in this schema uses CodesToValues.
            Dim oReviewer As New CALNENIX.API.Core.ListPropertyInfo
            With oReviewer
                .Name = "Reviewer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Reviewer"
                .Description = "This list property displays the customer details for a reviewer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composite
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oReviewer)
			
            ' Composite link to at most one review process row, matched on award, review stage,
            ' organization and organization unit. The same four keys select the ReviewerQuestions
            ' list below.
            Dim oAwardReviewProcess As New CALNENIX.API.Core.ListPropertyInfo
            With oAwardReviewProcess
                .Name = "AwardReviewProcess"
                .Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "AwardReviewProcess"
                .Description = "AwardReviewProcess Linked to this Nominee Reviewer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.CodesToValues))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ReviewStageCode", "ReviewStageCode", True, ValuePropogationFlags.CodesToValues))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CodesToValues))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composite
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oAwardReviewProcess)
			
            ' Child list of scorings, matched on five fields: award, nominee, reviewer, review
            ' stage and this record's own AwardNomineeReviewerId. Unlike the single-record links,
            ' which set MaxOccurs to 1, this list sets MaxOccurs to 0.
            Dim oReviewerScorings As New CALNENIX.API.Core.ListPropertyInfo
            With oReviewerScorings
                .Name = "ReviewerScorings"
                .Type = GetType(CALNENIX.API.AwardInfo.IAwardReviewerScorings)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ReviewerScorings"
                .Description = "A list of Reviewer Scorings of the Nominee Reviewer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardReviewerScorings)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardReviewerId", "AwardReviewerId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ReviewStageCode", "ReviewStageCode", True, ValuePropogationFlags.CodesToValues))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardNomineeReviewerId", "AwardNomineeReviewerId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oReviewerScorings)
            ' Composite list of scoring questions, matched only on award, stage and organization
            ' keys. It is therefore shared by every reviewer row that has those same values,
            ' rather than tied to AwardNomineeReviewerId.
            Dim oReviewerQuestions As New CALNENIX.API.Core.ListPropertyInfo
            With oReviewerQuestions
                .Name = "ReviewerQuestions"
                .Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Reviewer Questions"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ReviewStageCode", "ReviewStageCode", True, ValuePropogationFlags.CodesToValues))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.CodesToValues))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composite
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oReviewerQuestions)
			
            ' The variable is named List, but the property it defines is AwardNomineeInfo. It is a
            ' composite link to at most one nominee, matched on AwardNomineeId alone.
            Dim List As New CALNENIX.API.Core.ListPropertyInfo
            With List
                .Name = "AwardNomineeInfo"
                .Type = GetType(CALNENIX.API.AwardInfo.IAwardNominee)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Award Nominee Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominees)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composite
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(List)
			
            ' Child list keyed only on AwardNomineeReviewerId, so its rows belong to this specific
            ' reviewer record.
            Dim oNominationReviewers As New CALNENIX.API.Core.ListPropertyInfo
            With oNominationReviewers
                .Name = "NominationReviewers"
                .Type = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewers)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Nomination Reviewers"
                .Description = "Collection of nomination reviewers"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardNomineeReviewerId", "AwardNomineeReviewerId", True, ValuePropogationFlags.CodesToValues))
                .Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oNominationReviewers)
            ' From here on the properties have no ColumnName, so they are not mapped to columns of
            ' AWD_NOMINEE_REVIEWER. Their descriptions call the reviewer name properties
            ' transient.
            Dim oReviewerLastFirstName As New CALNENIX.API.Core.StringValuePropertyInfo
            With oReviewerLastFirstName
                .Name = "ReviewerLastFirstName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Reviewer"
                .Description = "This transient property returns Last First Name for reviewer."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oReviewerLastFirstName)
            Dim oReviewerLabelName As New CALNENIX.API.Core.StringValuePropertyInfo
            With oReviewerLabelName
                .Name = "ReviewerLabelName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Reviewer"
                .Description = "This transient property returns Label Name for reviewer."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oReviewerLabelName)
            Dim oEmployer As New CALNENIX.API.Core.StringValuePropertyInfo
            With oEmployer
                .Name = "Employer"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Employer"
                .Description = "Displays the Employer of the reviewer"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oEmployer)
            ' ViewDetails defaults to the literal text "ViewDetails", so a grid column bound to it
            ' has text to show as a link on every row.
            Dim oViewDetails As New CALNENIX.API.Core.StringValuePropertyInfo
            With oViewDetails
                .Name = "ViewDetails"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "ViewDetails"
                .Description = "This is a dummy property to enable link from a grid"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .DefaultValue = "ViewDetails"
            End With
            schema.Add(oViewDetails)
            Dim oFormattedScore As New CALNENIX.API.Core.StringValuePropertyInfo
            With oFormattedScore
                .Name = "FormattedReviewerScoring"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Formatted Reviewer Scoring"
                .Description = "Displayes Formated Reviewr scoring for a nominee"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(oFormattedScore)
            ' This flag has no column and defaults to false.
            Dim oRequiredResponsesProvidedFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oRequiredResponsesProvidedFlag
                .Name = "RequiredResponsesProvidedFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Required Responses Provided Flag"
                .Description = "Required Responses Provided Flag"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .DefaultValue = false
            End With
            schema.Add(oRequiredResponsesProvidedFlag)
            ' The schema is registered only after every property has been added to it.
            Me.Schemas.Add(schema)
		End Sub	

        ''' <summary>
        ''' Shared entry point for binding metadata that defers to the concrete item type resolved
        ''' from IAwardNomineeReviewer. Shadows hides the base class member of the same name, so
        ''' calls made through this class get the item type's descriptors.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oType As Type
            Dim oMethod As System.Reflection.MethodInfo


            ' If App returns Nothing here, the GetMethod call on the next line throws a
            ' NullReferenceException.
            oType = App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewer))
            ' The lookup includes public static methods inherited by the item type, through
            ' FlattenHierarchy. A PropertyDescriptors function declared on a base of the item type
            ' is therefore found as well.
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type offers no such method, the standard TypeDescriptor reflection
            ' over the type is used as a fallback.
            If oMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)

            Else
                ' The first argument is Nothing because the target is static, and the second is
                ' Nothing because no parameters are passed. The return value is cast to
                ' PropertyDescriptorCollection.
                Return DirectCast(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If


        End Function
    End Class

End Namespace
