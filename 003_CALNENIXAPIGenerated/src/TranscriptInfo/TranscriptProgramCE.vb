' Defines the collection and item classes for transcript program CE records stored in the
' TRN_PROGRAM_CE table, with every column and relationship described as schema metadata rather
' than as fields. InitializeClass resolves the concrete list and item types from their interfaces.
' InitializeSchema then builds the schema, and it relies on _ListInterface having been set first
' for the schema name. The item class reads and writes each value through the base Getter and
' Setter, keyed by the same property names the schema registers, so a renamed schema entry breaks
' the matching property at run time. Fill loads rows by placing the four key values into the
' shared Filter before calling the base Fill.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Imports System.Reflection
Imports System.Runtime.CompilerServices

#End Region

Namespace TranscriptInfo

#Region "TranscriptProgramCEs"

	''' <summary>
	''' The collection's concrete list and item types are looked up from interfaces at run time, so
	''' the objects it holds are whatever type the application maps to ITranscriptProgramCE, not
	''' necessarily the class below.
	''' </summary>
	<Serializable(), _
	System.ComponentModel.ListBindable(True), _
	Bindable(True), _
	System.ComponentModel.Description("A collection of TranscriptProgramCE objects.")> _
	Public Class TranscriptProgramCEs
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs

#Region " Constructors "
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and org unit through to the base collection and adds no handling
		''' of its own.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a child collection of TranscriptProgramCE objects.
		''' </summary>
		''' <param name="Name">Name of the collection object.</param>
		''' <param name="ParentObject">Reference to the parent object calling this method.  
		''' The value of this parameter will be "Me".</param>
		Public Sub New(ByVal Name As String,  _
		 ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' Creates a named child collection bound to a parent object; InitializeClass keeps
			' that name instead of replacing it with the default.
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This method is used to de-serialize this object when it crosses 
		''' the network from server to client.
		''' </summary>
		''' <param name="info">Reference to the current SerializationInfo object.</param>
		''' <param name="context">Current StreamingContext object.</param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Required by the serialization pattern for Serializable classes; all state is
			' restored by the base class.
			MyBase.New(info, context)
		End Sub
#End Region

#Region " InitializeClass "
		''' <summary>
		''' Sets the default name only when no name was supplied, so a child collection created with
		''' an explicit name keeps it.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length=0 Then
				Name = "TranscriptProgramCEs"
			End If
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo
			_ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs)
			' The base class receives both the interface and the concrete type resolved for it, so
			' both must be set here before any items are created.
			_ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramCE)
			_ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub
#End Region

#Region " ITranscriptProgramCEs Members "

		''' <summary>
		''' Shadows the base Item to return the typed interface. An out-of-range index returns
		''' Nothing instead of throwing; with three items, index 3 or -1 yields Nothing and index 2
		''' yields the last item.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs.Item
		Get
		If nIndex>=0 And nIndex<Items.Count Then
		Return DirectCast(MyBase.Item(nIndex),CALNENIX.API.TranscriptInfo.ITranscriptProgramCE)
		End If
		return nothing
		End Get
		End Property

#Region " Fill "

#Region " Non-Shared (overridden for security) Fill "

		''' <summary>
		''' The default "fill" method (the parameters passed depends on filters.xml).
		''' Filter Criteria:  + 
		''' OrganizationId + 
		''' OrganizationUnitId + 
		''' ProgramId + 
		''' CECreditTypeCode
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ProgramId As String, ByVal CECreditTypeCode As String)
			' Reset clears criteria left from an earlier Fill so that repeated calls do not
			' accumulate filters; the four names added next are the schema's key properties at
			' positions 1 to 4.
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("ProgramId", ProgramId)
			Filter.Add("CECreditTypeCode", CECreditTypeCode)
			' The parameterless base Fill performs the load using the criteria just placed in
			' Filter.
			Fill()
		End Sub

#End Region

