' Provides a typed, data-bindable collection of fund raising household recognition records on top
' of BusinessObjectCollection, exposing items through the IFundRaisingHouseholdRecognition
' interface. InitializeClass sets the collection name, namespace, and the list and item
' interface/type pairs. InitializeSchema then builds one schema, named from the list interface,
' that maps properties to columns of FND_HH_RECOGNITION, adds three code lookups and three
' one-to-one links to campaign, fund and recognition structure collections, and registers it in
' Schemas. The typed Item, Add, AddNew, CreateNew and Remove members delegate to the base
' collection and cast its results to the item interface. PropertyDescriptors exposes the item
' type's descriptors for binding.
Option Strict Off
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Namespace FundRaisingInfo
''' <summary>
''' Serializable pairs with the SerializationInfo/StreamingContext constructor below, and Bindable
''' and ListBindable let designers and list controls bind to the collection.
''' </summary>
<Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Fund Raising Household Recognition objects")> _
<System.ComponentModel.ListBindable(True)> _
Public Class FundRaisingHouseholdRecognitions
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions

#Region " Constructors / Intializers "

    ''' <summary>
    ''' Every constructor forwards its arguments unchanged to BusinessObjectCollection and adds no
    ''' setup of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit to the base; the schema below stores them in
    ''' ORG_ID and ORG_UNIT_ID and joins related records on them.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a named collection owned by a parent business object; a name given here is kept by
    ''' InitializeClass because it only assigns a default when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Matches the constructor signature .NET serialization calls for ISerializable types, so
    ''' removing it would break deserializing this Serializable class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Fills in class-level metadata; InitializeSchema reads _ListInterface.FullName, so this must
    ''' run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Keeps any name already assigned and supplies the class default only when the name is
        ' empty.
        If Me.Name.Length = 0 Then
            Me.Name = "FundRaisingHouseholdRecognitions"
        End If

        CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions)
        ' Each type lookup depends on the interface field set just before it, so each interface
        ' assignment must come before its GetAPITypeForInterface call.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " IFundRaisingHouseholdRecognitions Declarations "
    ''' <summary>
    ''' Shadows the base Item with a typed version that returns Nothing for an out-of-range index
    ''' instead of passing it on, for example index 3 or -1 on a three-item list.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions.Item
        Get
            ' Uses the non-short-circuit And, which is harmless here because both comparisons only
            ' read integers.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws InvalidCastException if the stored item does not implement the
                ' item interface.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Function Fill "
    ''' <summary>
    ''' Fill(Id) clears the filter so earlier conditions cannot narrow this load, filters on the key
    ''' property name declared in the schema, then runs the parameterless Fill with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(FundRaisingHouseholdRecognitionId As Long)
        ' Add the parameter you need to the filter, clear it first
        Filter.Reset()
        ' The Long id is sent as text through CStr, for example 42 becomes "42".
        Filter.Add("FundRaisingHouseholdRecognitionId", CStr(FundRaisingHouseholdRecognitionId))

        ' Call Fill()
        Fill()
    End Sub

#End Region

#Region " Public Function Add "
    ''' <summary>
    ''' Adds through the base collection and reports an index derived from Count.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition) As Integer _
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions.Add
        MyBase.Add(Item)
        ' Count - 1 after the add is the new item's position only when the base appends to the
        ' end; on an empty collection it returns 0.
        Return Count - 1
    End Function

#End Region

#Region " Public Function AddNew "
    ''' <summary>
    ''' Typed wrapper over the base AddNew, casting its result to the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition _
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions.AddNew
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition)
    End Function

#End Region

#Region " Public Function CreateNew "
    ''' <summary>
    ''' Obtains an object from BaseCreateNew, sets its IsNewObjectFlag to True, then returns it
    ''' through the item interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition _
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions.CreateNew
        Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
        ' The flag is set on the IBusinessObject reference before the cast, so callers receive the
        ' object already marked new.
        Obj.IsNewObjectFlag = True
        Return DirectCast(Obj, CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition)
    End Function
#End Region

