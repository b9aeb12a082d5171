' Defines a typed, data-bindable collection of recognition-structure business objects on top of
' BusinessObjectCollection. InitializeClass resolves the concrete list and item types from their
' interfaces through Global.App, and InitializeSchema describes how each item maps onto the
' FND_RECOGNITION_STRUCTURE table. That mapping uses a three-part key (organization, org unit,
' recognition structure), and three child lists inherit the key from the parent. Fill narrows the
' shared Filter to those key values before loading, while Add, AddNew, CreateNew and Remove pass
' work to the base class and cast the results to the item interface. The shared
' PropertyDescriptors method gets binding metadata from the item type at runtime.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' Serializable goes with the SerializationInfo constructor below, and ListBindable and Bindable
''' mark the collection as a data-binding source for designers and UI controls.
''' </summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DescriptionAttribute("A collection of FundRaisingRecognitionStructure objects."),  _
 Global.System.ComponentModel.ListBindable(true),  _
 Global.System.ComponentModel.Bindable(true)>  _
Public Class FundRaisingRecognitionStructures
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures

    ''' <summary>
    ''' Each constructor passes its arguments unchanged to the base class, and this class keeps no
    ''' fields of its own beyond what the base holds.
    ''' </summary>
    Public Sub New()
        MyBase.new
    End Sub

    ''' <summary>
    ''' Passes the organization and org-unit identifiers to the base constructor. This class does
    ''' not read them directly.
    ''' </summary>
    Public Sub New(ByVal OrgId as string, ByVal OrgUnitId as string)
           MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' InitializeClass replaces Name only when it is empty, so a non-empty name that is already set
    ''' when InitializeClass runs is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor used with the Serializable attribute; the base class restores
    ''' the collection's state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
           MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' Sets the collection's identity and the interface/type pairs it works with. InitializeSchema
    ''' reads _ListInterface.FullName, so it depends on this method having filled _ListInterface
    ''' first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A default name is used only when none was supplied, so a name given through the
        ' Name/ParentObject constructor is not overwritten.
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingRecognitionStructures"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
        ' The concrete list and item classes come from the App lookup by interface, not from
        ' direct references here, so swapping the implementation registered for an interface
        ' changes what this collection creates.
        Me._ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
        Me._ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#Region "IFundRaisingRecognitionStructures"

    ''' <summary>
    ''' The default indexer returns Nothing for an out-of-range index and does not throw. With 3
    ''' items, indexes 0 to 2 return items, while -1 or 3 return Nothing, so callers must check the
    ''' result.
    ''' </summary>
    Default ReadOnly Property Item(ByVal nIndex as Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
        Get

            If  nIndex >=0 And  nIndex < Items.Count Then
                Return CType(Items(nIndex),CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
            Else

            Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Filter.Reset clears any earlier criteria so they cannot further narrow this load. The three
    ''' key columns are then added as conditions, and the parameterless Fill loads the rows that
    ''' match. For example, Fill("ORG1", "UNIT1", "GOLD") filters on all three key properties at
    ''' once.
    ''' </summary>
    Public Overloads Overridable Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal RecognitionStructure As String) Implements API.FundRaisingInfo.IFundRaisingRecognitionStructures.Fill
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("RecognitionStructure", RecognitionStructure)
        Fill()

    End Sub


    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the new item's index when the base appends to
    ''' the end. Adding to a list of 4 items returns 4.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)  As Integer Implements  CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    ''' <summary>
    ''' The base AddNew result is cast to the item interface, and CType throws InvalidCastException
    ''' if the base returns an object that does not implement it.
    ''' </summary>
    Public Overloads Function AddNew()   As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures.AddNew
        Return CType(MyBase.AddNew,CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
    End Function

    ''' <summary>
    ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag before returning it, so it is
    ''' marked as new, unlike rows read in by Fill.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures.CreateNew
        Dim obj as CALNENIX.API.Core.IBusinessObject =  MyBase.BaseCreateNew
         obj.IsNewObjectFlag = True
        Return CType(obj,CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
    End Function

    ''' <summary>
    ''' Removal is done entirely by the base collection. Nothing extra is done here for the item's
    ''' child lists.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures.Remove
        MyBase.Remove(Item)

    End Sub

#End Region

    ''' <summary>
    ''' Builds the single Schema that maps item properties to table columns and registers it in
    ''' Schemas. KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and
    ''' RecognitionStructure form the composite key. Each of these three is required and read-only
    ''' on update, so a saved row's key cannot be edited.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema
        Schema = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface, which ties it to the type set in
        ' InitializeClass.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "FundRaising Recognition Structure"
        Schema.TableName = "FND_RECOGNITION_STRUCTURE"
        Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        Dim OrganizationIdInfo As New Core.StringValuePropertyInfo
        With OrganizationIdInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' First part of the composite key; the child-list relationships below also match on
            ' this property.
            .KeyPosition = 1
            .MaxLength = 8
            ' Uppercase capitalization applies to the organization code, whose length is limited
            ' to 8 characters.
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationIdInfo)

        Dim OrganizationUnitIdInfo As New Core.StringValuePropertyInfo
        With OrganizationUnitIdInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' Second key part, with the same length, capitalization and read-only rules as
            ' OrganizationId.
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationUnitIdInfo)

        Dim DescriptionInfo As New Core.StringValuePropertyInfo
        With DescriptionInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            ' Description is required but is not part of the key, so unlike the key fields it can
            ' still change on update.
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(DescriptionInfo)

        Dim LifetimeFlagInfo As New Core.BooleanValuePropertyInfo
        With LifetimeFlagInfo
            .Name = "LifetimeFlag"
            .ColumnName = "LIFETIME_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Lifetime"
            .Description = "This value property allows for the setting of the Lifetime flag."
            .IsValueType = True
            ' Lifetime defaults to False, so a new structure is not marked lifetime unless it is
            ' set.
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(LifetimeFlagInfo)

        Dim AlwaysProcessFlagInfo As New Core.BooleanValuePropertyInfo
        With AlwaysProcessFlagInfo
            .Name = "AlwaysProcessFlag"
            .ColumnName = "ALWAYS_PROCESS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Always Process"
            .Description = "This value property allows for the setting of the Always Process flag."
            .IsValueType = True
            ' Always Process also defaults to False.
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(AlwaysProcessFlagInfo)

        Dim QualifyingMonthsInfo As New Core.IntegerValuePropertyInfo
        With QualifyingMonthsInfo
            .Name = "QualifyingMonths"
            .ColumnName = "QUALIFYING_MONTHS"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Qualifying Months"
            .Description = "This value property displays the qualifying months."
            .IsValueType = True
            ' A new structure starts at 12 qualifying months, which lies inside the allowed range
            ' of 0 to 99.
            .DefaultValue = 12
            .MinValue = 0
            .MaxValue = 99
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        Schema.Add(QualifyingMonthsInfo)

        Dim ActiveFlagInfo As New Core.BooleanValuePropertyInfo
        With ActiveFlagInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' ActiveFlag is the only flag that defaults to True, so new structures start out
            ' active.
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(ActiveFlagInfo)

        Dim AddedByInfo As New Core.StringValuePropertyInfo
        With AddedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is required, while ChangedBy below is not, so a record can be valid with no
            ' modifier recorded.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByInfo)

        Dim AddedOnInfo As New Core.DateValuePropertyInfo
        With AddedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            ' AddedOn has no IsRequired setting, unlike AddedBy.
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnInfo)

        Dim ChangedByInfo As New Core.StringValuePropertyInfo
        With ChangedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            ' ChangedBy keeps the same 20-character uppercase rule as AddedBy but has no required
            ' check.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByInfo)

        Dim ChangedOnInfo As New Core.DateValuePropertyInfo
        With ChangedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnInfo)

        Dim ConcurrencyIdInfo As New Core.LongValuePropertyInfo
        With ConcurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            ' The upper bound 999999999999 is larger than Integer can hold, which is why this
            ' property uses Long and LongValuePropertyInfo.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdInfo)

        Dim RecognitionStructureInfo As New Core.StringValuePropertyInfo
        With RecognitionStructureInfo
            .Name = "RecognitionStructure"
            .ColumnName = "RECOGNITION_STRUCTURE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Recognition Structure"
            .Description = "This value property displays the recognition structure."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' Third and last key part; together with the two organization fields it identifies one
            ' recognition structure.
            .KeyPosition = 3
            .MaxLength = 24
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ' The pattern accepts 1 to 24 word characters (letters, digits, underscore) and
            ' nothing else, matching MaxLength 24. "GOLD_2" passes, while "GOLD LEVEL" fails
            ' because of the space, and an empty value fails because at least one character is
            ' needed.
            .ValidationExpression = "^([\w]{1,24})$"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CODE_CODE"
        End With
        Schema.Add(RecognitionStructureInfo)

        ' Campaigns is a list property with no column of its own; it is linked to the target
        ' collection through the relationship pairs instead.
        Dim CampaignsInfo As New Core.ListPropertyInfo
        With CampaignsInfo
            .Name = "Campaigns"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the campaigns."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each pair matches a parent key property with the child property of the same name,
            ' and FromParent sends the parent's value down to the child. All three key parts are
            ' paired, so children follow the full composite key.
            .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, ValuePropogationFlags.FromParent))
            ' The relationship is an Association, the same type used for Funds and Levels below.
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(CampaignsInfo)

        ' Funds uses the same three key pairs and FromParent propagation as Campaigns, but targets
        ' the fund collection interface.
        Dim FundsInfo As New Core.ListPropertyInfo
        With FundsInfo
            .Name = "Funds"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the funds."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, ValuePropogationFlags.FromParent))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(FundsInfo)

        ' Levels links recognition levels to their structure with the same full-key relationship,
        ' so a level's organization, org unit and structure come from this parent.
        Dim LevelsInfo As New Core.ListPropertyInfo
        With LevelsInfo
            .Name = "Levels"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the levels."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParent))
            .Relationship.Add(New Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, ValuePropogationFlags.FromParent))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(LevelsInfo)

        ' The finished schema is only registered here, after every property and relationship has
        ' been added to it.
        Schemas.Add(Schema)

    End Sub

    ''' <summary>Returns the property descriptors for this class, allowing the UI to access
    ''' property metadata at runtime.</summary>
    ''' <remarks>
    ''' Looks up the PropertyDescriptors factory method of the item type through late binding at runtime.
    ''' </remarks>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        ' The method is Shared and Shadows, so it hides any base-class PropertyDescriptors and
        ' needs no collection instance.
        Dim t As Type
        Dim m As Reflection.MethodInfo

        ' Late bind to the item type's PropertyDescriptors factory method
        t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure))
        ' Combining Static with FlattenHierarchy also finds a public shared PropertyDescriptors
        ' declared on a base class of the item type, not only on the item type itself.
        m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' Without such a method, the descriptors come from ComponentModel's standard reflection
        ' over the item type's public properties.
        If m Is Nothing Then
            ' No factory method found, use the type descriptor
            Return ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' The method is static and takes no arguments, so Invoke gets Nothing as the target
            ' and Nothing as the argument list, and the result is cast to
            ' PropertyDescriptorCollection.
            Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function


End Class
End Namespace
