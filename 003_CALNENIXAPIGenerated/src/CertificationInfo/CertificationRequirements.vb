' Keeps a typed, data-bindable list of certification requirement business objects on top of
' BusinessObjectCollection, and describes how each item maps to the CRT_REQUIREMENT table.
' InitializeClass fills the base fields for the name, namespace, list and item interfaces and the
' concrete types resolved from them. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having run first. The four-argument Fill loads rows by the same four key fields
' that the schema marks as the key and that every child list uses to join back to its requirement.
' The typed members pass their work to the base collection and cast the results to the item
' interface.
Imports CALNENIX.Enumerations

Imports CALNENIX.API.Core

Namespace CertificationInfo

	''' <summary>
	''' The Serializable attribute works with the SerializationInfo constructor below, so the
	''' collection can be serialized and rebuilt. The binding attributes mark it as a list that
	''' data-bound controls may use.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("A collection of CertificationRequirement objects.")> _
	<System.ComponentModel.ListBindable(True)> _
	<System.ComponentModel.Bindable(True)> _
	Public Class CertificationRequirements
		Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CertificationInfo.ICertificationRequirements

        ''' <summary>
        ''' Does no work of its own; all setup happens in the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and org unit ids straight to the base constructor, which decides
        ''' how they are kept.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
		''' <summary>
		''' Passes the collection name and the owning business object to the base. A non-empty name
		''' given here survives InitializeClass, which only fills in an empty one.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Forwards the serialized data to the base class. This is the constructor signature the
		''' runtime looks for when it rebuilds a serialized ISerializable object.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name supplied through a constructor is kept.
            If Name.Length = 0 Then
                Name = "CertificationRequirements"
            End If
            MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CertificationInfo
			' The list interface is stored before the next line because GetAPITypeForInterface
			' reads _ListInterface to find the concrete list type. The item interface and type
			' below follow the same order.
			MyBase._ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirements)
			MyBase._ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface set here is the one the Item property, AddNew and CreateNew cast
            ' their results to.
            MyBase._ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirement)
            MyBase._ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

        ''' <summary>
        ''' Checks the index against Items.Count and returns Nothing when it is out of range,
        ''' instead of raising an error. For example, with three items, indexes 0 to 2 return
        ''' objects, while -1 or 3 return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationRequirement Implements CALNENIX.API.CertificationInfo.ICertificationRequirements.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base indexer returns an untyped object, so it is cast to the
                    ' certification requirement interface.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CertificationInfo.ICertificationRequirement)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads requirements matching all four parts of the table key: organization, org unit,
        ''' certification code and requirement id, in the same order the schema gives them as
        ''' KeyPositions 1 to 4.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String)
            ' Resetting first stops criteria from an earlier Fill call from being added to this
            ' query.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("CertificationCode", CertificationCode)
            Filter.Add("RequirementId", RequirementId)
            ' The parameterless base Fill does the loading, using the criteria just placed in
            ' Filter.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add. This equals the new item's index only if the base
        ''' Add appends at the end. For example, two items before the call give a return value of 2.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirement) As Integer Implements CALNENIX.API.CertificationInfo.ICertificationRequirements.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Returns the object built by the base AddNew, converted to the item interface.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationRequirement Implements CALNENIX.API.CertificationInfo.ICertificationRequirements.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Builds an object through BaseCreateNew instead of the base AddNew and marks it as new
        ''' before returning it. Whether the object is also placed in the list is decided by
        ''' BaseCreateNew.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationRequirement Implements CALNENIX.API.CertificationInfo.ICertificationRequirements.CreateNew
            Dim oNew As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set on the core IBusinessObject interface before the cast, because the
            ' item interface is only needed for the return value.
            oNew.IsNewObjectFlag = True
            Return CType(oNew, CALNENIX.API.CertificationInfo.ICertificationRequirement)
        End Function

        ''' <summary>
        ''' Passes the call to the base Remove with no checks of its own.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirement) Implements CALNENIX.API.CertificationInfo.ICertificationRequirements.Remove
            MyBase.Remove(Item)
        End Sub

		''' <summary>
		''' Builds one Schema for the CRT_REQUIREMENT table. Each property info maps a property name
		''' to its column, type, caption, required flag, limits and access, then is added in order.
		''' The schema is registered in Schemas only after every property is in it.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
            Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' The schema is named after the list interface, so _ListInterface must already be set
            ' by InitializeClass. If it is not, FullName is read from Nothing.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Certification Requirement"
            oSchema.TableName = "CRT_REQUIREMENT"
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' These variables are reused for several properties. A New is created before each With
            ' block, so changing one property never alters an object already added to the schema.
            Dim oProperty As CALNENIX.API.Core.StringValuePropertyInfo
            Dim oDateProp As CALNENIX.API.Core.DateValuePropertyInfo
            Dim oRef As CALNENIX.API.Core.CodePropertyInfo

            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Together with OrganizationUnitId (2), CertificationCode (3) and RequirementId
                ' (4), this forms the four-part key. The Fill overload and every child
                ' relationship use the same four fields.
                .KeyPosition = 1
                .MaxLength = 8
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)

            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            oSchema.Add(oProperty)
            Dim oIntProp As CALNENIX.API.Core.IntegerValuePropertyInfo
            oIntProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
            ' NthWithinOption is required, defaults to 1 and may range from 0 to 99999.
            With oIntProp
                .Name = "NthWithinOption"
                .ColumnName = "NTH_WITHIN_OPTION"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Nth within Option"
                .Description = "This value property displays the Nth within option."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 1
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "COUNT_SMALL"
            End With
            oSchema.Add(oIntProp)
            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(oProperty)

            Dim oLongProp As CALNENIX.API.Core.LongValuePropertyInfo
            oLongProp = New CALNENIX.API.Core.LongValuePropertyInfo
            ' The SortOrder limits of plus or minus 999999999999999999 are 18 nines. They fit
            ' inside Long, whose maximum is about 9.22 times 10 to the 18th.
            With oLongProp
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sort Order"
                .Description = "This value property displays the sort order."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999999999
                .MaxValue = 999999999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oLongProp)

            ' The audit fields follow. AddedBy is required, while ChangedBy and both dates are
            ' not, so a record that has never been modified can leave them empty.
            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' NoCaseChange keeps the user id exactly as given, with no upper- or lower-casing.
                .Capitalization = Enumerations.CapitalizationRuleEnum.NoCaseChange
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oProperty)

            oDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateProp
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProp)

            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.NoCaseChange
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oProperty)

            oDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateProp
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProp)

            Dim oLongProperty As CALNENIX.API.Core.LongValuePropertyInfo
            oLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
            ' ConcurrencyId is not required and may range from 0 to 999999999999.
            With oLongProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLongProperty)

            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "LongDescription"
                .ColumnName = "LONG_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Long Description"
                .Description = "This value property displays the long description."
                .IsValueType = True
                ' LongDescription allows 255 characters, while Description allows 50. The two
                ' share the LONG_DESCRIPTION type reference.
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(oProperty)

            oDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateProp
                ' ValidFromDate and ValidToDate are optional. This schema sets no rule that one
                ' must come before the other.
                .Name = "ValidFromDate"
                .ColumnName = "VALID_FROM_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid From Date"
                .Description = "This value property displays the date the certification is valid from."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProp)

            oDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With oDateProp
                .Name = "ValidToDate"
                .ColumnName = "VALID_TO_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid To Date"
                .Description = "This value property displays the date the certification is valid to."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProp)

            oProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With oProperty
                .Name = "RequirementId"
                .ColumnName = "REQUIREMENT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Requirement ID"
                .Description = "This value property displays the requirement ID."
                .IsValueType = True
                .IsRequired = True
                ' RequirementId can be set when a record is created but is read-only on update,
                ' because changing it would change the record's key.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .MaxLength = 24
                ' The requirement id keeps its case as entered. Up to 24 characters are allowed.
                .Capitalization = Enumerations.CapitalizationRuleEnum.NoCaseChange
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oProperty)

            ' CertificationCode is a reference property rather than a plain string. Its value is
            ' an AppCode limited by the Subsystem CRT and Type CERTIFICATION parameters, and it is
            ' key part 3, stored in CERTIFICATION_CODE.
            oRef = New CALNENIX.API.Core.CodePropertyInfo
            With oRef
                .Name = "CertificationCode"
                .ColumnName = "CERTIFICATION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Reference
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Certification"
                .Description = "This code property displays the Certification code."
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CRT", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CERTIFICATION", False))
            End With
            oSchema.Add(oRef)

            Dim oList As CALNENIX.API.Core.ListPropertyInfo
            ' The three list properties that follow link child collections to this requirement.
            ' Each one pairs all four key fields with the same-named fields on the child, and
            ' values flow with the ReadOnly propagation flag.
            oList = New CALNENIX.API.Core.ListPropertyInfo
            With oList
                .Name = "CustomerRequirements"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                ' CustomerRequirements has an empty caption, unlike the Prerequisites and Details
                ' lists.
                .Caption = ""
                .Description = "This list property displays the requirements to be met in order for a certification program to become certified."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each RelationshipPair matches a property on this requirement to the property of
                ' the same name on the child. With all four pairs, children are tied to exactly
                ' one requirement key.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RequirementId", "RequirementId", True, ValuePropogationFlags.ReadOnly))
                ' Unlike Prerequisites and Details, this relationship does not set AutoDelete to
                ' True.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(oList)

            oList = New CALNENIX.API.Core.ListPropertyInfo
            With oList
                .Name = "Prerequisites"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationPrerequisites)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Prerequisites"
                .Description = "This list property displays the prerequisites and addtional rules related to requirements."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationPrerequisites)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RequirementId", "RequirementId", True, ValuePropogationFlags.ReadOnly))
                ' AutoDelete is turned on for prerequisites, and likewise for details below, but
                ' not for customer requirements.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(oList)

            oList = New CALNENIX.API.Core.ListPropertyInfo
            With oList
                .Name = "Details"
                ' Details holds requirement detail records, joined on the same four key fields as
                ' the other two lists.
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Details"
                .Description = "This list property displays certification requirement details that need to be met in order for a certification program registrant to become certified."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.ReadOnly))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RequirementId", "RequirementId", True, ValuePropogationFlags.ReadOnly))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(oList)

            ' The finished schema is registered only here, after all thirteen value and reference
            ' properties and three lists have been added.
            Schemas.Add(oSchema)
		End Sub

        ''' <summary>
        ''' Finds the concrete type for the item interface and returns its property descriptors. If
        ''' that type or one of its base types has a public static PropertyDescriptors method, that
        ''' method is used; otherwise it falls back to standard reflection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim mInfo As System.Reflection.MethodInfo
            Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationRequirement))

            ' FlattenHierarchy lets GetMethod find a public static method declared on a base class
            ' of the item type, not only on the type itself.
            mInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or _
             System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' With no such method, TypeDescriptor.GetProperties supplies the descriptors of the
            ' concrete item type.
            If mInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' The method is invoked with no target and no arguments, as a static method, and
                ' its result is cast to a PropertyDescriptorCollection.
                Return CType(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
	End Class

End Namespace
