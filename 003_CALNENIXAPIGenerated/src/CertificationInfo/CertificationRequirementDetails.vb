' Defines a bindable, serializable collection of certification requirement detail items, loaded
' from and described against the CRT_REQUIREMENT_DETAIL table. InitializeClass sets the list and
' item interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then reads _ListInterface to name the schema it builds, so it relies on
' InitializeClass having run first. The schema maps each property to a column, marks a five-part
' key (organization, org unit, certification code, requirement id, option number), attaches code
' lookups, and declares related child and dependent collections. Fill filters on that same
' five-part key, and the typed Item, Add, AddNew, CreateNew and Remove members pass through to the
' untyped base collection.
Imports CALNENIX.API.Core

Namespace CertificationInfo
	
	''' <summary>
	''' A collection of CertificationRequirementDetail objects.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("A collection of CertificationRequirementDetail objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
	Public Class CertificationRequirementDetails
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails


#Region " Business Methods "

		''' <summary>
		''' Parameterless constructor; all setup is left to the base class, which also owns the
		''' class and schema initialization hooks overridden below.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Scopes the collection to an organization and org unit by passing both straight to the
		''' base constructor; these are the same values that fill key positions 1 and 2 of the
		''' schema.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub


		''' <summary>
		''' Builds the collection under a given name and parent object; InitializeClass replaces
		''' Name only when it is empty, so a non-empty name that is already set when it runs is
		''' kept.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that matches the Serializable attribute on the class; it
		''' hands the stored state to the base class unchanged.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.new(info, context)
		End Sub

		''' <summary>
		''' Sets the identity of the collection: a default name, its namespace, and the interface
		''' and concrete types for both the list and its items. The concrete types come from App at
		''' run time, so this class never names an implementation class directly.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Supplies the default name only when none was given, for example by the Name and
			' ParentObject constructor.
			If Me.Name.Length = 0 Then Me.Name = "CertificationRequirementDetails"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CertificationInfo
			Me._ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
			' The concrete list type is looked up from the interface just assigned, so the
			' interface must be set before this line runs.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetail)
			' The resolved item type is the same one that PropertyDescriptors resolves
			' independently at the end of this class.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' Typed indexer that returns Nothing for an out-of-range index instead of throwing. For
		''' example, with three items, indexes 0 to 2 return items, while -1 or 3 return Nothing, so
		''' callers must check the result for Nothing.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Loads the rows for a single requirement option. It sets five equality criteria that
		''' match the schema key positions 1 to 5 and then calls the parameterless Fill.
		''' OptionNumber is turned into text with CStr, so option 2 is added as "2".
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal OptionNumber As Integer) Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails.Fill
			' Reset comes first so that each call starts from a fresh set of criteria instead of
			' adding to those left by a previous Fill.
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("OptionNumber", CStr(OptionNumber))
			Filter.Add("CertificationCode", CertificationCode)
			Filter.Add("RequirementId", RequirementId)
			' The parameterless Fill runs only after all five criteria are in place.
			Fill()
		End Sub

		''' <summary>
		''' Adds an item through the base collection and returns the position it is expected to
		''' occupy. For example, with four items already present, the new item's index is reported
		''' as 4. The result is derived from Count after the add, not returned by the base call.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail) As Integer Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails.Add
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Shadows the base AddNew so callers get the item interface instead of the untyped base
		''' object; the item itself comes from the base method.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails.AddNew
			Return MyBase.AddNew
		End Function

		''' <summary>
		''' Creates a new item and marks it as new without putting it in this collection. The caller
		''' must pass it to Add for it to become part of the list, unlike AddNew.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails.CreateNew
			Dim NewItem As IBusinessObject = MyBase.BaseCreateNew
			' The new-object flag is set here because BaseCreateNew only constructs the object.
			NewItem.IsNewObjectFlag = True
			Return NewItem
		End Function

		''' <summary>
		''' Removes an item by casting it back to IBusinessObject for the base collection; an object
		''' that does not implement IBusinessObject fails this cast.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail) Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetails.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub


#End Region

#Region " Schema "

		''' <summary>
		''' Builds the single schema for this collection and registers it at the end. Some local
		''' variables are reused: piv serves both CertificationCode and Comments, and pic2 serves
		''' all six code properties. Each reuse starts with New, so an info object that has already
		''' been added to the schema is never changed afterward.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim pi As StringValuePropertyInfo
			Dim pid As DateValuePropertyInfo
			Dim pidec As DecimalValuePropertyInfo
			Dim psd As StringValuePropertyInfo
			Dim psc As StringValuePropertyInfo
			Dim pidr As DateValuePropertyInfo
			Dim piv As StringValuePropertyInfo
			Dim pil As LongValuePropertyInfo
			Dim pin As StringValuePropertyInfo
			Dim pili As ListPropertyInfo
			Dim piiv As ListPropertyInfo
			Dim psv As StringValuePropertyInfo
			Dim psi As StringValuePropertyInfo
			Dim piinn As IntegerValuePropertyInfo
			Dim psses As StringValuePropertyInfo
			Dim psive As StringValuePropertyInfo
			Dim pic2 As CodePropertyInfo
			Dim psci As StringValuePropertyInfo
			Dim picon As LongValuePropertyInfo
			Dim psprog As StringValuePropertyInfo
			Dim pscourse As StringValuePropertyInfo
			Dim psexam As StringValuePropertyInfo

			' The schema is named after the full name of the list interface, which InitializeClass
			' sets; if that has not run, _ListInterface is Nothing and this line fails.
			Dim objSchema As ISchema = New Schema
			objSchema.Name = Me._ListInterface.FullName
			objSchema.ItemCaption = "Certification Requirement Detail"
			' Every column name below refers to this table, which is declared as a table rather
			' than a different kind of database object.
			objSchema.TableName = "CRT_REQUIREMENT_DETAIL"
			objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Key positions across the schema are OrganizationId 1, OrganizationUnitId 2,
			' CertificationCode 3, RequirementId 4 and OptionNumber 5. They are declared in a
			' different order from their positions. All five are required, and they are the same
			' fields that Fill filters on and that the CustomerRequirementDetails relationship
			' passes to its children.
			psi = New StringValuePropertyInfo
			With psi
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MaxLength = 8
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			objSchema.Add(psi)

			psses = New StringValuePropertyInfo
			With psses
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 8
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			objSchema.Add(psses)

			' OptionNumber is the fifth key part. It is read-only on update, so an existing row
			' keeps its option number, and its range is 1 to 99999, which means 0 falls outside
			' it.
			piinn = New IntegerValuePropertyInfo
			With piinn
				.Name = "OptionNumber"
				.ColumnName = "OPTION_NUMBER"
				.Type = GetType(System.Int32)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Option"
				.Description = "This value property displays the option number."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 5
				.MinValue = 1
				.MaxValue = 99999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "numeric"
			End With
			objSchema.Add(piinn)

			' ProductId is not required and not part of the key; it is the source value for the
			' ProductInfo relationship declared at the end of the schema.
			pil = New LongValuePropertyInfo
			With pil
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			objSchema.Add(pil)

			psv = New StringValuePropertyInfo
			With psv
				.Name = "ParentProduct"
				.ColumnName = "PARENT_PRODUCT"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Parent Product"
				.Description = "This value property displays the parent product."
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			objSchema.Add(psv)

			pin = New StringValuePropertyInfo
			With pin
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Product Code"
				.Description = "This value property displays the product code."
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			objSchema.Add(pin)

			' Subsystem is capped at four characters and set to uppercase capitalization.
			psive = New StringValuePropertyInfo
			With psive
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Subsystem"
				.Description = "This value property displays the subsystem."
				.IsValueType = True
				.MaxLength = 4
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "SUBSYSTEM_CODE"
			End With
			objSchema.Add(psive)

			' CE credits default to zero and are bounded below by zero; the upper bound is an
			' eighteen-digit decimal literal.
			pidec = New DecimalValuePropertyInfo
			With pidec
				.Name = "CECredits"
				.ColumnName = "CE_CREDITS"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Attribute
				.Caption = "CE Credits"
				.Description = "This value property displays the CE credits."
				.IsValueType = True
				.DefaultValue = 0.0
				.MinValue = 0
				.MaxValue = 999999999999999999D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CE_CREDIT"
			End With
			objSchema.Add(pidec)

			' Description is required even though it is not a key field, with a limit of 50
			' characters.
			psc = New StringValuePropertyInfo
			With psc
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			objSchema.Add(psc)

			' The audit fields follow. AddedBy is required with uppercase capitalization,
			' ChangedBy has the same limits but is optional, and the two dates carry no range.
			psd = New StringValuePropertyInfo
			With psd
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(psd)

			pid = New DateValuePropertyInfo
			With pid
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			objSchema.Add(pid)

			psci = New StringValuePropertyInfo
			With psci
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(psci)

			pidr = New DateValuePropertyInfo
			With pidr
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			objSchema.Add(pidr)

			' ConcurrencyId is stored as a 64-bit value with the same range as ProductId, 0 to
			' 999999999999.
			picon = New LongValuePropertyInfo
			With picon
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			objSchema.Add(picon)

			' ProgramID, CourseCode and ExamCode have no MaxLength, unlike CertificationCode. They
			' are the source fields for the ProgramInfo, CourseInfo and ExamInfo relationships
			' respectively.
			psprog = New StringValuePropertyInfo
			With psprog
				.Name = "ProgramID"
				.ColumnName = "PROGRAM_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Program"
				.Description = "This value property displays the program ID."
				.IsValueType = True
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CODE_CODE"
			End With
			objSchema.Add(psprog)

			pscourse = New StringValuePropertyInfo
			With pscourse
				.Name = "CourseCode"
				.ColumnName = "COURSE_CODE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Course"
				.Description = "This value property displays the course code."
				.IsValueType = True
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CODE_CODE"
			End With
			objSchema.Add(pscourse)

			psexam = New StringValuePropertyInfo
			With psexam
				.Name = "ExamCode"
				.ColumnName = "EXAM_CODE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Exam"
				.Description = "This value property displays te exam code."
				.IsValueType = True
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CODE_CODE"
			End With
			objSchema.Add(psexam)

			' CertificationCode is key part 3, required, capped at 24 characters and set to
			' uppercase capitalization.
			piv = New StringValuePropertyInfo
			With piv
				.Name = "CertificationCode"
				.ColumnName = "CERTIFICATION_CODE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Certification"
				.Description = "This value property displays the certification code."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CODE_CODE"
			End With
			objSchema.Add(piv)

			' RequirementId is key part 4; it is required and uppercase but has no MaxLength set.
			pi = New StringValuePropertyInfo
			With pi
				.Name = "RequirementId"
				.ColumnName = "REQUIREMENT_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Requirement ID"
				.Description = "This value property displays the requirement ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4
				.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CODE_CODE"
			End With
			objSchema.Add(pi)

			' The piv variable is reused here; because New creates a fresh object first, the
			' CertificationCode info that was added above is left unchanged.
			piv = New StringValuePropertyInfo
			With piv
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Attribute
				.Caption = "Comments"
				.Description = "This value property displays the Misc comments."
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			objSchema.Add(piv)

			' Code properties are typed as AppCode and carry Subsystem and Type parameters that
			' select their code list. Of the six code properties, only RequirementTypeCode and
			' RequirementMetCode are marked required.
			pic2 = New CodePropertyInfo
			With pic2
				.Name = "RequirementTypeCode"
				.ColumnName = "REQUIREMENT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Requirement Type"
				.Description = "This code property displays the Requirement Type codes."
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
				.Parameters.Add(New CodeParameter("Type", "REQUIREMENT_TYPE", False))
			End With
			objSchema.Add(pic2)

			' CourseTypeCode and CECreditTypeCode share the TRN subsystem parameter and differ
			' only in their Type parameter.
			pic2 = New CodePropertyInfo
			With pic2
				.Name = "CourseTypeCode"
				.ColumnName = "COURSE_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Course Type"
				.Description = "This code property displays the Course Type codes."
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
				.Parameters.Add(New CodeParameter("Type", "COURSE_TYPE", False))
			End With
			objSchema.Add(pic2)

			pic2 = New CodePropertyInfo
			With pic2
				.Name = "CECreditTypeCode"
				.ColumnName = "CE_CREDIT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "CE Credit Type"
				.Description = "This code property displays the CE Credit Type codes."
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
				.Parameters.Add(New CodeParameter("Type", "CE_CREDIT_TYPE", False))
			End With
			objSchema.Add(pic2)

			' RequirementMetCode draws from the same CRT subsystem as RequirementTypeCode but uses
			' a different Type parameter.
			pic2 = New CodePropertyInfo
			With pic2
				.Name = "RequirementMetCode"
				.ColumnName = "REQUIREMENT_MET_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Requirement Met on"
				.Description = "This code property displays the Requirement Met codes."
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
				.Parameters.Add(New CodeParameter("Type", "REQUIREMENT_MET", False))
			End With
			objSchema.Add(pic2)

			pic2 = New CodePropertyInfo
			With pic2
				.Name = "PreviousCertification"
				.ColumnName = "PREVIOUS_CERTIFICATION"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				' Unlike the other code properties, this one uses
				' CALNENIX.API.Core.PreviousCertification instead of AppCode. Its only parameter
				' passes True as the third argument, where the others pass False.
				.Type = GetType(CALNENIX.API.Core.PreviousCertification)
				.Caption = "Previous Certification"
				.Description = "This code property displays the Previous Certification codes."
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("CERTIFICATION_CODE", "CERTIFICATION_CODE", True))
			End With
			objSchema.Add(pic2)

			' PassingGradeCode uses the TRN subsystem with a GRADE type. Its parameter names are
			' written in a different letter case from the other code properties.
			pic2 = New CodePropertyInfo
			With pic2
				.Name = "PassingGradeCode"
				.ColumnName = "PASS_GRADE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Passing Grade"
				.Description = "This code property displays the Passing Grade codes."
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("subsystem", "TRN", False))
				.Parameters.Add(New CodeParameter("TYPE", "GRADE", False))
			End With
			objSchema.Add(pic2)

			' The CustomerRequirementDetails child collection is joined on the full five-part key.
			' Each pair copies its value from this item to the child (SourceToTarget), so children
			' created under a detail inherit its organization, org unit, certification,
			' requirement and option.
			pili = New ListPropertyInfo
			With pili
				.Name = "CustomerRequirementDetails"
				.Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
				.PropertyType = Enumerations.PropertyTypeEnum.Collection
				.Caption = ""
				.Description = "This list property displays the certification requirement details needed  to be met in order for a certification program registrant to become certified."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
				.Relationship.MinOccurs = 0
				' MinOccurs and MaxOccurs are both set to 0 for this child relationship, while the
				' dependent relationships below use a MaxOccurs of 1.
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("CertificationCode", "CertificationCode", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("RequirementId", "RequirementId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("OptionNumber", "OptionNumber", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			objSchema.Add(pili)

			' ExamInfo is a dependent relationship joined on organization, org unit and ExamCode.
			' At most one target is declared, through MaxOccurs 1, and the target collection is
			' the transcript exams list.
			pili = New ListPropertyInfo
			With pili
				.Name = "ExamInfo"
				.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
				.PropertyType = Enumerations.PropertyTypeEnum.Collection
				.Caption = "ExamInfo"
				.Description = "This list property displays the transcript exam information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExams)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("ExamCode", "ExamCode", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Dependent
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			objSchema.Add(pili)

			' CourseInfo mirrors ExamInfo but is joined on CourseCode and targets the transcript
			' courses list.
			piiv = New ListPropertyInfo
			With piiv
				.Name = "CourseInfo"
				.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourse)
				.PropertyType = Enumerations.PropertyTypeEnum.Collection
				.Caption = "CourseInfo"
				.Description = "This list property displays the  transcript course information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourses)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Dependent
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			objSchema.Add(piiv)

			' ProgramInfo pairs the source property ProgramID on this item with the target
			' property ProgramId; in each RelationshipPair the first name is on this side and the
			' second is on the target.
			piiv = New ListPropertyInfo
			With piiv
				.Name = "ProgramInfo"
				.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
				.PropertyType = Enumerations.PropertyTypeEnum.Collection
				.Caption = "ProgramInfo"
				.Description = "This list property displays the transcript program information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("ProgramID", "ProgramId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Dependent
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			objSchema.Add(piiv)

			' ProductInfo links to the product list through ProductId, which is optional on this
			' item.
			pili = New ListPropertyInfo
			With pili
				.Name = "ProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = Enumerations.PropertyTypeEnum.Collection
				.Caption = "ProductInfo"
				.Description = "This list property displays the product information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Dependent
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			objSchema.Add(pili)

			' The schema is registered only after every property and relationship has been added
			' to it.
			Me.Schemas.Add(objSchema)

		End Sub

		''' <summary>
		''' Returns the property descriptors for the item type rather than the list type. It looks
		''' up a public Shared PropertyDescriptors method on the resolved item type and calls it if
		''' one exists; otherwise it falls back to TypeDescriptor.GetProperties on that type.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetail))
			' FlattenHierarchy together with Static lets the lookup find a public Shared
			' PropertyDescriptors method that the item type inherits from a base class, not only
			' one declared on the type itself.
			Dim oMethod As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)

			If oMethod Is Nothing Then
				' If there is no such method, the descriptors come from standard component-model
				' reflection over the item type.
				Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
			Else
				' The method is invoked with no target instance because it is Shared, and with no
				' arguments; its result is cast to a PropertyDescriptorCollection.
				Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

End Namespace