#End Region

		''' <summary>
		''' Adds a TranscriptProgramCE object to the current collection.
		''' </summary>
		''' <param name="Item">A reference to the TranscriptProgramCE object to be added to this 
		''' collection.</param>
		''' <returns>The index of the newly added object.</returns>
		''' <remarks>When you add a TranscriptProgramCE object to the collection, a reference to the collection 
		''' object is automatically set.</remarks>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE) As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs.Add

			' The returned index is Count-1, which is the new item's position when the base
			' appends at the end; adding to a collection of two items returns 2.
			MyBase.Add(DirectCast(Item, IBusinessObject))
			Return Count-1
		End Function

		''' <summary>
		''' Creates a new TranscriptProgramCE object and adds it to the collection.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs.AddNew

			' Only the cast is added here; creating and attaching the new object is left entirely
			' to the base AddNew.
			Return DirectCast(MyBase.AddNew, CALNENIX.API.TranscriptInfo.ITranscriptProgramCE)
		End Function

		''' <summary>
		''' Creates a new non-persistent instance of the TranscriptProgramCE object.
		''' </summary>
		''' <remarks>Use this method in n-tier scenarios where callers may not have access 
		''' to the New operator (keyword).</remarks>
		Public Shadows Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs.CreateNew
			' Unlike AddNew, this path sets the new-object flag itself after the base creates the
			' instance, so the object is treated as not yet stored.
			Dim obj As IBusinessObject = MyBase.BaseCreateNew
			obj.IsNewObjectFlag = True
			Return DirectCast(obj, CALNENIX.API.TranscriptInfo.ITranscriptProgramCE)
		End Function

		''' <summary>
		''' Removes the specified TranscriptProgramCE object from the collection.
		''' </summary>
		''' <param name="Item">A reference to the TranscriptProgramCE object to be removed from
		''' the collection.</param>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE) Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs.Remove

			' Casts to IBusinessObject so the base Remove can match the item it holds.
			MyBase.Remove(DirectCast(Item, IBusinessObject))
		End Sub


#End Region

#Region " InitializeSchema Method "
		' This method defines the different properties that make up
		' this object. The purpose of this code is to minimize property
		' definition redundancy by leveraging the code that implements
		' properties and also serves as a data dictionary. To access these
		' properties, write code against this class, then view the
		' "Intellisense" help available in Visual Studio.
		Protected Overrides Sub InitializeSchema()
			' Each block below fills one property-info object and adds it to the schema. The Name
			' given in each block is the key the item class passes to Getter and Setter, and
			' ColumnName maps it to the TRN_PROGRAM_CE column.
			Dim dtval As DateValuePropertyInfo
			Dim decval As DecimalValuePropertyInfo
			Dim codeprop As CodePropertyInfo
			Dim sAListProp As StringValuePropertyInfo
			Dim slValue As LongValuePropertyInfo
			Dim codeppi As CodePropertyInfo
		   Dim listpropinfo As ListPropertyInfo
			Dim Schema As ISchema
			Schema = New CALNENIX.API.Core.Schema
			' Reads _ListInterface, which InitializeClass assigns; if this runs with that field
			' unset, FullName fails.
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Transcript Program CE"
			Schema.TableName = "TRN_PROGRAM_CE"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


' First of the four key parts. It is required and read-only on both insert and update, and is
' limited to 8 characters with no case change.
sAListProp = New StringValuePropertyInfo
	With sAListProp
		.Name = "OrganizationId"
		.ColumnName = "ORG_ID"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Organization"
		.Description = "This value property displays the organization ID."
		.IsValueType = True
		.IsRequired = True
		.IsReadOnly.OnInsert = true
		.IsReadOnly.OnUpdate = true
		.KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.None
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "ORG"
	End With
	Schema.Add(sAListProp)

' Second key part, with the same rules as OrganizationId: required, read-only on insert and
' update, and at most 8 characters.
sAListProp = New StringValuePropertyInfo
	With sAListProp
		.Name = "OrganizationUnitId"
		.ColumnName = "ORG_UNIT_ID"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Org Unit"
		.Description = "This value property displays the Org Unit ID."
		.IsValueType = True
		.IsRequired = True
		.IsReadOnly.OnInsert = true
		.IsReadOnly.OnUpdate = true
		.KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.None
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "ORG"
	End With
	Schema.Add(sAListProp)

' A non-key required decimal that may range from 0 to 99999999.99 and is given a default of zero.
decval = New DecimalValuePropertyInfo
	With decval
		.Name = "CECreditsAllowed"
		.ColumnName = "CE_CREDITS_ALLOWED"
		.Type = GetType(Decimal)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Credits Per..."
		.Description = "This value property displays the CE credits allowed."
		.IsValueType = True
		.IsRequired = True
		.DefaultValue = CType(0, Double)
		.MinValue = 0
		.MaxValue = 99999999.99D
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "CE_CREDIT"
	End With
	Schema.Add(decval)

