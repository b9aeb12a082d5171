' Holds a list of fund raising event budget templates and describes how each one maps to the
' FND_EVENT_BUDGET_TEMPLATE table. InitializeClass records the list and item interfaces and
' resolves their concrete types through App, and InitializeSchema builds the column, validation
' and relationship metadata. The typed Item, Add, AddNew, CreateNew and Remove members wrap
' BusinessObjectCollection calls with IFundRaisingEventBudgetTemplate casts. Fill narrows loading
' to one template id through the shared Filter before calling the base Fill. The schema declares
' an owned list of template details joined on FundRaisingEventBudgetTemplateId, and
' PropertyDescriptors forwards to the item type's own descriptor function when it has one.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CALNENIXServices
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of Fund Raising Event Budget Template objects")>
    Public Class FundRaisingEventBudgetTemplates
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventBudgetTemplates

        Sub New()
            MyBase.New()
        End Sub
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Sub New(info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' InitializeSchema reads _ListInterface.FullName, so it depends on this method having set
        ''' _ListInterface first. The item interface and type set here are also what the casts in
        ''' Item, AddNew and CreateNew rely on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A Name that is already non-empty is kept; only an empty one is replaced with the
            ' default.
            If Name.Length = 0 Then Name = "FundRaisingEventBudgetTemplates"
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingEventBudgetTemplates)
            ' The concrete list and item types come from App's interface mapping, so they can
            ' differ from this class and from any type named in this file.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingEventBudgetTemplate)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        <BindingBrowsable(False)>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventBudgetTemplate
            Get
                ' An out-of-range index returns Nothing and does not throw, so callers must check
                ' the result. For example, with three items, indexes 0 to 2 return templates while
                ' -1 or 3 return Nothing. And evaluates both comparisons, which does no harm here
                ' because neither one has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IFundRaisingEventBudgetTemplate)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(FundRaisingEventBudgetTemplateId As Long) Implements IFundRaisingEventBudgetTemplates.Fill
            ' Resetting first clears conditions left from earlier loads, so they are not combined
            ' with this one. The id is added as text, so Fill(42) filters
            ' FundRaisingEventBudgetTemplateId on "42" before the parameterless Fill runs.
            Me.Filter.Reset()
            Me.Filter.Add("FundRaisingEventBudgetTemplateId", CStr(FundRaisingEventBudgetTemplateId))
            Me.Fill()
        End Sub

        Public Overloads Function Add(Item As IFundRaisingEventBudgetTemplate) As Int32 Implements IFundRaisingEventBudgetTemplates.Add
            MyBase.Add(Item)
            ' Count - 1 is the new item's index when the base Add appends at the end. For example,
            ' adding to a list of 2 items reports 2.
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As IFundRaisingEventBudgetTemplate Implements IFundRaisingEventBudgetTemplates.AddNew
            ' DirectCast requires the base result to implement IFundRaisingEventBudgetTemplate; an
            ' item of any other type throws InvalidCastException here.
            Return DirectCast(MyBase.AddNew, IFundRaisingEventBudgetTemplate)
        End Function

        Public Function CreateNew() As IFundRaisingEventBudgetTemplate Implements IFundRaisingEventBudgetTemplates.CreateNew
            ' The item is built through BaseCreateNew, not the base AddNew. This method then sets
            ' IsNewObjectFlag itself before returning the item as IFundRaisingEventBudgetTemplate.
            Dim Item As IBusinessObject = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, IFundRaisingEventBudgetTemplate)
        End Function

        Public Overloads Sub Remove(Item As IFundRaisingEventBudgetTemplate) Implements IFundRaisingEventBudgetTemplates.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema for this collection: a table object, one property info per
        ''' column (each naming the API property, its column and its limits), and the detail
        ''' relationship. The schema is registered in Schemas only at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Fund Raising Event Budget Template"
            Schema.TableName = "FND_EVENT_BUDGET_TEMPLATE"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' The template key is auto-numbered with the number generated up front, sits at key
            ' position 1, is required, and is limited to 0 through 999999999999 as a BIGINT.
            Dim TemplateIdInfo As New LongValuePropertyInfo
            With TemplateIdInfo
                .Name = "FundRaisingEventBudgetTemplateId"
                .ColumnName = "FND_EVENT_BUDGET_TEMPLATE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Budget Templete Id"
                .Description = "Budget Template Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "BIGINT"
            End With
            Schema.Add(TemplateIdInfo)

            Dim TemplateDescriptionInfo As New StringValuePropertyInfo
            With TemplateDescriptionInfo
                .Name = "TemplateDescription"
                .ColumnName = "TEMPLATE_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Template Description"
                .Description = "Templete Description"
                .IsValueType = True
                ' Descriptions are capped at 255 characters and are offered in advanced search,
                ' but they are not required.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "LONG_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(TemplateDescriptionInfo)

            Dim ActiveFlagInfo As New BooleanValuePropertyInfo
            With ActiveFlagInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True 'Comparison semantic
                ' A new template is active unless another value is set.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ActiveFlagInfo)

            Dim AddedByInfo As New StringValuePropertyInfo
            With AddedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True 'Comparison semantic
                ' AddedBy is required, upper-cased and at most 20 characters. ChangedBy below has
                ' the same length and case rules but is not required, and the same split applies
                ' between AddedOn and ChangedOn.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByInfo)

            Dim AddedOnInfo As New DateValuePropertyInfo
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True 'Comparison semantic
                .IsRequired = True
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnInfo)

            Dim ChangedByInfo As New StringValuePropertyInfo
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True 'Comparison semantic
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByInfo)

            Dim ChangedOnInfo As New DateValuePropertyInfo
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True 'Comparison semantic
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnInfo)

            Dim ConcurrencyIdInfo As New LongValuePropertyInfo
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True 'Comparison semantic
                ' ConcurrencyId is required and bounded like the template key, but unlike the key
                ' it is not marked auto-numbered or as part of the key.
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdInfo)

            Dim OrganizationIdInfo As New StringValuePropertyInfo
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True 'Comparison semantic
                ' Organization and organization unit ids are each required, upper-cased and
                ' limited to 8 characters.
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationIdInfo)

            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True 'Comparison semantic
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitIdInfo)

            Dim TemplateCodeInfo As New CodePropertyInfo
            ' The template type is a required, searchable code property of type AppCode. Its Type
            ' and Subsystem values, BUDGET_TEMPLATE and FND, are attached as CodeParameter
            ' entries, each with False as the third argument.
            With TemplateCodeInfo
                .Name = "TemplateCode"
                .ColumnName = "TEMPLATE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Template Type"
                .Description = "Template Type"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Friend
                .Parameters.Add(New CodeParameter("Type", "BUDGET_TEMPLATE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            Schema.Add(TemplateCodeInfo)

            Dim DetailsInfo As New ListPropertyInfo
            ' The details are declared as a collection of IFundRaisingEventBudgetTemplateDetails
            ' with no ColumnName and IsValueType False. The relationship pair joins this
            ' template's FundRaisingEventBudgetTemplateId to the detail property of the same name,
            ' and the OwnedBy type marks the details as belonging to the template.
            With DetailsInfo
                .Name = "EventBudgetTemplateDetails"
                .Type = GetType(IFundRaisingEventBudgetTemplateDetails)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = "Budget Template Detail Info"
                .Description = "Budget Template Detail Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventBudgetTemplateDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingEventBudgetTemplateId", "FundRaisingEventBudgetTemplateId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.OwnedBy
                .AccessModifier = AccessModifiers.Friend
            End With
            Schema.Add(DetailsInfo)

            ' Registers the completed schema, with all its property infos, in the collection's
            ' Schemas.
            Schemas.Add(Schema)

        End Sub

        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Binding code gets the item's descriptors from the collection through this lookup. It
            ' looks on the mapped item type for a public shared PropertyDescriptors method,
            ' including inherited ones through FlattenHierarchy.
            Dim oType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventBudgetTemplate))
            Dim PropertyDesciptorsMI As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If PropertyDesciptorsMI Is Nothing Then
                ' When no such method exists, TypeDescriptor.GetProperties returns the type's
                ' descriptors without the attribute filter or name order that a
                ' PropertyDescriptors method would apply.
                Return TypeDescriptor.GetProperties(oType)
            Else
                ' The method is invoked with no instance and no arguments, so it must be shared
                ' and take no parameters, as the detail class's PropertyDescriptors does.
                Return DirectCast(PropertyDesciptorsMI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function


    End Class

End Namespace
