' Maps award nominee condition records to and from a database table and exposes them as a typed,
' data-bindable list. InitializeClass resolves the list and item types from their interfaces, and
' InitializeSchema then builds the table schema. The schema step reads _ListInterface, so
' InitializeClass must run first. Fill narrows loading to one condition id through the inherited
' Filter. The typed Add, AddNew, CreateNew, Remove and Item members cast to and from
' IAwardNomineeCondition and delegate storage to BusinessObjectCollection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Enumerations

Namespace AwardInfo
    ''' <summary>
    ''' The ListBindable and Bindable attributes let designers and grids treat the collection as a
    ''' list data source; Serializable pairs with the deserialization constructor below.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of Award Nominee Condition objects")> _
    Public Class AwardNomineeConditions
        Inherits BusinessObjectCollection
        Implements IAwardNomineeConditions

#Region " Public Constructors "
        ''' <summary>
        ''' Each constructor passes its arguments straight to the matching base constructor and adds
        ''' no logic of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit ids to the base constructor, which fixes
        ''' the scope the base works in.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates the list under a given name, owned by a parent business object. A name given
        ''' here is kept, because InitializeClass replaces only an empty Name.
        ''' </summary>
        Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' This is the standard deserialization constructor for a Serializable type, so state
        ''' restored from a stream is read by the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' Fills in the type metadata the base class needs. The two interface fields are set before
        ''' their concrete types are looked up, and _ListInterface must be set before
        ''' InitializeSchema uses it as the schema name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name supplied through the constructor is left as is. Only an empty name falls back
            ' to the class name.
            If Name.Length = 0 Then
                Name = "AwardNomineeConditions"
            End If
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AwardInfo
            _ListInterface = GetType(IAwardNomineeConditions)
            ' The concrete list and item types come from an interface-to-type lookup on the
            ' application object, not from GetType on this class, so the lookup can map an
            ' interface to another registered implementation.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IAwardNomineeCondition)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Gives a typed indexer over the base list. Any index outside 0 to Count - 1 yields
        ''' Nothing instead of an exception: with 3 items, indexes -1 and 3 both return Nothing, and
        ''' index 2 returns the last item.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAwardNomineeCondition Implements IAwardNomineeConditions.Item
            Get
                ' And evaluates both comparisons, unlike AndAlso. That is harmless here because
                ' neither comparison has side effects.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    Return CType(MyBase.Item(nIndex), IAwardNomineeCondition)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Public Methods  "

        ''' <summary>
        ''' Loads only the rows whose AwardNomineeConditionId equals the given value. Since that
        ''' column is the sole key in the schema below, a filled list should hold at most one
        ''' condition.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AwardNomineeConditionId As Long)
            ' Clearing the filter first stops criteria from an earlier fill from being combined
            ' with the new id.
            Filter.Reset()
            Filter.Add("AwardNomineeConditionId", AwardNomineeConditionId)
            ' The inherited parameterless Fill does the load and applies the filter just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the index of the last item. Adding to an
        ''' empty list returns 0, and adding to a list of 4 returns 4.
        ''' </summary>
        Public Function Add(ByVal Item As IAwardNomineeCondition) As Integer Implements IAwardNomineeConditions.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Delegates creation to the base AddNew and only casts the result to the item interface.
        ''' </summary>
        Public Function AddNew() As IAwardNomineeCondition Implements IAwardNomineeConditions.AddNew
            Return CType(MyBase.AddNew(), IAwardNomineeCondition)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag on the
        ''' result before returning it cast to the item interface.
        ''' </summary>
        Public Function CreateNew() As IAwardNomineeCondition Implements IAwardNomineeConditions.CreateNew
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            oItem.IsNewObjectFlag = True
            Return CType(oItem, IAwardNomineeCondition)
        End Function

        ''' <summary>
        ''' Removal is delegated unchanged to the base class; the typed parameter only restricts
        ''' callers to condition items.
        ''' </summary>
        Public Sub Remove(ByVal Item As IAwardNomineeCondition) Implements IAwardNomineeConditions.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema  "

        ''' <summary>
        ''' Describes every property of a condition: table columns, one related list, and values
        ''' with no column. The schema is registered in Schemas only after all properties have been
        ''' added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema
            oSchema = New Schema
            ' The schema is named after the list interface's full name, which InitializeClass must
            ' already have stored.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Award Nominee Condition"
            oSchema.TableName = "AWD_NOMINEE_CONDITION"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Organization and organization unit ids are required uppercase strings of at most 8
            ' characters. They are also used as keys in the ProgramCondition relationship below.
            Dim oOrganizationIdPropertyInfo As New StringValuePropertyInfo
            With oOrganizationIdPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the name of the organization."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationIdPropertyInfo)

            Dim oOrganizationUnitIdPropertyInfo As New StringValuePropertyInfo
            With oOrganizationUnitIdPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationUnitIdPropertyInfo)

            ' This is the only property with a KeyPosition, so it alone forms the key. It is
            ' auto-numbered with the number generated upfront, and its range is 0 to 999999999999,
            ' so negative ids fail the range rule.
            Dim oAwardNomineeConditionIdPropertyInfo As New LongValuePropertyInfo
            With oAwardNomineeConditionIdPropertyInfo
                .Name = "AwardNomineeConditionId"
                .ColumnName = "AWARD_NOMINEE_CONDITION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Award Nominee Condition Id"
                .Description = "This value property displays the Award Nominee Condition Id."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oAwardNomineeConditionIdPropertyInfo)

            ' AwardId accepts -999999999999 to 999999999999, unlike the key and AwardConditionId,
            ' which start at 0.
            Dim oAwardId As New LongValuePropertyInfo
            With oAwardId
                .Name = "AwardId"
                .ColumnName = "AWARD_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Award Id"
                .Description = "This value property displays the Award Id."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oAwardId)

            ' AwardConditionId is the only property here marked as available for advanced search.
            ' It also links each condition to its program condition below.
            Dim oAwardConditionIdPropertyInfo As New LongValuePropertyInfo
            With oAwardConditionIdPropertyInfo
                .Name = "AwardConditionId"
                .ColumnName = "AWARD_CONDITION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Award Condition Id"
                .Description = "This value property displays the Award Condition Id."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oAwardConditionIdPropertyInfo)

            ' Has the same signed range as AwardId, so negative nominee ids pass the range check.
            Dim oAwardNomineeId As New LongValuePropertyInfo
            With oAwardNomineeId
                .Name = "AwardNomineeId"
                .ColumnName = "AWARD_NOMINEE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Award Nominee Id"
                .Description = "This value property displays the Award Nominee Id."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oAwardNomineeId)


            ' The only property given a default, False. It is not marked required.
            Dim oValidatedFlagPropertyInfo As New BooleanValuePropertyInfo
            With oValidatedFlagPropertyInfo
                .Name = "ValidatedFlag"
                .ColumnName = "VALIDATED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Verified"
                .Description = "This value property displays the status of condition."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oValidatedFlagPropertyInfo)

            ' The three Validated* properties share the Verified captions but are optional. Only
            ' ValidatedBy has a length limit (20) and forced uppercase.
            Dim oValidatedByPropertyInfo As New StringValuePropertyInfo
            With oValidatedByPropertyInfo
                .Name = "ValidatedBy"
                .ColumnName = "VALIDATED_BY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Verified By"
                .Description = "This value property displays the person who validated the condition."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oValidatedByPropertyInfo)

            Dim oValidationDatePropertyInfo As New DateValuePropertyInfo
            With oValidationDatePropertyInfo
                .Name = "ValidationDate"
                .ColumnName = "VALIDATION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Verified Date"
                .Description = "This value property displays validation date for a condition."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oValidationDatePropertyInfo)

            ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are optional,
            ' so a record can be saved before it is ever modified.
            Dim oAddedByPropertyInfo As New StringValuePropertyInfo
            With oAddedByPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added this record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedByPropertyInfo)

            Dim oAddedOnPropertyInfo As New DateValuePropertyInfo
            With oAddedOnPropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date when the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOnPropertyInfo)


            Dim oChangedByPropertyInfo As New StringValuePropertyInfo
            With oChangedByPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the user that last modified this record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedByPropertyInfo)

            Dim oChangedOnPropertyInfo As New DateValuePropertyInfo
            With oChangedOnPropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date when this record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOnPropertyInfo)

            ' Required, with a default of 0 and the same signed range as the other signed ids. Its
            ' type reference is CONCURRENCY_ID, not NUMERIC_ID.
            Dim oConcurrencyIdPropertyInfo As New LongValuePropertyInfo
            With oConcurrencyIdPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyIdPropertyInfo)

            ' Links each condition to at most one award program condition (MinOccurs 0, MaxOccurs
            ' 1, one-to-one). The match uses four properties of the same names on both sides.
            Dim oProgramConditionPropertyInfo As New ListPropertyInfo
            With oProgramConditionPropertyInfo
                .Name = "ProgramCondition"
                .Type = GetType(IAwardProgramCondition)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Program Condition"
                .Description = "This list property displays the conditions for an award program."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IAwardProgramConditions)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                    ' Unlike the other three pairs, this one passes ValuePropogationFlags.None
                    ' explicitly. The other pairs use the constructor's default for that setting.
                    .Add(New RelationshipPair("AwardConditionId", "AwardConditionId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("AwardId", "AwardId", True))
                    .RelationshipType = RelationshipTypeEnum.OneToOne
                End With
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oProgramConditionPropertyInfo)

            ' This property and the two after it have no ColumnName, so no table column backs them
            ' in this schema. The descriptions of the first two call them transient.
            Dim oConditionDescriptionPropertyInfo As New StringValuePropertyInfo
            With oConditionDescriptionPropertyInfo
                .Name = "ConditionDescription"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Condition"
                .Description = "This transient property returns description for condition."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oConditionDescriptionPropertyInfo)

            Dim oConditionTypeCodeStringPropertyInfo As New StringValuePropertyInfo
            With oConditionTypeCodeStringPropertyInfo
                .Name = "ConditionTypeCodeString"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Condition Type Code"
                .Description = "This transient property returns condition type code for condition."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oConditionTypeCodeStringPropertyInfo)

            ' SortOrder is an Integer, not a Long like the id columns, and it has an empty
            ' description.
            Dim oSortOrderPropertyInfo As New IntegerValuePropertyInfo
            With oSortOrderPropertyInfo
                .Name = "SortOrder"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sort Order"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oSortOrderPropertyInfo)

            Schemas.Add(oSchema)

        End Sub

        ''' <summary>
        ''' A Shared member that shadows the base version, so callers on this class get descriptors
        ''' for the item type, not the list. It finds the concrete item type through the same
        ''' interface lookup InitializeClass uses.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ItemType As Type = [Global].App.GetAPITypeForInterface(GetType(IAwardNomineeCondition))
            Dim mi As System.Reflection.MethodInfo
            ' FlattenHierarchy with Static and Public also finds a public shared
            ' PropertyDescriptors declared on a base class of the item type.
            mi = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                                         System.Reflection.BindingFlags.Public Or _
                                         System.Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such shared method, the default component model descriptors
            ' for its public properties are used.
            If mi Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' The found method is shared, so it is invoked with no target instance and no
                ' arguments, and its result is cast to a descriptor collection.
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace
