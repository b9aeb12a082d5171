' Holds TranscriptCourseCE items and describes how they map to the TRN_COURSE_CE table.
' InitializeClass fixes the collection name and resolves the list and item types through App.
' InitializeSchema then registers the column mapping, key order, lengths, ranges and defaults
' behind the names the item passes to Getter and Setter. Fill narrows a load by setting a filter
' on the four key fields before running the base fill, and the typed Add, AddNew, CreateNew and
' Remove wrap the base collection calls with ITranscriptCourseCE casts. The shared
' PropertyDescriptors defers to the item type, so both classes report one column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo

Namespace TranscriptInfo
<Serializable(),
    ComponentModel.Description("A collection of Transcript Course CE objects"),
    ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
Public Class TranscriptCourseCEs
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements ITranscriptCourseCEs

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
	
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' A name passed to a constructor is kept; only an empty name is replaced with the default.
        If Me.Name.Length = 0 Then Me.Name = "TranscriptCourseCEs"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo
		Me._ListInterface = GetType(ITranscriptCourseCEs)
		' List and item types are looked up from their interfaces rather than named directly; the
		' item type found this way is the one PropertyDescriptors later queries.
		Me._ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(ITranscriptCourseCE)
        Me._ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

    Public Overloads ReadOnly Property Item(nIndex As Integer) As ITranscriptCourseCE Implements ITranscriptCourseCEs.Item
		Get
			' Out-of-range indexes return Nothing instead of throwing; for example, with 3 items,
			' index 3 or -1 yields Nothing, while 0 to 2 return the cast item.
			If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), ITranscriptCourseCE)
			Return Nothing
		End Get
	End Property

	Public Overridable Overloads Sub Fill(
            ByVal OrganizationId As String, 
            ByVal OrganizationUnitId As String, 
            ByVal CourseCode As String, 
            ByVal CECreditTypeCode As String)
    	' Resetting first drops conditions left from an earlier fill, so the load is filtered by
    	' exactly these four values, which are the schema's key fields (KeyPosition 1 to 4).
    	Filter.Reset()
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("CourseCode", CourseCode)
		Filter.Add("CECreditTypeCode", CECreditTypeCode)
        ' The parameterless base Fill performs the load using the filter just built.
        Fill()
    End Sub


	Public Function Add(ByVal Item As ITranscriptCourseCE) As Integer Implements ITranscriptCourseCEs.Add
		MyBase.Add(Item)
		' The returned index assumes the base Add appended the item at the end: with two items
		' already held, the new one is reported at index 2.
		Return Count - 1
	End Function

	Public Function AddNew() As ITranscriptCourseCE Implements ITranscriptCourseCEs.AddNew
		Return DirectCast(MyBase.AddNew(), ITranscriptCourseCE)
	End Function

	Public Function CreateNew() As ITranscriptCourseCE Implements ITranscriptCourseCEs.CreateNew
		Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
		' Unlike AddNew, the object comes from BaseCreateNew and is marked as new here before it
		' is returned.
		obj.IsNewObjectFlag = True
		Return DirectCast(obj, ITranscriptCourseCE)
	End Function

	Public Sub Remove(ByVal Item As ITranscriptCourseCE) Implements ITranscriptCourseCEs.Remove
		MyBase.Remove(Item)
	End Sub


    Protected Overrides Sub InitializeSchema()

		' The schema is named after the list interface's full name, and the properties below map
		' item property names to TRN_COURSE_CE columns.
		Dim schema As ISchema = new CALNENIX.API.Core.Schema
		schema.Name = Me._ListInterface.FullName
		schema.ItemCaption = "Transcript Course CE"
		schema.TableName = "TRN_COURSE_CE"
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim p_OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
		With p_OrganizationId
		.Name = "OrganizationId"
		.ColumnName = "ORG_ID"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Organization Id"
		.Description = "This value property displays the organization ID."
		.IsValueType = True
		.IsRequired = True
		' KeyPosition orders the key fields: OrganizationId 1, OrganizationUnitId 2, CourseCode 3,
		' CECreditTypeCode 4.
		.KeyPosition = 1
		.MaxLength = 8
		' Values are limited to 8 characters and forced to upper case.
		.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceUpper
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "ORG" 
	End With
	schema.Add(p_OrganizationId)

	Dim p_OrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo()
		With p_OrganizationUnitId
		.Name = "OrganizationUnitId"
		.ColumnName = "ORG_UNIT_ID"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Organization Unit Id"
		.Description = "This value property displays the Org Unit ID."
		.IsValueType = True
		.IsRequired = True
		.KeyPosition = 2
		.MaxLength = 8
		.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceUpper
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "ORG" 
	End With
	schema.Add(p_OrganizationUnitId)

        Dim p_CECredits As DecimalValuePropertyInfo = new DecimalValuePropertyInfo()
		With p_CECredits
        .Name = "CECredits"
        .ColumnName = "CE_CREDITS"
		.Type = GetType(Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "CE Credits"
        .Description = "This value property displays the CE credits."
		.IsValueType = True
        .IsRequired = True
		' Credits default to 0 and are bounded to plus or minus 99,999,999.99.
		.DefaultValue = 0
        .MinValue = -99999999.99D
        .MaxValue = 99999999.99D
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "CE_CREDIT" 
	End With
	schema.Add(p_CECredits)

	Dim p_AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
		With p_AddedBy
		.Name = "AddedBy"
		.ColumnName = "ADDOPER"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Added By"
		.Description = "This value property displays the name of the person who added the record."
		.IsValueType = True
		.IsRequired = True
		.MaxLength = 20
		.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceUpper
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "USER_ID" 
	End With
	schema.Add(p_AddedBy)

	Dim p_AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
		With p_AddedOn
		.Name = "AddedOn"
		.ColumnName = "ADDDATE"
		.Type = GetType(Date)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Added On"
		.Description = "This value property displays the date the record was added."
		.IsValueType = True
		.IsRequired = True
		' Date.Today is read when this schema is built, so a schema built on one day keeps that
		' day as the default.
		.DefaultValue = Date.Today.Date
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "datetime" 
	End With
	schema.Add(p_AddedOn)

	Dim p_ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
		With p_ChangedBy
		.Name = "ChangedBy"
		.ColumnName = "MODOPER"
		.Type = GetType(String)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Changed By"
		.Description = "This value property displays the name of the person who last modified the record."
		.IsValueType = True
		' Unlike AddedBy, this field and ChangedOn are not marked IsRequired here.
		.MaxLength = 20
		.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceUpper
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "USER_ID" 
	End With
	schema.Add(p_ChangedBy)

	Dim p_ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
		With p_ChangedOn
		.Name = "ChangedOn"
		.ColumnName = "MODDATE"
		.Type = GetType(Date)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Changed On"
		.Description = "This value property displays the date the record was last modified."
		.IsValueType = True
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "datetime" 
	End With
	schema.Add(p_ChangedOn)

	Dim p_ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
	With p_ConcurrencyId
		.Name = "ConcurrencyId"
		.ColumnName = "CONCURRENCY_ID"
		.Type = GetType(Long)
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
		.Caption = "Concurrency Id"
		.Description = "This value property displays the concurrency ID."
		.IsValueType = True
		.IsRequired = True
		.DefaultValue = 0
		' Bounded to plus or minus 999,999,999,999 with a default of 0.
		.MinValue = -999999999999
		.MaxValue = 999999999999
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.TypeRef = "CONCURRENCY_ID" 
	End With
	schema.Add(p_ConcurrencyId)

	Dim p_CourseCode As CodePropertyInfo = New CodePropertyInfo()
		With p_CourseCode
		.Name = "CourseCode"
		.ColumnName = "COURSE_CODE"
		.IsValueType = True
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
		.Type = GetType(CALNENIX.API.Core.AppCode)
		.Caption = "Course Code"
		.Description = "This code property displays the Course code."
		.KeyPosition = 3
		.IsRequired = True
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		.Parameters.Add(New CodeParameter("Type", "COURSE", False))
	End With
	schema.Add(p_CourseCode)

	Dim p_CECreditTypeCode As CodePropertyInfo = New CodePropertyInfo()
		With p_CECreditTypeCode
		.Name = "CECreditTypeCode"
		.ColumnName = "CE_CREDIT_TYPE_CODE"
		.IsValueType = True
		.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
		.Type = GetType(CALNENIX.API.Core.AppCode)
		.Caption = "CE Credit Type Code"
		.Description = "This code property displays the CE Credit Type code."
		.KeyPosition = 4
		.IsRequired = True
		' Besides being AddOnly like every field in this schema, the credit type is also flagged
		' read-only on update.
		.IsReadOnly.OnUpdate = True
		.AccessModifier = CALNENIX.Enumerations.AccessModifiers.AddOnly
		' This code field carries two parameters, Type and Subsystem, while CourseCode carries
		' only Type.
		.Parameters.Add(New CodeParameter("Type", "CE_CREDIT_TYPE", False))
		.Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
	End With
	schema.Add(p_CECreditTypeCode)


		' The schema takes effect only once it is added to Schemas; a property built above but not
		' added to the schema would be absent from it.
		Schemas.Add(schema)

    End Sub


    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim itemType As Type = Global.App.GetAPITypeForInterface(GetType(ITranscriptCourseCE))
        ' FlattenHierarchy with Static and Public finds a public shared PropertyDescriptors
        ' declared on the item type or inherited from one of its base classes.
        Dim sharedMethod As System.Reflection.MethodInfo = itemType.GetMethod(
            "PropertyDescriptors", 
            System.Reflection.BindingFlags.FlattenHierarchy Or 
                System.Reflection.BindingFlags.Static Or 
                System.Reflection.BindingFlags.Public)
        ' If the item type has no such method, plain TypeDescriptor properties are returned,
        ' without the Bindable filter or the column order.
        If sharedMethod Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(itemType)
        ' Invoked with no target and no arguments because the method is shared and parameterless;
        ' when the item type is TranscriptCourseCE, its ten named columns come first.
        Return DirectCast(sharedMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function


End Class
End Namespace