' The four audit columns that follow are exposed by the item class only as read-only properties.
' Of them, only AddedBy is marked required, at up to 20 characters.
sAListProp = New StringValuePropertyInfo
	With sAListProp
		.Name = "AddedBy"
		.ColumnName = "ADDOPER"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Added by"
		.Description = "This value property displays the name of the person who added the record."
		.IsValueType = True
		.IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.None
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "USER_ID"
	End With
	Schema.Add(sAListProp)

' AddedOn has no IsRequired setting, unlike AddedBy.
dtval = new DateValuePropertyInfo
	With dtval
		.Name = "AddedOn"
		.ColumnName = "ADDDATE"
		.Type = GetType(DateTime)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Added on"
		.Description = "This value property displays the date the record was added."
		.IsValueType = True
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "datetime"
	End With
	Schema.Add(dtval)

' ChangedBy has the same 20-character limit as AddedBy but is not marked required.
sAListProp = New StringValuePropertyInfo
	With sAListProp
		.Name = "ChangedBy"
		.ColumnName = "MODOPER"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Modified by"
		.Description = "This value property displays the name of the person who last modified the record."
		.IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.None
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "USER_ID"
	End With
	Schema.Add(sAListProp)

dtval = new DateValuePropertyInfo
	With dtval
		.Name = "ChangedOn"
		.ColumnName = "MODDATE"
		.Type = GetType(DateTime)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Modified on"
		.Description = "This value property displays the date the record was last modified."
		.IsValueType = True
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "datetime"
	End With
	Schema.Add(dtval)

' Accepts values from 0 to 999999999999 and is exposed read-only on the item.
slValue = New LongValuePropertyInfo
	With slValue
		.Name = "ConcurrencyId"
		.ColumnName = "CONCURRENCY_ID"
		.Type = GetType(Long)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Concurrency ID"
		.Description = "This value property displays the concurrency ID."
		.IsValueType = True
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = AccessModifiers.PublicAccess
		.TypeRef = "CONCURRENCY_ID"
	End With
	Schema.Add(slValue)

' Third key part. As a code property its values come from the code list selected by the Subsystem
' TRN and Type PROGRAM_ID parameters, and it is read-only on insert and update.
codeppi= New CodePropertyInfo
	With codeppi
				.Name = "ProgramId"
				.ColumnName = "PROGRAM_ID"
				.IsValueType = true
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Program"
				.Description = "This code property displays the Program ID."
		    .KeyPosition = 3
				.IsRequired = True
				.IsReadOnly.OnInsert = true
				.IsReadOnly.OnUpdate = true
		.AccessModifier = AccessModifiers.PublicAccess
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PROGRAM_ID", False))
	End with
	Schema.Add(codeppi)

' Fourth key part. Unlike the other three keys it is read-only only on update, so it is the one
' key value set while inserting; its list comes from Type CE_CREDIT_TYPE.
codeprop= New CodePropertyInfo
	With codeprop
				.Name = "CECreditTypeCode"
				.ColumnName = "CE_CREDIT_TYPE_CODE"
				.IsValueType = true
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "CE Credit Type"
				.Description = "This code property displays the CE Credit Type code."
		    .KeyPosition = 4
				.IsRequired = True
				.IsReadOnly.OnUpdate = true
		.AccessModifier = AccessModifiers.PublicAccess
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CE_CREDIT_TYPE", False))
	End with
	Schema.Add(codeprop)

' A required code from the CREDIT_METHOD list. It has no key position and no read-only flags, so
' it stays editable after insert.
codeppi= New CodePropertyInfo
	With codeppi
				.Name = "CreditMethodCode"
				.ColumnName = "CREDIT_METHOD_CODE"
				.IsValueType = true
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Credit Method"
				.Description = "This code property displays the Credit Method code."
				.IsRequired = True
		.AccessModifier = AccessModifiers.PublicAccess
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CREDIT_METHOD", False))
	End with
	Schema.Add(codeppi)