#Region " Public Sub Remove "
    ''' <summary>
    ''' Typed wrapper that hands the item straight to the base Remove.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition) _
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " InitializeSchema "
    ''' <summary>
    ''' Builds the only schema this collection registers: value columns first, then code lookups,
    ''' then related collections, and finally adds it to Schemas. Every property here uses
    ''' ReadOnlyAccess.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema
        Dim objLongPropertyInfo As LongValuePropertyInfo
        Dim objStringPropertyInfo As StringValuePropertyInfo
        Dim objDecimalPropertyInfo As DecimalValuePropertyInfo
        Dim objDatePropertyInfo As DateValuePropertyInfo
        Dim objCodePropertyInfo As CodePropertyInfo
        Dim objListPropertyInfo As ListPropertyInfo
        Schema = New Schema()
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Fund Raising Household Recognition"
        Schema.TableName = "FND_HH_RECOGNITION"
        ' UsePrimarySearchGroup is assigned the string "False", not a Boolean.
        Schema.UsePrimarySearchGroup = "False"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Let's add the properties that define this object 
        objLongPropertyInfo = New LongValuePropertyInfo
        ' The sole key column (KeyPosition 1), auto-numbered with the number generated upfront,
        ' ranging from 0 to 999999999999; its Name is the filter key Fill(Id) uses.
        With objLongPropertyInfo
            .Name = "FundRaisingHouseholdRecognitionId"
            .ColumnName = "FND_HH_RECOGNITION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Recognition ID"
            .Description = "Fund Raising Household Recognition Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(objLongPropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        ' Organization and unit are required, at most 8 characters, uppercased, and are the first
        ' two join keys in every relationship and code parameter list below.
        With objStringPropertyInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Organization"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "ORG"
        End With
        Schema.Add(objStringPropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Org Unit"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "ORG"
        End With
        Schema.Add(objStringPropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        ' MaxLength comes from the runtime CustomerIDLength parameter through CInt, so the allowed
        ' length follows configuration; values are uppercased and padded on the left with "0" and
        ' no prefix.
        With objStringPropertyInfo
            .Name = "CustomerHouseholdId"
            .ColumnName = "CUS_HOUSEHOLD_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Household Id"
            .Description = "Customer Household Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(objStringPropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            ' Campaign and Fund are optional 24-character codes; each also serves as the third
            ' join key of the matching CampaignInfo or FundInfo relationship.
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Campaign"
            .Description = "Campaign"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "CAMPAIGN_CODE"
        End With
        Schema.Add(objStringPropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Fund"
            .Description = "Fund"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "FUND_CODE"
        End With
        Schema.Add(objStringPropertyInfo)

        objDecimalPropertyInfo = New DecimalValuePropertyInfo
        With objDecimalPropertyInfo
            ' Optional decimal capped at 9999999999999.99, that is 13 integer digits and 2
            ' decimals; no MinValue is set.
            .Name = "DonationAmount"
            .ColumnName = "DONATION_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Donation Amount"
            .Description = "Donation Amount"
            .IsValueType = True
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(objDecimalPropertyInfo)

        objDatePropertyInfo = New DateValuePropertyInfo
        With objDatePropertyInfo
            ' Required award date with no default, unlike AddedOn.
            .Name = "AwardDate"
            .ColumnName = "AWARD_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Award Date"
            .Description = "Award Date"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(objDatePropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            ' AddedBy/AddedOn are required audit fields on ADDOPER/ADDDATE, while
            ' ChangedBy/ChangedOn on MODOPER/MODDATE are optional.
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "USER_ID"
        End With
        Schema.Add(objStringPropertyInfo)

        objDatePropertyInfo = New DateValuePropertyInfo
        With objDatePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today.Date is evaluated once, when this method runs, so the default is the
            ' date on which the schema was built rather than the date of each new record.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(objDatePropertyInfo)

        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Modified by"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "USER_ID"
        End With
        Schema.Add(objStringPropertyInfo)

        objDatePropertyInfo = New DateValuePropertyInfo
        With objDatePropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Modified on"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "datetime"
        End With
        Schema.Add(objDatePropertyInfo)

        objLongPropertyInfo = New LongValuePropertyInfo
        With objLongPropertyInfo
            ' Defaults to 0 and shares the 0 to 999999999999 range of the key column.
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(objLongPropertyInfo)

        objCodePropertyInfo = New CodePropertyInfo
        With objCodePropertyInfo
            ' Code lookup of type FndRecognitionStructure whose parameters pass the row's ORG_ID
            ' and ORG_UNIT_ID, so its valid codes vary by organization and unit.
            .Name = "RecognitionStructure"
            .ColumnName = "RECOGNITION_STRUCTURE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(FndRecognitionStructure)
            .Caption = "Recognition Structure"
            .Description = "Recognition Structure"
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
        End With
        Schema.Add(objCodePropertyInfo)

        objCodePropertyInfo = New CodePropertyInfo
        With objCodePropertyInfo
            ' Customer type lookup of type AppCode with a single parameter, "Type" set to
            ' "CUSTOMER_TYPE" and flagged False, unlike the column-named parameters of the other
            ' two lookups.
            .Name = "CustomerTypeCode"
            .ColumnName = "CUSTOMER_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(AppCode)
            .Caption = "Customer Type"
            .Description = "Customer Type"
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .Parameters.Add(New CodeParameter("Type", "CUSTOMER_TYPE", False))
        End With
        Schema.Add(objCodePropertyInfo)

        objCodePropertyInfo = New CodePropertyInfo
        With objCodePropertyInfo
            ' Adds RECOGNITION_STRUCTURE as a third parameter, the same column
            ' RecognitionStructure maps to, so the valid levels depend on the structure value as
            ' well as organization and unit.
            .Name = "RecognitionLevelCode"
            .ColumnName = "RECOGNITION_LEVEL_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(FndRecognitionLevel)
            .Caption = "Recognition Level"
            .Description = "Recognition Level"
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            .Parameters.Add(New CodeParameter("RECOGNITION_STRUCTURE", "RECOGNITION_STRUCTURE", True))
        End With
        Schema.Add(objCodePropertyInfo)

        objListPropertyInfo = New ListPropertyInfo
        With objListPropertyInfo
            ' CampaignInfo has no ColumnName; it links one-to-one to an IFundRaisingCampaigns
            ' collection by organization, unit and Campaign, and MinOccurs 0 with MaxOccurs 1
            ' allows zero or one match.
            .Name = "CampaignInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Campaign Information"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.Default))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.ReadOnlyAccess
        End With
        Schema.Add(objListPropertyInfo)

        objListPropertyInfo = New ListPropertyInfo
        With objListPropertyInfo
            ' Same pattern as CampaignInfo, matching IFundRaisingFunds on organization, unit and
            ' Fund.
            .Name = "FundInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Fund Information"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.Default))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.ReadOnlyAccess
        End With
        Schema.Add(objListPropertyInfo)

        objListPropertyInfo = New ListPropertyInfo
        With objListPropertyInfo
            ' Same pattern again, joining on RecognitionStructure, the property that also drives
            ' the two recognition code lookups above.
            .Name = "RecognitionStructureInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = "Recognition Structure Information"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Default))
            .Relationship.Add(New RelationshipPair("RecognitionStructure", "RecognitionStructure", True, ValuePropogationFlags.Default))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.ReadOnlyAccess
        End With
        Schema.Add(objListPropertyInfo)

        ' Let's save the Schema object into the Schema collection
        Schemas.Add(Schema)
    End Sub

#End Region

#Region " PropertyDescriptors "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Property Descriptor
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Resolves the item type (not the collection type) because binding needs descriptors for
        ' the items.
        Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition))
        ' Looks for a public static PropertyDescriptors method, including inherited statics
        ' through FlattenHierarchy; GetMethod throws AmbiguousMatchException if the type has more
        ' than one overload of that name.
        Dim sm As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If sm Is Nothing Then
            ' Without such a method, falls back to the standard reflection-based descriptors of
            ' the item type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invokes with Nothing as target and arguments because the method is static and
            ' parameterless; the result must be a PropertyDescriptorCollection or DirectCast
            ' throws.
            Return DirectCast(sm.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region
End Class
End Namespace
