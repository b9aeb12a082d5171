' Defines a bindable, serializable collection of award program sponsor records, each tying an
' award sponsor id and an award id to a sponsoring customer, an optional contact customer and an
' amount. InitializeClass records which list and item interfaces the collection serves and
' resolves their concrete types through APP. InitializeSchema describes the AWD_PROGRAM_SPONSOR
' table column by column, plus two owned links to customer collections. Fill(AwardSponsorId)
' replaces any existing filter with that single id before filling. The typed indexer, Add, AddNew,
' CreateNew and Remove narrow base-class members to IAwardProgramSponsor, and the shared
' PropertyDescriptors gets property metadata from the concrete item type.
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace AwardInfo

''' <summary>
'''A collection of Award Program Sponsor objects
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Award Program Sponsor objects")> _
Public Class AwardProgramSponsors
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardProgramSponsors

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit by passing both ids to the
    ''' base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection hangs under a parent business object; the given name is kept
    ''' because InitializeClass only assigns a default name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor matching the standard .NET serialization signature; it adds no
    ''' state of its own and hands the stored data to the base.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                   ByVal context As Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Sets the identity the base collection works from: the list and item interfaces, and the
    ''' concrete types APP maps them to, so the sponsor class actually created is whichever type APP
    ''' resolves for IAwardProgramSponsor.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Falls back to the default name only when none was supplied, so a name passed to the
        ' (Name, ParentObject) constructor is not overwritten.
        If Me.Name.Length = 0 Then Me.Name = "AwardProgramSponsors"
        Me.CALNENIXNamespace = NamespaceEnum.AwardInfo
        Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramSponsors)
        Me._ListType = APP.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramSponsor)
        Me._ItemType = APP.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed indexer over the base items that returns Nothing instead of throwing for an
    ''' out-of-range index; with 3 items, indexes 0 to 2 return sponsors while -1 or 3 return
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramSponsor
        Get
            ' Both comparisons are evaluated because And does not short-circuit, which is harmless
            ' here since neither has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardProgramSponsor)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the sponsor rows for one award sponsor id by rebuilding the filter and then calling
    ''' the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AwardSponsorId As Long)
        ' Resetting first keeps criteria from an earlier Fill or caller-built filter from being
        ' combined with this one, so the result depends only on the id passed in.
        Me.Filter.Reset()
        ' The filter takes the id as text, so a value such as 42 is added as "42" against the
        ' AwardSponsorId property.
        Me.Filter.Add("AwardSponsorId", CStr(AwardSponsorId))
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 read after the base add, which is the last position; a collection holding
    ''' 2 items before the call returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramSponsor) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Delegates creation to the base AddNew and only casts the result to the sponsor interface.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramSponsor
        Return CType(MyBase.AddNew(), CALNENIX.API.AwardInfo.IAwardProgramSponsor)
    End Function

    ''' <summary>
    ''' Builds a sponsor through BaseCreateNew and marks it as new; this method does not call Add
    ''' itself, so callers that want the object in the list must add it.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramSponsor
        Dim obj As IBusinessObject

        obj = Me.BaseCreateNew()
        ' Flags the object as new so later processing can tell it apart from a row that was
        ' loaded.
        obj.IsNewObjectFlag = True

        Return CType(obj, CALNENIX.API.AwardInfo.IAwardProgramSponsor)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramSponsor)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema that maps each sponsor property to its column, type, limits and
    ''' capitalization, and declares the links to customer records; it ends by registering the
    ''' schema in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objDateValuePropertyInfo As DateValuePropertyInfo
        Dim objDecimalPropertyInfo As DecimalValuePropertyInfo
        Dim objLongValuePropertyInfo As LongValuePropertyInfo
        Dim objStringValuePropertyInfo As StringValuePropertyInfo
        Dim objIntegerPropertyInfo As IntegerValuePropertyInfo

        Dim objSchema As ISchema = New Schema()

        ' The schema is named after the full name of the list interface set in InitializeClass, so
        ' InitializeClass has to run before this method.
        objSchema.Name = Me._ListInterface.FullName
        objSchema.ItemCaption = "Award Program Sponsor"
        objSchema.TableName = "AWD_PROGRAM_SPONSOR"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        'Create the schema for each property in the collection
        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "OrganizationId",
            .ColumnName = "ORG_ID",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Organization Id",
            .Description = "This value property displays the name of the organization.",
            .IsValueType = True,
            .IsRequired = True,
            .MaxLength = 8,
            .Capitalization = CapitalizationRuleEnum.Uppercase,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "ORG"
        }
        ' Organization and organization unit ids are both required, limited to 8 characters and
        ' uppercased.
        objSchema.Add(objStringValuePropertyInfo)

        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "OrganizationUnitId",
            .ColumnName = "ORG_UNIT_ID",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Organization Unit Id",
            .Description = "This value property displays the Organization Unit.",
            .IsValueType = True,
            .IsRequired = True,
            .MaxLength = 8,
            .Capitalization = CapitalizationRuleEnum.Uppercase,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "ORG"
        }
        objSchema.Add(objStringValuePropertyInfo)

        objLongValuePropertyInfo = New LongValuePropertyInfo With
        {
            .Name = "AwardSponsorId",
            .ColumnName = "AWARD_SPONSOR_ID",
            .Type = GetType(Long),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Award Sponsor Id",
            .Description = "This value property displays the Award Sponsor Id.",
            .IsValueType = True,
            .IsAutoNumbered = True,
            .IsNumberGeneratedUpfront = True,
            .IsRequired = True,
            .KeyPosition = 1,
            .MinValue = 0,
            .MaxValue = 999999999999,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "NUMERIC_ID"
        }
        ' AwardSponsorId is key position 1 and is auto-numbered with the number generated upfront;
        ' its range of 0 to 999999999999 allows up to 12 digits and no negative ids.
        objSchema.Add(objLongValuePropertyInfo)

        objLongValuePropertyInfo = New LongValuePropertyInfo With
        {
            .Name = "AwardId",
            .ColumnName = "AWARD_ID",
            .Type = GetType(Long),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Award Id",
            .Description = "This value property displays the Award Id.",
            .IsValueType = True,
            .IsRequired = True,
            .MinValue = -999999999999,
            .MaxValue = 999999999999,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "NUMERIC_ID"
        }
        ' AwardId is required but, unlike AwardSponsorId, is not a key and accepts negative values
        ' down to -999999999999.
        objSchema.Add(objLongValuePropertyInfo)

        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "MasterCustomerId",
            .ColumnName = "MASTER_CUSTOMER_ID",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Master Customer Id",
            .Description = "This value property displays the Sponsor Customer ID.",
            .IsValueType = True,
            .IsRequired = True,
            .MaxLength = APP.ApplicationRuntimeParameters.CustomerIDLength,
            .Capitalization = CapitalizationRuleEnum.Uppercase,
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft,
            .PaddingCharacter = "0"c,
            .PaddingPrefix = String.Empty,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "CUSTOMER_ID"
        }
        ' The sponsor customer id length comes from the runtime CustomerIDLength parameter rather
        ' than a fixed number, and the settings describe uppercase text left-padded with the
        ' character 0 and no prefix.
        objSchema.Add(objStringValuePropertyInfo)

        objIntegerPropertyInfo = New IntegerValuePropertyInfo With
        {
            .Name = "SubCustomerId",
            .ColumnName = "SUB_CUSTOMER_ID",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Sub Customer Id",
            .Description = "This value property displays the Sponsor Sub Customer Id.",
            .IsValueType = True,
            .IsRequired = True,
            .DefaultValue = 0,
            .MinValue = -999,
            .MaxValue = 999,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "SUB_SEQUENCE"
        }
        ' SubCustomerId defaults to 0 and is limited to -999 to 999; together with
        ' MasterCustomerId it identifies the sponsoring customer in the Sponsor link below.
        objSchema.Add(objIntegerPropertyInfo)

        objDecimalPropertyInfo = New DecimalValuePropertyInfo With
        {
            .Name = "Amount",
            .ColumnName = "AMOUNT",
            .Type = GetType(Decimal),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Amount",
            .Description = "This value property displays the Sponsored Amount.",
            .IsValueType = True,
            .DefaultValue = 0,
            .MinValue = 0D,
            .MaxValue = 9999999999999.99D,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "AMOUNT"
        }
        ' Amount is not marked required, defaults to 0 and ranges from 0 to 9999999999999.99,
        ' which gives 13 digits before the decimal point and 2 after.
        objSchema.Add(objDecimalPropertyInfo)

        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "ContactMasterCustomerId",
            .ColumnName = "CONTACT_MASTER_CUSTOMER_ID",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Contact Master Customer Id",
            .Description = "This value property displays the Contact Customer ID.",
            .IsValueType = True,
            .MaxLength = APP.ApplicationRuntimeParameters.CustomerIDLength,
            .Capitalization = CapitalizationRuleEnum.Uppercase,
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft,
            .PaddingCharacter = "0"c,
            .PaddingPrefix = String.Empty,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "CUSTOMER_ID"
        }
        ' The contact customer id has the same length and padding settings as MasterCustomerId but
        ' is not required, so a sponsor can exist without a contact.
        objSchema.Add(objStringValuePropertyInfo)


        objIntegerPropertyInfo = New IntegerValuePropertyInfo With
        {
            .Name = "ContactSubCustomerId",
            .ColumnName = "CONTACT_SUB_CUSTOMER_ID",
            .Type = GetType(Integer),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Contact Sub Customer Id",
            .Description = "This value property displays the Contact Sub Customer Id.",
            .IsValueType = True,
            .DefaultValue = 0,
            .MinValue = -999,
            .MaxValue = 999,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "SUB_SEQUENCE"
        }
        ' Like ContactMasterCustomerId, the contact sub customer id is optional; it defaults to 0
        ' and is limited to -999 to 999.
        objSchema.Add(objIntegerPropertyInfo)

        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "Description",
            .ColumnName = "DESCRIPTION",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Description",
            .Description = "This value property displays the Description of Sponsor.",
            .IsValueType = True,
            .MaxLength = 255,
            .AccessModifier = AccessModifiers.ReadOnly,
            .TypeRef = "LONG_DESCRIPTION"
        }
        ' Description is optional free text of up to 255 characters, with no capitalization rule
        ' applied.
        objSchema.Add(objStringValuePropertyInfo)

        objStringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "AddedBy",
                .ColumnName = "ADDOPER",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Added By",
                .Description = "This value property displays the name of the person who added this record.",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.Uppercase,
                .AccessModifier = AccessModifiers.ReadOnly,
                .TypeRef = "USER_ID"
            }
        ' AddedBy is required and uppercased, up to 20 characters, and is stored in the ADDOPER
        ' column.
        objSchema.Add(objStringValuePropertyInfo)
        objDateValuePropertyInfo = New DateValuePropertyInfo With
            {
                .Name = "AddedOn",
                .ColumnName = "ADDDATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Added On",
                .Description = "This value property displays the date when the record was added.",
                .IsValueType = True,
                .IsRequired = True,
                .AccessModifier = AccessModifiers.ReadOnly,
                .TypeRef = "datetime"
            }
        ' AddedOn is required while the matching ChangedOn is not, since a record that has never
        ' been modified has no change date.
        objSchema.Add(objDateValuePropertyInfo)
        objStringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "ChangedBy",
                .ColumnName = "MODOPER",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Changed By",
                .Description = "This value property displays the name of the user that last modified this record.",
                .IsValueType = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.Uppercase,
                .AccessModifier = AccessModifiers.ReadOnly,
                .TypeRef = "USER_ID"
            }
        ' ChangedBy is optional, uppercased and limited to 20 characters, stored in the MODOPER
        ' column.
        objSchema.Add(objStringValuePropertyInfo)
        objDateValuePropertyInfo = New DateValuePropertyInfo With
            {
                .Name = "ChangedOn",
                .ColumnName = "MODDATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Changed On",
                .Description = "This value property displays the date when this record was last modified.",
                .IsValueType = True,
                .AccessModifier = AccessModifiers.ReadOnly,
                .TypeRef = "datetime"
            }
        ' ChangedOn maps to the MODDATE column and carries no required flag.
        objSchema.Add(objDateValuePropertyInfo)
        objLongValuePropertyInfo = New LongValuePropertyInfo With
            {
                .Name = "ConcurrencyId",
                .ColumnName = "CONCURRENCY_ID",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Concurrency Id",
                .Description = "This value property displays the concurrency ID.",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = -999999999999,
                .MaxValue = 999999999999,
                .AccessModifier = AccessModifiers.ReadOnly,
                .TypeRef = "CONCURRENCY_ID"
            }
        ' ConcurrencyId is required and defaults to 0, with the same signed 12-digit range as
        ' AwardId.
        objSchema.Add(objLongValuePropertyInfo)

        ' Sponsor links this record to at most one customer (MinOccurs 0, MaxOccurs 1) by matching
        ' MasterCustomerId and SubCustomerId to the customer's properties of the same names.
        Dim objListPropertyInfo As ListPropertyInfo = New ListPropertyInfo
        With objListPropertyInfo
            .Name = "Sponsor"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Sponsor"
            .Description = "This list property displays the details for a sponsor."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
            ' Both customer links are declared Owned and use ValuePropogationFlags.None on every
            ' key pair.
            .Relationship.RelationshipType = RelationshipTypeEnum.Owned
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        objSchema.Add(objListPropertyInfo)
        ' ContactInfo reuses the customer collection but maps the contact fields onto the
        ' customer's MasterCustomerId and SubCustomerId, so the same customer type serves both
        ' roles through different local keys.
        objListPropertyInfo = New ListPropertyInfo
        With objListPropertyInfo
            .Name = "ContactInfo"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Contact Info"
            .Description = "This list property displays the details for a contact."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ContactMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("ContactSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Owned
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        objSchema.Add(objListPropertyInfo)

        ' Has no ColumnName, unlike the data properties above, so it is not mapped to a column;
        ' its description marks it as transient.
        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "SponsorLastFirstName",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Sponsor",
            .Description = "This transient property returns LastFirstName for sponsor.",
            .IsValueType = True,
            .AccessModifier = AccessModifiers.ReadOnly
        }
        objSchema.Add(objStringValuePropertyInfo)

        ' Also transient and unmapped, like SponsorLastFirstName.
        objStringValuePropertyInfo = New StringValuePropertyInfo With
        {
            .Name = "SponsorLabelName",
            .Type = GetType(String),
            .PropertyType = PropertyTypeEnum.DataProperty,
            .Caption = "Sponsor",
            .Description = "This transient property returns LabelName for sponsor.",
            .IsValueType = True,
            .AccessModifier = AccessModifiers.ReadOnly
        }
        objSchema.Add(objStringValuePropertyInfo)

        ' Registers the finished schema on the collection only after every property and link has
        ' been added to it.
        Me.Schemas.Add(objSchema)
    End Sub

    ''' <summary>
    ''' Gets binding metadata for the concrete sponsor type without needing an instance, by
    ''' preferring a public shared PropertyDescriptors method on that type over reflection defaults.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim o As System.Reflection.MethodInfo
        Dim oApiType As Type
        With [Global].App
            oApiType = .GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramSponsor))
            ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors
            ' declared on a base class of the concrete type.
            o = oApiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
            Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If o Is Nothing Then
                ' Falls back to standard TypeDescriptor metadata for the type when no such method
                ' exists.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oApiType)
            Else
                ' The method is shared and takes no arguments, so it is invoked with no target and
                ' no parameters.
                Return CType(o.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End With
    End Function

End Class

End Namespace