' ProgramInfo has no column. It links to the ITranscriptPrograms collection by matching
' OrganizationId, OrganizationUnitId and ProgramId, and MinOccurs 0 with MaxOccurs 1 allows zero
' or one related program for each CE row.
listpropinfo = New ListPropertyInfo
	With listpropinfo
		.Name = "ProgramInfo"
		.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
		.Caption = ""
		.Description = "This list property displays the transcript program information for the selected program."
		.IsValueType = False
		.Relationship.TargetCollectionInterface = GetType (CALNENIX.API.TranscriptInfo.ITranscriptPrograms )
		.Relationship.MinOccurs() = 0
		.Relationship.MaxOccurs() = 1
		.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", true, ValuePropogationFlags.AllowGet ))
		.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", true, ValuePropogationFlags.AllowGet ))
		.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProgramId", "ProgramId", true, ValuePropogationFlags.AllowGet ))
		.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
		.AccessModifier = AccessModifiers.PublicAccess
	End with
	Schema.Add(listpropinfo)

			' Adding the finished schema to Schemas is the last step; every property info above
			' must already be in it.
			Schemas.Add(Schema)
		End Sub
#End Region


		''' <summary>
		''' Uses reflection to find a public shared PropertyDescriptors method on the resolved item
		''' type, with FlattenHierarchy so an inherited one also qualifies. When the type is
		''' TranscriptProgramCE, its method below is found and invoked with no arguments; otherwise
		''' the unsorted TypeDescriptor properties of that type are returned.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim t As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramCE))
			Dim mi As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(t)
			Else
				Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function

	End Class

#End Region

#Region "TranscriptProgramCE"

	''' <summary>
	''' Holds no fields of its own. Every value lives in the base object and is looked up by the
	''' property names registered in the collection's schema.
	''' </summary>
	<Serializable(), _
	System.ComponentModel.Description("Transcript Program CE")> _
	Public Class TranscriptProgramCE
		Inherits BusinessObject
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE

#Region " New and Restructure "

		''' <summary>
		''' This constructor creates an empty business object.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' This constructor creates a new business object.
		''' </summary>
		''' <param name="Container">A reference to the collection object that will contain this object.</param>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			' Passing Nothing for the row gives a new object with no loaded data.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' This constructor is called when creating an object that is populated
		''' with existing data.
		''' </summary>
		''' <param name="Container">A reference to the collection object that will contain this object.</param>
		''' <param name="Row">The data to be used to populate this object.</param>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			' Used when loading existing data; the row supplies the initial values.
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' This constructor creates a new  object.
		''' </summary>
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		''' This method is used to de-serialize this object when it crosses 
		''' the network from server to client.
		''' </summary>
		''' <param name="info">Reference to the current SerializationInfo object.</param>
		''' <param name="context">Current StreamingContext object.</param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region " ContainerType Override "
		''' <summary>
		''' Links each item back to its collection type, which owns the schema these properties
		''' read.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(TranscriptProgramCEs)
			End Get
		End Property
#End Region

#Region " Properties "


#Region " OrganizationId property "

	''' <summary>
	''' Each typed property below is a thin wrapper. The string passed to Getter and Setter must
	''' equal a schema Name exactly, or the lookup fails at run time rather than at compile time.
	''' </summary>
	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.OrganizationId
	Get
			Return CType(Getter("OrganizationId"),String)
	End Get
  	Set
			Setter("OrganizationId", Value)
	End Set
	End Property

#End Region


#Region " OrganizationUnitId property "

	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.OrganizationUnitId
	Get
			Return CType(Getter("OrganizationUnitId"),String)
	End Get
  	Set
			Setter("OrganizationUnitId", Value)
	End Set
	End Property

#End Region


#Region " ProgramId property "

	''' <summary>
	''' Code properties return ICode rather than a plain string; the ProgramIdString property below
	''' exposes the text form.
	''' </summary>
	Public Overridable Property ProgramId() As ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.ProgramId
	Get
			Return CType(Getter("ProgramId"),ICode)
	End Get
	Set
			Setter("ProgramId", value)
	End Set
	End Property

		''' <summary>
		''' Represents the string equivalent of the ProgramId property.
		''' </summary>
		Public Property ProgramIdString() As String
			Get
				' Passing True as the second argument asks Getter for the value's string form
				' instead of the code object.
				Return CType(Getter("ProgramId", true),String)
			End Get
			Set
				' Resolves the text through the list reachable from the current ProgramId code,
				' then assigns through ProgramId so that the Setter logic runs.
				ProgramId = ProgramId.List(Value).ToCodeObject
			End Set
		End Property

#End Region


#Region " CECreditTypeCode property "

	Public Overridable Property CECreditTypeCode() As ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.CECreditTypeCode
	Get
			Return CType(Getter("CECreditTypeCode"),ICode)
	End Get
	Set
			Setter("CECreditTypeCode", value)
	End Set
	End Property

		''' <summary>
		''' Represents the string equivalent of the CECreditTypeCode property.
		''' </summary>
		Public Property CECreditTypeCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.CECreditTypeCodeString
			Get
				Return CType(Getter("CECreditTypeCode", true),String)
			End Get
			Set
				' Works like ProgramIdString: the text is resolved through the current code's list
				' and assigned through the typed property.
				CECreditTypeCode = CECreditTypeCode.List(Value).ToCodeObject
			End Set
		End Property

