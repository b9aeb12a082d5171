' Holds a typed collection of fund raising moves plan template records on top of
' BusinessObjectCollection. InitializeClass fixes the collection's name, namespace, and list and
' item interfaces, and resolves the concrete types through [Global].App.GetAPITypeForInterface.
' InitializeSchema describes how each item maps onto the FND_MOVES_PLAN_TEMPLATE table, including
' its key, audit and concurrency columns and two child list relationships. Fill by id rewrites the
' shared Filter and then runs the base load. The Add, AddNew, CreateNew and Remove wrappers pass
' through to the base and expose items as IFundRaisingMovesPlanTemplate.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.Enumerations
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below so the collection can
    ''' round-trip through .NET serialization, and ListBindable and Bindable advertise it to
    ''' component model data binding.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Description("A collection of Fund Raising Moves Plan Template objects")> _
    <Bindable(True)> _
Public Class FundRaisingMovesPlanTemplates
    Inherits BusinessObjectCollection
    Implements IFundRaisingMovesPlanTemplates

    ''' <summary>
    ''' Sets up nothing of its own; all state comes from the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub 'New

    ''' <summary>
    ''' Passes the organization and organization unit pair straight to the base, which keeps it for
    ''' the collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub 'New

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object, for use as a child
    ''' list of that parent.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub 'New

    ''' <summary>
    ''' Deserialization constructor that the serialization framework calls; the base restores the
    ''' stored state from info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub 'New

    Protected Overrides Sub InitializeClass()
        ' Only defaults the name when it is empty, so a non-empty name that is already set, such
        ' as one passed through the Name and ParentObject constructor, is kept.
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingMovesPlanTemplates"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        ' Only the list and item interfaces are fixed here; the concrete classes are looked up
        ' from the application registry at run time, so whatever type is registered for each
        ' interface is the one used.
        Me._ListInterface = GetType(API.FundRaisingInfo.IFundRaisingMovesPlanTemplates)
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingMovesPlanTemplate)
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub 'InitializeClass

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingMovesPlanTemplate
        Get
            ' Out-of-range indexes, including negative ones, return Nothing instead of throwing;
            ' with three items, index 3 gives Nothing. Both comparisons are always evaluated
            ' because And does not short-circuit, which is harmless here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IFundRaisingMovesPlanTemplate)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the templates whose id equals the given value by replacing the current filter and
    ''' running the normal fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingMovesPlanTemplateId As Decimal) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplates.Fill

        ' Clearing first stops criteria from an earlier fill from being combined with the id
        ' criterion.
        Me.Filter.Reset()
        ' The filter takes the value as text, so an id of 42D is stored as the string "42".
        Me.Filter.Add("FundRaisingMovesPlanTemplateId", CStr(FundRaisingMovesPlanTemplateId))

        ' The call without arguments binds to the base Fill overload, which loads rows using the
        ' Filter that was just set.
        Me.Fill()

    End Sub

    ''' <summary>
    ''' Assumes the base appends the item at the end, so the returned index is Count minus one after
    ''' the add; on an empty collection the first add returns 0.
    ''' </summary>
    Public Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingMovesPlanTemplate) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns the item the base AddNew produces, typed as the template interface.
    ''' </summary>
    Public Function AddNew() As API.FundRaisingInfo.IFundRaisingMovesPlanTemplate
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Shadows the base CreateNew so callers get the template interface rather than the base return
    ''' type.
    ''' </summary>
    Public Shadows Function CreateNew() As API.FundRaisingInfo.IFundRaisingMovesPlanTemplate
        Dim impl As IBusinessObject

        impl = MyBase.BaseCreateNew()

        ' The new object flag is set before the object is returned, so callers receive an item
        ' already marked as new.
        impl.IsNewObjectFlag = True

        Return impl
    End Function 'CreateNew

    ''' <summary>
    ''' Removal is handled entirely by the base collection.
    ''' </summary>
    Public Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingMovesPlanTemplate)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds a single schema named after the list interface and mapped to the template table. Each
    ''' property info below links a property name to a column and carries its type, caption,
    ''' required flag, length or range limits, capitalization and type reference. The schema is
    ''' registered only once every property has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim spiActiveFlag As API.Core.BooleanValuePropertyInfo
        Dim spiAddedBy As API.Core.StringValuePropertyInfo
        Dim spiAddedOn As API.Core.DateValuePropertyInfo
        Dim spiCampaign As API.Core.StringValuePropertyInfo
        Dim spiChangedBy As API.Core.StringValuePropertyInfo
        Dim spiChangedOn As API.Core.DateValuePropertyInfo
        Dim spiConcurrencyId As API.Core.LongValuePropertyInfo
        Dim spiFund As API.Core.StringValuePropertyInfo
        Dim spiFundRaisingMovesPlanTemplateId As API.Core.DecimalValuePropertyInfo
        Dim spiMovesPlanType As API.Core.CodePropertyInfo
        Dim spiMovesPlanTypeTemplateName As API.Core.StringValuePropertyInfo
        Dim spiOrganizationId As API.Core.StringValuePropertyInfo
        Dim spiOrganizationUnitId As API.Core.StringValuePropertyInfo
        Dim schema As API.Core.ISchema
        Dim spiPlanTypeInfo As API.Core.ListPropertyInfo
        Dim spiTasks As API.Core.ListPropertyInfo

        schema = New API.Core.Schema
        schema.Name = Me._ListInterface.FullName
        schema.ItemCaption = "Fund Raising Moves Plan Template"
        schema.TableName = "FND_MOVES_PLAN_TEMPLATE"
        ' Marks the mapped database object as a table.
        schema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        ' dec:1 FundRaisingMovesPlanTemplateId Plan Template Id
        spiFundRaisingMovesPlanTemplateId = New API.Core.DecimalValuePropertyInfo()
        ' Single-part key at position 1. Its value is auto-numbered and generated before insert,
        ' required, fixed after insert, and limited to 0 through 999999999999, which is twelve
        ' digits. Fill by id filters on this same property name.
        With spiFundRaisingMovesPlanTemplateId
            .Name = "FundRaisingMovesPlanTemplateId"
            .ColumnName = "FND_MOVES_PLAN_TEMPLATE_ID"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Plan Template Id"
            .Description = "Fund Raising Moves Plan Template Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999D
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(spiFundRaisingMovesPlanTemplateId)


        ' str:8 OrganizationId Organization Id
        spiOrganizationId = New API.Core.StringValuePropertyInfo()
        ' Organization and organization unit are both required, hold at most 8 characters and are
        ' uppercased, and they share the ORG type reference.
        With spiOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        schema.Add(spiOrganizationId)

        ' str:8 OrganizationUnitId Organization Unit Id
        spiOrganizationUnitId = New API.Core.StringValuePropertyInfo()
        With spiOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        schema.Add(spiOrganizationUnitId)

        ' str:50 MovesPlanTypeTemplateName Template Name
        spiMovesPlanTypeTemplateName = New API.Core.StringValuePropertyInfo()
        ' The template name is optional, holds at most 50 characters with no capitalization rule,
        ' and is the only property here offered to advanced search.
        With spiMovesPlanTypeTemplateName
            .Name = "MovesPlanTypeTemplateName"
            .ColumnName = "MOVES_PLAN_TYPE_TEMPLATE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Template Name"
            .Description = "Moves Plan Type Template Name"
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "MEDIUM_DESCRIPTION"
            .IsAvailableforAdvancedSearch = True
        End With
        schema.Add(spiMovesPlanTypeTemplateName)

        ' str:24 Fund Fund
        spiFund = New API.Core.StringValuePropertyInfo()
        ' Fund and Campaign are optional 24 character uppercase codes that differ only in column
        ' and type reference.
        With spiFund
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund"
            .Description = "Fund"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "FUND_CODE"
        End With
        schema.Add(spiFund)


        ' str:24 Campaign Campaign
        spiCampaign = New API.Core.StringValuePropertyInfo()
        With spiCampaign
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Campaign"
            .Description = "Campaign"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CAMPAIGN_CODE"
        End With
        schema.Add(spiCampaign)

        ' bool ActiveFlag Active
        spiActiveFlag = New API.Core.BooleanValuePropertyInfo()
        ' Boolean active indicator with the YES_NO type reference and no required flag.
        With spiActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "Active Flag"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        schema.Add(spiActiveFlag)

        ' date AddedOn Added On
        spiAddedOn = New API.Core.DateValuePropertyInfo()
        ' The added-on date and added-by user are required, but the changed-on and changed-by pair
        ' below is optional; added-by and changed-by are uppercased and capped at 20 characters.
        With spiAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        schema.Add(spiAddedOn)

        ' str:20 AddedBy Added By
        spiAddedBy = New API.Core.StringValuePropertyInfo()
        With spiAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        schema.Add(spiAddedBy)

        ' date ChangedOn Changed On
        spiChangedOn = New API.Core.DateValuePropertyInfo()
        With spiChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        schema.Add(spiChangedOn)

        ' str:20 ChangedBy Changed By
        spiChangedBy = New API.Core.StringValuePropertyInfo()
        With spiChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        schema.Add(spiChangedBy)

        ' long ConcurrencyId Concurrency Id
        spiConcurrencyId = New API.Core.LongValuePropertyInfo()
        ' The required concurrency value is a Long limited to a symmetric range of plus or minus
        ' 999999999999.
        With spiConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(spiConcurrencyId)

        ' cod MovesPlanType Moves Plan Type
        spiMovesPlanType = New API.Core.CodePropertyInfo()
        ' Declared as a code property whose type is the MovesPlanType code class rather than a
        ' primitive, so it has no length, range or type reference settings; it is required.
        With spiMovesPlanType
            .Name = "MovesPlanType"
            .ColumnName = "MOVES_PLAN_TYPE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(API.Core.MovesPlanType)
            .Caption = "Moves Plan Type"
            .Description = ""
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        schema.Add(spiMovesPlanType)

        ' c11 Tasks Tasks
        spiTasks = New API.Core.ListPropertyInfo()
        ' Composition child list of task templates. A MaxOccurs of 0 goes with the one-to-one or
        ' many note. The relationship pair joins on FundRaisingMovesPlanTemplateId on both sides,
        ' and SetOnAdd propagates the parent's id into that field when a task is added.
        With spiTasks
            .Name = "Tasks"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates)
            .PropertyType = PropertyTypeEnum.ChildListProperty
            .Caption = "Tasks"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplates)
            .Relationship.MinOccurs = 0 'One-to-one or many
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New API.Core.RelationshipPair("FundRaisingMovesPlanTemplateId", "FundRaisingMovesPlanTemplateId", True, ValuePropogationFlags.SetOnAdd))
            .Relationship.RelationshipType = RelationshipTypeEnum.Composition
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        schema.Add(spiTasks)

        ' lot PlanTypeInfo Plan Type Info
        spiPlanTypeInfo = New API.Core.ListPropertyInfo()
        ' Association to the plan type collection, joined through MovesPlanType on both sides.
        ' MaxOccurs 1 limits it to at most one related plan type, while the property type is the
        ' single item interface and not the collection interface.
        With spiPlanTypeInfo
            .Name = "PlanTypeInfo"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingMovesPlanType)
            .PropertyType = PropertyTypeEnum.ChildListProperty
            .Caption = "Plan Type Info"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingMovesPlanTypes)
            .Relationship.MinOccurs = 0 'One-to-one only
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New API.Core.RelationshipPair("MovesPlanType", "MovesPlanType", True, ValuePropogationFlags.SetOnAdd))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        schema.Add(spiPlanTypeInfo)


        ' Registers the completed schema with the collection's schema list.
        Me.Schemas.Add(schema)
    End Sub 'InitializeSchema

    ''' <summary>
    ''' Gives the property descriptors of the item type without needing an instance. It looks up the
    ''' concrete item class registered for the template interface and prefers that class's own
    ''' descriptor method when one exists.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim APIType As Type
        Dim pi As System.Reflection.MethodInfo

        APIType = [Global].App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingMovesPlanTemplate))
        ' FlattenHierarchy together with Static and Public also matches a public shared
        ' PropertyDescriptors method inherited from a base class of the item type.
        pi = APIType.GetMethod("PropertyDescriptors", _
                System.Reflection.BindingFlags.FlattenHierarchy _
                Or System.Reflection.BindingFlags.Static _
                Or System.Reflection.BindingFlags.Public)

        ' When the item type has no such method, the standard component model descriptors of that
        ' type are used instead.
        If pi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            ' The method is shared, so it is invoked with no target and no arguments, and its
            ' result is cast to a descriptor collection.
            Return CType(pi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class 'FundRaisingMovesPlanTemplates
End Namespace
