Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' A collection of FundRaisingTeam objects.
''' </summary>
<Serializable(), Description("A collection of FundRaisingTeam objects."), ListBindable(True), Bindable(True)>
Public Class FundRaisingTeams
    Inherits BusinessObjectCollection
    Implements IFundRaisingTeams

#Region "CONSTRUCTORS"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingTeams"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingTeams"/> class.
    ''' </summary>
    ''' <param name="OrgId">The org id.</param>
    ''' <param name="OrgUnitId">The org unit id.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingTeams"/> class.
    ''' </summary>
    ''' <param name="Name">The name.</param>
    ''' <param name="ParentObject">The parent object.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingTeams"/> class.
    ''' </summary>
    ''' <param name="info">The info.</param>
    ''' <param name="context">The context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization constructor, required because the class is marked Serializable.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name already set, for instance through the Name and ParentObject constructor, is kept.
        ' Only an empty name gets the default.
        If Me.Name.Length = 0 Then
            Me.Name = "FundRaisingTeams"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(IFundRaisingTeams)
        ' The list and item types come from App through their interfaces. The concrete classes
        ' therefore depend on what App maps, not on this file.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IFundRaisingTeam)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region

#Region "METHODS"

    ''' <summary>
    ''' Gets the item.
    ''' </summary>
    ''' <param name="nIndex">Index of the n.</param>
    ''' <returns>
    ''' IFundRaisingTeam.
    ''' </returns>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingTeam
        Get
            ' Uses And rather than AndAlso, so both comparisons always run. An index outside 0 to
            ' Count - 1, negative ones included, returns Nothing instead of throwing, so callers
            ' must check the result.
            If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), IFundRaisingTeam)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fills the specified organization identifier.
    ''' </summary>
    ''' <param name="OrganizationId">The organization identifier.</param>
    ''' <param name="OrganizationUnitId">The organization unit identifier.</param>
    ''' <param name="Team">The team.</param>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Team As String)
        ' Clearing first stops filter entries from an earlier Fill from combining with these
        ' three. The criteria follow the key order OrganizationId, OrganizationUnitId, Team.
        Me.Filter.Reset()
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Me.Filter.Add("Team", Team)
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds the specified item.
    ''' </summary>
    ''' <param name="Item">The item.</param>
    ''' <returns>
    ''' Int32.
    ''' </returns>
    Public Overloads Function Add(ByVal Item As IFundRaisingTeam) As Int32
        MyBase.Add(Item)
        ' The returned position is Count - 1. It is the new item's index only while the base Add
        ' appends to the end of the list.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds the new.
    ''' </summary>
    ''' <returns>IFundRaisingTeam.</returns>
    Public Overloads Function AddNew() As IFundRaisingTeam
        Return DirectCast(MyBase.AddNew(), IFundRaisingTeam)
    End Function

    ''' <summary>
    ''' Creates the new.
    ''' </summary>
    ''' <returns>IFundRaisingTeam.</returns>
    Public Overloads Function CreateNew() As IFundRaisingTeam
        Dim child As IBusinessObject
        child = MyBase.BaseCreateNew()
        ' The object is flagged as new before the caller gets it, so it is handled as an unsaved
        ' record and not as one read from FND_TEAM.
        child.IsNewObjectFlag = True
        Return DirectCast(child, IFundRaisingTeam)
    End Function

    ''' <summary>
    ''' Removes the specified item.
    ''' </summary>
    ''' <param name="Item">The item.</param>
    Public Sub Remove(ByVal Item As IFundRaisingTeam)
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "SCHEMA"

    Protected Overrides Sub InitializeSchema()

        Dim schemaTable As ISchema

        ' Let's create the schema table, which will hold the property metadata.
        schemaTable = New Schema
        ' Set the schema table name to the business object name
        schemaTable.Name = _ListInterface.FullName
        schemaTable.ItemCaption = "FundRaising Team"
        ' All ColumnName values below are columns of FND_TEAM.
        schemaTable.TableName = "FND_TEAM"
        schemaTable.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Now we'll add definitions for each property.
        Dim propInfo As StringValuePropertyInfo
        Dim boolPropInfo As BooleanValuePropertyInfo
        Dim codePropInfo As CodePropertyInfo
        Dim propInfoADateTime As DateValuePropertyInfo

        propInfo = New StringValuePropertyInfo()
        With propInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"    ' This is the database column name where this property's value is stored
            .Type = GetType(String) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Organization" ' This is the default control caption
            .Description = "This value property displays the organization ID." ' This is the user help text
            .IsValueType = True
            .IsRequired = True
            ' Key columns can be set on a new record but are read-only on update, so a team is
            ' never re-keyed in place.
            .IsReadOnly.OnUpdate = True
            ' Key positions 1 to 3 (OrganizationId, OrganizationUnitId, Team) form the composite
            ' key. Changing the order or a number changes how records are identified.
            .KeyPosition = 1 ' This is the KEY position
            .MaxLength = 8
            ' Values are trimmed and upper-cased, so " north " is stored as "NORTH".
            .Capitalization = CapitalizationRuleEnum.ToTrimmedUpper
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "ORG"
        End With
        schemaTable.Add(propInfo)

        propInfo = New StringValuePropertyInfo()
        With propInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"    ' This is the database column name where this property's value is stored
            .Type = GetType(String) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Org Unit" ' This is the default control caption
            .Description = "This value property displays the Org Unit ID." ' This is the user help text
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2 ' This is the KEY position
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.ToTrimmedUpper
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "ORG"
        End With
        schemaTable.Add(propInfo)

        propInfo = New StringValuePropertyInfo()
        With propInfo
            .Name = "Team"
            .ColumnName = "TEAM"    ' This is the database column name where this property's value is stored
            .Type = GetType(String) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Team" ' This is the default control caption
            .Description = "This value property displays the team." ' This is the user help text
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3 ' This is the KEY position
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.ToTrimmedUpper
            ' Accepts 1 to 24 word characters (letters, digits, underscore), matching MaxLength.
            ' For example, NORTH_1 passes, while NORTH-1 and "NORTH 1" fail.
            .ValidationExpression = "^([\w]{1,24})$"
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "TEAM_CODE"
            .IsAvailableforAdvancedSearch = True
        End With
        schemaTable.Add(propInfo)

        propInfo = New StringValuePropertyInfo()
        With propInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"    ' This is the database column name where this property's value is stored
            .Type = GetType(String) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Description" ' This is the default control caption
            .Description = "This value property displays the description." ' This is the user help text
            .IsValueType = True
            ' Description is required but has no capitalization rule, so its case is kept as
            ' entered.
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        schemaTable.Add(propInfo)

        boolPropInfo = New BooleanValuePropertyInfo()
        With boolPropInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"    ' This is the database column name where this property's value is stored
            .Type = GetType(Boolean) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Active" ' This is the default control caption
            .Description = "This value property allows for the setting of the Active flag." ' This is the user help text
            .IsValueType = True
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "YES_NO"
        End With
        schemaTable.Add(boolPropInfo)

        propInfoADateTime = New DateValuePropertyInfo()
        With propInfoADateTime
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"    ' This is the database column name where this property's value is stored
            .Type = GetType(Date) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Begin Date" ' This is the default control caption
            .Description = "This value property displays the begin date." ' This is the user help text
            .IsValueType = True
            ' App.ServerDateTime is read once, when InitializeSchema runs. Every later default
            ' takes the server date from that moment, not from when a record is created.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "datetime"
        End With
        schemaTable.Add(propInfoADateTime)

        propInfoADateTime = New DateValuePropertyInfo()
        With propInfoADateTime
            .Name = "EndDate"
            .ColumnName = "END_DATE"    ' This is the database column name where this property's value is stored
            .Type = GetType(Date) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "End Date" ' This is the default control caption
            .Description = "This value property displays the end date." ' This is the user help text
            .IsValueType = True
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "datetime"
        End With
        schemaTable.Add(propInfoADateTime)

        propInfo = New StringValuePropertyInfo()
        With propInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"    ' This is the database column name where this property's value is stored
            .Type = GetType(String) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Added by" ' This is the default control caption
            .Description = "This value property displays the name of the person who added the record." ' This is the user help text
            .IsValueType = True
            ' AddedBy is required, while ChangedBy below is not.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToTrimmedUpper
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "USER_ID"
        End With
        schemaTable.Add(propInfo)

        propInfoADateTime = New DateValuePropertyInfo()
        With propInfoADateTime
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"    ' This is the database column name where this property's value is stored
            .Type = GetType(Date) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Added on" ' This is the default control caption
            .Description = "This value property displays the date the record was added." ' This is the user help text
            .IsValueType = True
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "datetime"
        End With
        schemaTable.Add(propInfoADateTime)

        propInfo = New StringValuePropertyInfo()
        With propInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"    ' This is the database column name where this property's value is stored
            .Type = GetType(String) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Modified by" ' This is the default control caption
            .Description = "This value property displays the name of the person who last modified the record." ' This is the user help text
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToTrimmedUpper
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "USER_ID"
        End With
        schemaTable.Add(propInfo)

        propInfoADateTime = New DateValuePropertyInfo()
        With propInfoADateTime
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"    ' This is the database column name where this property's value is stored
            .Type = GetType(Date) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Modified on" ' This is the default control caption
            .Description = "This value property displays the date the record was last modified." ' This is the user help text
            .IsValueType = True
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "datetime"
        End With
        schemaTable.Add(propInfoADateTime)

        Dim longPropInfo As LongValuePropertyInfo

        longPropInfo = New LongValuePropertyInfo()
        With longPropInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"    ' This is the database column name where this property's value is stored
            .Type = GetType(Long) ' This is the underlying data type for the property value
            .PropertyType = Enumerations.PropertyTypeEnum.DataValue ' This property is a database column property
            .Caption = "Concurrency ID" ' This is the default control caption
            .Description = "This value property displays the concurrency ID." ' This is the user help text
            .IsValueType = True
            .MinValue = 0
            ' Allows 0 to 999,999,999,999 (twelve digits), which fits within Long.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Global
            .TypeRef = "CONCURRENCY_ID"
        End With
        schemaTable.Add(longPropInfo)

        codePropInfo = New CodePropertyInfo()
        With codePropInfo
            .Name = "TeamClassCode"
            .ColumnName = "TEAM_CLASS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue    ' CODE Value Type
            ' For a code property, Type is AppCode and the code list comes from the Parameters
            ' below, not from a .NET type.
            .Type = GetType(AppCode)  ' With a CODE, this is the <Namespace.CodeType>
            .Caption = "Team Class" ' This is the default control caption
            .Description = "This code property displays the Team Class code." ' This is the user help text
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.Global
            ' The Subsystem and Type parameters together pick which code list, FND / TEAM_CLASS,
            ' supplies the allowed Team Class values.
            .Parameters.Add(New CodeParameter("Subsystem", "FND"))
            .Parameters.Add(New CodeParameter("Type", "TEAM_CLASS"))
        End With
        schemaTable.Add(codePropInfo)

        Dim listPropInfo As ListPropertyInfo

        'Property FundRasingCredits As IFundRaisingCredits
        listPropInfo = New ListPropertyInfo()
        With listPropInfo
            ' Properties are looked up by this string, so the spelling FundRasingCredits must stay
            ' as written to keep bindings working.
            .Name = "FundRasingCredits"
            .Type = GetType(IFundRaisingCredits)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays the team's fundraising credits."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingCredits)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0 ' This property has no upper limit
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            ' The credits side names its column SolicitorTeam, not Team. The pair must keep that
            ' target name or the credits will not link.
            .Relationship.Add(New RelationshipPair("Team", "SolicitorTeam"))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.Global

        End With
        schemaTable.Add(listPropInfo)

        'Property Solicitors As IFundRaisingCustomerSolicitorTeams
        listPropInfo = New ListPropertyInfo()
        With listPropInfo
            .Name = "Solicitors"
            .Type = GetType(IFundRaisingCustomerSolicitorTeams)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Solicitors"
            .Description = "This list property displays the solicitors."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingCustomerSolicitorTeams)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0 ' This property has no upper limit
            ' Unlike the credits pairs, these pass True and ValuePropogationFlags.InitOnly. Keep
            ' them the same as the CurrentSolicitors pairs below.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.InitOnly))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.InitOnly))
            .Relationship.Add(New RelationshipPair("Team", "Team", True, ValuePropogationFlags.InitOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Global

        End With
        schemaTable.Add(listPropInfo)

        'Property CurrentSolicitors As IFundRaisingCustomerSolicitorTeams
        listPropInfo = New ListPropertyInfo()
        With listPropInfo
            ' Uses the same target type and key pairs as Solicitors. Nothing in this schema makes
            ' the two lists differ.
            .Name = "CurrentSolicitors"
            .Type = GetType(IFundRaisingCustomerSolicitorTeams)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Current Solicitors"
            .Description = "This list property displays the team's current solicitor's"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingCustomerSolicitorTeams)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0 ' This property has no upper limit
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.InitOnly))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.InitOnly))
            .Relationship.Add(New RelationshipPair("Team", "Team", True, ValuePropogationFlags.InitOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
            .AccessModifier = AccessModifiers.Global
        End With
        schemaTable.Add(listPropInfo)


        ' The schema is registered only after every property has been added, so the whole set is
        ' complete once it is visible through Schemas.
        Me.Schemas.Add(schemaTable)
    End Sub
#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Property Descriptors
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' This shared function returns a collection of PropertyDescriptor objects.
    ''' These object can be used to create controls or set control properites.
    ''' </remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim getDefaultMethod As MethodInfo
        Dim apiType As Type

        apiType = App.GetAPITypeForInterface(GetType(IFundRaisingTeam))
        ' FlattenHierarchy also finds a public shared PropertyDescriptors declared on a base type
        ' of the item type.
        getDefaultMethod = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' If the item type has no such method, falls back to the standard descriptors reflected
        ' from the type.
        If getDefaultMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(apiType)
        End If
        ' The target is Nothing because the method is shared, and it takes no arguments.
        Return DirectCast(getDefaultMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
#End Region

End Class

End Namespace