#End Region


#Region " CECreditsAllowed property "

	Public Overridable Property CECreditsAllowed() As decimal Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.CECreditsAllowed
	Get
			Return CType(Getter("CECreditsAllowed"),decimal)
	End Get
  	Set
			' The schema declares a range of 0 to 99999999.99 for this value.
			Setter("CECreditsAllowed", Value)
	End Set
	End Property

#End Region


#Region " CreditMethodCode property "

	Public Overridable Property CreditMethodCode() As ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.CreditMethodCode
	Get
			Return CType(Getter("CreditMethodCode"),ICode)
	End Get
	Set
			Setter("CreditMethodCode", value)
	End Set
	End Property

		''' <summary>
		''' Represents the string equivalent of the CreditMethodCode property.
		''' </summary>
		Public Property CreditMethodCodeString() As String
			Get
				Return CType(Getter("CreditMethodCode", true),String)
			End Get
			Set
				' Resolved the same way as the other String setters, through the list reachable
				' from the current CreditMethodCode value.
				CreditMethodCode = CreditMethodCode.List(Value).ToCodeObject
			End Set
		End Property

#End Region


#Region " AddedBy property "

	''' <summary>
	''' Audit and concurrency properties have no Set, so their values can come only from loaded data
	''' or the base class.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.AddedBy
	Get
			Return CType(Getter("AddedBy"),String)
	End Get
	End Property

#End Region


#Region " AddedOn property "

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.AddedOn
	Get
			Return CType(Getter("AddedOn"),DateTime)
	End Get
	End Property

#End Region


#Region " ChangedBy property "

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.ChangedBy
	Get
			Return CType(Getter("ChangedBy"),String)
	End Get
	End Property

#End Region


#Region " ChangedOn property "

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.ChangedOn
	Get
			Return CType(Getter("ChangedOn"),DateTime)
	End Get
	End Property

#End Region


#Region " ConcurrencyId property "

	Public Overridable ReadOnly Property ConcurrencyId() As long Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.ConcurrencyId
	Get
			Return CType(Getter("ConcurrencyId"),long)
	End Get
	End Property

#End Region


#Region " ProgramInfo property "

	''' <summary>
	''' Returns the related program described by the ProgramInfo relationship in the schema. The
	''' schema allows at most one.
	''' </summary>
	Public Overridable ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramCE.ProgramInfo
	Get
			Return DirectCast(Getter("ProgramInfo"),CALNENIX.API.TranscriptInfo.ITranscriptProgram)
	End Get
	End Property

#End Region


#End Region

#Region " Schema Information "

	''' <summary>
	''' Builds the binding order for the item's properties. The array lists the eleven column-backed
	''' properties in display order.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim sorted() As String={ _
			 "OrganizationId", _
			 "OrganizationUnitId", _
			 "ProgramId", _
			 "CECreditTypeCode", _
			 "CECreditsAllowed", _
			 "CreditMethodCode", _
			 "AddedBy", _
			 "AddedOn", _
			 "ChangedBy", _
			 "ChangedOn", _
			 "ConcurrencyId" _
			}
		Dim Attributes() As Attribute = New Attribute() {New System.ComponentModel.BindableAttribute(True)}
		' Only descriptors carrying Bindable(True) are returned, using the resolved item type
		' rather than this class directly.
		Dim pdc As System.ComponentModel.PropertyDescriptorCollection = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramCE)), Attributes)
		' Sort places the named descriptors first in the array's order. Any other descriptors that
		' pass the filter follow in alphabetical order.
		Return pdc.Sort(sorted)
	End Function
#End Region

	End Class

#End Region
	
End Namespace
