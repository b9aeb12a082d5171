' Defines a typed collection of membership goal business objects and the schema that maps them
' onto the BIS_MEMBERSHIP_GOAL table. InitializeClass sets the collection name and namespace, and
' resolves the concrete list and item types from their interfaces through
' [Global].App.GetAPITypeForInterface. InitializeSchema reads _ListInterface, so InitializeClass
' must have run before it. InitializeSchema then declares every column, the five key positions and
' a reference to a dimension category, and registers the schema in Schemas. The Fill overload
' turns the five key values into filter entries before loading, and Add, Remove, AddNew and
' CreateNew cast between the item interface and IBusinessObject around the base collection's
' members.
Imports CALNENIX.API.Core

#If CONFIG <> "Production" Then
Imports System.ComponentModel
Imports System.Reflection
#End If

Imports System.Runtime.Serialization

Namespace BusinessIntelligenceSystemInfo

''' <summary>
''' The class is marked serializable, which is why it also has the
''' SerializationInfo/StreamingContext constructor below; the binding attributes let list-aware
''' designers and controls treat it as a bindable list.
''' </summary>
<global.System.Serializable(), 
Description("A collection of Business Intelligence System Membership Goal objects"),
System.ComponentModel.ListBindable(True),
System.ComponentModel.Bindable(True)>
Public Class BusinessIntelligenceMembershipGoals
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoals

#Region " Constructors "


    ''' <summary>
    ''' Every constructor only forwards to the matching base constructor; none of them sets fields
    ''' here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the organization and unit identifiers unchanged to the base constructor; no check is
    ''' made on them in this class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A Name given here is kept by InitializeClass, which only substitutes the default collection
    ''' name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that pairs with the Serializable attribute, so a serialized
    ''' collection can be rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Sets the collection's identity and resolves its concrete types. The list and item types come
    ''' from the application's interface-to-type lookup rather than being named directly, so the
    ''' collection builds whatever class is registered for the item interface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced, so a name passed to the Name/ParentObject constructor
        ' survives initialization.
        If Name.Length = 0 Then Name = "BusinessIntelligenceMembershipGoals"
        CALNENIXNamespace = Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo
        _ListInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoals)
        ' _ListInterface must be assigned before this lookup, and InitializeSchema later uses its
        ' FullName as the schema name.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal)
        ' _ItemType is the concrete class resolved for a single membership goal; the same lookup
        ' is repeated in PropertyDescriptors.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows the base indexer to return the typed item interface. An index outside the list
    ''' yields Nothing instead of raising an error: with 3 items, indexes 0 to 2 return items, while
    ''' 3 or -1 return Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal
        Get
            ' Both bounds are tested against Items.Count; And evaluates both sides, which is
            ' harmless here since neither side has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then 
                Return CType(MyBase.Item(nIndex), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal)
            End If
            Return Nothing
        End Get
    End Property
 
    ''' <summary>
    ''' Loads the goals matching one full key: the five arguments correspond to key positions 1 to 5
    ''' in the schema (organization, unit, member group, Level1, category key). The filter is
    ''' rebuilt from scratch and the parameterless Fill then performs the load using it.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MemberGroup As String, ByVal Level1 As String, ByVal CategoryKey As Long)
        ' Reset clears earlier entries so a previous Fill's criteria do not combine with the new
        ' ones.
        Filter.Reset()
        Filter.Add("OrganizationId",OrganizationId)
        Filter.Add("OrganizationUnitId",OrganizationUnitId)
        Filter.Add("MemberGroup",MemberGroup)
        Filter.Add("Level1",Level1)
        ' The filter takes strings, so the numeric key is converted: CategoryKey 42 becomes "42".
        Filter.Add("CategoryKey", CStr(CategoryKey))

        Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base collection and reports the new item's index as Count - 1, which holds
    ''' when the base appends at the end: adding to an empty collection returns 0, to a collection
    ''' of 4 returns 4.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal) As Integer Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoals.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns the base AddNew result cast to the item interface; the cast fails if the registered
    ''' item type does not implement that interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoals.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before returning it cast to
    ''' the item interface; nothing in this method itself calls Add.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoals.CreateNew
        Dim obj As CALNENIX.API.Core.IBusinessObject 
        obj = BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal)
    End Function

    ''' <summary>
    ''' Casts the typed item to IBusinessObject so the base Remove receives the type it works with.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal) Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoals.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub
                
    ''' <summary>
    ''' Builds the single schema for this collection: table name, object type, then one
    ''' property-info object per column added in order, plus one reference property, and finally
    ''' registers it in Schemas. Key positions are set per property, not by the order in which
    ''' properties are added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
    
        Dim obj As ISchema
    	obj = new Schema()
    	' NOTE: Be sure to rerun GenerateFacadeObjects after changing the schema definition
        obj.Name = _ListInterface.FullName
        obj.ItemCaption = "Business Intelligence System Membership Goal"

        ' The schema is bound to a database table (DatabaseObjectType Table) named here.
        obj.TableName = "BIS_MEMBERSHIP_GOAL"
        obj.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' First key part: required, at most 8 characters, stored uppercase, and flagged read-only
        ' on update so it is set when a row is created.
        Dim PropOrgId As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropOrgId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            ' Each key property carries this OnUpdate read-only flag alongside its KeyPosition.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"

        End With
        obj.Add(PropOrgId)

    
        ' Second key part, with the same length, case and update rules as OrganizationId and the
        ' same ORG type reference.
        Dim PropOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"

        End With
        obj.Add(PropOrganizationUnitId)

        ' Slightly different from Status Code.  Making Level1 a key in addition 
        Dim PropLevel1 as new CALNENIX.API.Core.StringValuePropertyInfo
        ' Level1 takes key position 4, allows up to 12 characters, has no capitalization rule
        ' unlike the organization keys, and is offered in advanced search.
        With PropLevel1
            .Name = "Level1"
            .ColumnName = "LEVEL1"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Level1"
            .Description = "Level1"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 4
            .MaxLength = 12
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "MBR_LEVEL"
            .IsAvailableforAdvancedSearch = True
        End With
        obj.Add(PropLevel1) 

        ' Key position 5, limited to 0 through 999999999999. The DimCategoryInfo relationship at
        ' the end of the schema matches on this property.
        Dim PropCategoryKey As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropCategoryKey
            .Name = "CategoryKey"
            .ColumnName = "CATEGORY_KEY"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Category Key"
            .Description = "Category Key"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 5
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
        End With
        obj.Add(PropCategoryKey)    

        ' Yearly goal held in its own column, optional, 0 through 9999999999. Nothing in this
        ' schema computes it from the twelve monthly columns.
        Dim PropYearGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropYearGoalValue
            .Name = "YearGoalValue"
            .ColumnName = "YEAR_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Year Value"
            .Description = "Year Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropYearGoalValue)    

        ' The twelve monthly goal columns, January through December, share one shape: optional
        ' Long, 0 through 9999999999, QUANTITY type reference. Changing the limit means changing
        ' all twelve blocks.
        Dim PropJanGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropJanGoalValue
            .Name = "JanGoalValue"
            .ColumnName = "JAN_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Jan Value"
            .Description = "Jan Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropJanGoalValue)    

       
        ' February goal; same settings as the other monthly columns.
        Dim PropFebGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropFebGoalValue
            .Name = "FebGoalValue"
            .ColumnName = "FEB_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Feb Value"
            .Description = "Feb Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropFebGoalValue)    

       
        ' March goal; same settings as the other monthly columns.
        Dim PropMarGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropMarGoalValue
            .Name = "MarGoalValue"
            .ColumnName = "MAR_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Mar Value"
            .Description = "Mar Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropMarGoalValue)    

       
        ' April goal; same settings as the other monthly columns.
        Dim PropAprGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropAprGoalValue
            .Name = "AprGoalValue"
            .ColumnName = "APR_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Apr Value"
            .Description = "Apr Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropAprGoalValue)    

        ' May goal; same settings as the other monthly columns.
        Dim PropMayGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropMayGoalValue
            .Name = "MayGoalValue"
            .ColumnName = "MAY_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "May Value"
            .Description = "May Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropMayGoalValue)    

        ' June goal; same settings as the other monthly columns.
        Dim PropJunGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropJunGoalValue
            .Name = "JunGoalValue"
            .ColumnName = "JUN_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Jun Value"
            .Description = "Jun Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropJunGoalValue)    

        ' July goal; same settings as the other monthly columns.
        Dim PropJulGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropJulGoalValue
            .Name = "JulGoalValue"
            .ColumnName = "JUL_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Jul Value"
            .Description = "Jul Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropJulGoalValue)    

        ' August goal; same settings as the other monthly columns.
        Dim PropAugGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropAugGoalValue
            .Name = "AugGoalValue"
            .ColumnName = "AUG_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Aug Value"
            .Description = "Aug Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropAugGoalValue)    

        ' September goal; same settings as the other monthly columns.
        Dim PropSepGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropSepGoalValue
            .Name = "SepGoalValue"
            .ColumnName = "SEP_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sep Value"
            .Description = "Sep Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropSepGoalValue)    

        ' October goal; same settings as the other monthly columns.
        Dim PropOctGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropOctGoalValue
            .Name = "OctGoalValue"
            .ColumnName = "OCT_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Oct Value"
            .Description = "Oct Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropOctGoalValue)    

        ' November goal; same settings as the other monthly columns.
        Dim PropNovGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropNovGoalValue
            .Name = "NovGoalValue"
            .ColumnName = "NOV_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nov Value"
            .Description = "Nov Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropNovGoalValue)    

        ' December goal, the last of the twelve monthly columns.
        Dim PropDecGoalValue As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropDecGoalValue
            .Name = "DecGoalValue"
            .ColumnName = "DEC_GOAL_VALUE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Dec Value"
            .Description = "Dec Goal Value"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropDecGoalValue)    

        ' Low range threshold limited to 0 through 100 with a default of 50; it shares the
        ' QUANTITY type reference with the goal values.
        Dim PropGoalLowRange As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropGoalLowRange
            .Name = "GoalLowRange"
            .ColumnName = "GOAL_LOW_RANGE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Low Range"
            .Description = "Goal Low Range"
            .IsValueType = True
            .DefaultValue = 50
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropGoalLowRange)    

        ' Medium range threshold, also 0 through 100, defaulting to 75. The low and medium ranges
        ' are separate columns, and the schema links them only through their shared bounds.
        Dim PropGoalMediumRange As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropGoalMediumRange
            .Name = "GoalMediumRange"
            .ColumnName = "GOAL_MEDIUM_RANGE"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Medium Range"
            .Description = "Goal Medium Range"
            .IsValueType = True
            .DefaultValue = 75
            .MinValue = 0
            .MaxValue = 100
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "QUANTITY"
        End With
        obj.Add(PropGoalMediumRange)    

        ' Creation audit: the user id is required, at most 20 characters and uppercase, as is
        ' AddedOn below; the change columns that follow are optional.
        Dim PropAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
        End With
        obj.Add(PropAddedBy)    

        ' Required creation timestamp, typed as Date.
        Dim PropAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        obj.Add(PropAddedOn)    

        ' Same rules as AddedBy except that it is not required, so a row that was never changed
        ' can leave it empty.
        Dim PropChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
        End With
        obj.Add(PropChangedBy)    

        ' Optional change timestamp, the counterpart of AddedOn.
        Dim PropChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
        End With
        obj.Add(PropChangedOn)    

        ' Required, defaults to 0 and ranges 0 through 999999999999; it has its own CONCURRENCY_ID
        ' type reference.
        Dim PropConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
        End With
        obj.Add(PropConcurrencyId)        

        ' Member group is a code property typed as MemberGroupLookup rather than a plain string,
        ' and holds key position 3 even though it is declared after the audit columns.
        Dim PropMemberGroup As New CALNENIX.API.Core.CodePropertyInfo
        With PropMemberGroup
            .Name = "MemberGroup"
            .ColumnName = "MEMBER_GROUP"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            ' The lookup type set here is what marks this as a code value instead of free text.
            .Type = GetType(CALNENIX.API.Core.MemberGroupLookup) 
            .Caption = "Member Group"
            .Description = "Member Group"
            .KeyPosition = 3
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        obj.Add(PropMemberGroup)        

        ' Reference to the dimension category: no column name is given because it is not stored in
        ' this table. It links to at most one IBusinessIntelligenceDimCategory (MinOccurs 0,
        ' MaxOccurs 1), matched by CategoryKey on both sides.
        Dim PropDimCategory As New CALNENIX.API.Core.ListPropertyInfo
        With PropDimCategory
            .Name = "DimCategoryInfo"
            .Type = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
            .PropertyType = Enumerations.PropertyTypeEnum.ReferenceProperty
            .Caption = "Dim Category Info"
            .Description = "Dim Category Info"
            .IsValueType = False
            ' The target collection interface identifies which collection supplies the referenced
            ' category.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Key Pair 1
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CategoryKey", "CategoryKey", True, Enumerations.ValuePropogationFlags.UponLoad))			
            ' Marked as a filled relationship; the key pair above passes CategoryKey with the
            ' UponLoad propagation flag.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.FilledRelationship
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        obj.Add(PropDimCategory)

        ' Registering the schema is the final step; every property added before this point is part
        ' of it.
        Schemas.Add(obj)
         
    End Sub        
    
    
#If CONFIG <> "Production" Then
    ' Property Descriptors are only needed at design time
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Design-time helper: resolves the concrete item type, then uses that type's own public
        ' static PropertyDescriptors method when one exists, or otherwise falls back to the
        ' descriptors TypeDescriptor reports for the type.
        Dim _Type As Type
        Dim getListMethod As MethodInfo

        _Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal))
        ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on a
        ' base class of the item type as well.
        getListMethod = _Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If getListMethod Is Nothing Then
            ' Fallback when no such method exists: the standard component-model property list for
            ' the resolved type.
            Return TypeDescriptor.GetProperties(_Type)
        Else
            ' Invoked with no target and no arguments because the method is static and called
            ' without parameters; its result is cast to PropertyDescriptorCollection.
            Return CType(getListMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If


    End Function
#End If

End Class
End Namespace
