' A typed collection of certification prerequisite records that maps each item onto the
' CRT_PREREQUISITE table. InitializeClass stores the list and item interfaces and asks App for the
' concrete type behind each one. InitializeSchema reads _ListInterface to name its schema, so it
' depends on InitializeClass having run first. The keyed Fill overload resets the shared Filter,
' loads it with the five key values and then calls the inherited parameterless Fill. The schema
' declares a five-part composite key, audit and concurrency columns, a one-to-one link to the
' owning certification and a property with no column.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace CertificationInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, and ListBindable
    ''' lets the collection act as a bindable list source.
    ''' </summary>
    <Serializable(),
    System.ComponentModel.Bindable(True),
    System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Description("A collection of CertificationPrerequisite objects.")>
    Public Class CertificationPrerequisites
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites

#Region " Framework Code - Do Not Modify "

#Region " New "
        Public Sub New()
            MyBase.New()

        End Sub
        ''' <summary>
        ''' Passes the organization and org unit to the base collection, which keeps them for its
        ''' own use.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)

        End Sub
        ''' <summary>
        ''' Creates a named collection under a parent business object. The name given here survives
        ''' InitializeClass, because InitializeClass only assigns a default name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)

        End Sub
        ''' <summary>
        ''' The deserialization constructor that goes with the Serializable attribute. It hands the
        ''' stored state straight to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)

        End Sub
#End Region

#Region " InitializeClass Event "
        Protected Overrides Sub InitializeClass()
            ' Assigns the default name only when no name is set yet, so a name passed through the
            ' parent-object constructor is not overwritten.
            If Me.Name.Length = 0 Then Name = "CertificationPrerequisites"
            CALNENIXNamespace = NamespaceEnum.CertificationInfo
            ' The list and item types are resolved at runtime from their interfaces through App,
            ' not referenced directly. PropertyDescriptors repeats the same lookup for the item
            ' interface.
            _ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationPrerequisites)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationPrerequisite)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region " Public Interface "

        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.CertificationInfo.ICertificationPrerequisite Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return items, and -1 or 3 return Nothing. Callers must check for
                ' Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CertificationInfo.ICertificationPrerequisite)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The filter names match the schema property names, and the filter covers the same five
        ''' key columns. The parameter order differs from the order the filters are added, but the
        ''' values are matched by name, so it has no effect.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal PrerequisiteRequirementId As String) Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites.Fill
            ' Reset clears the criteria left by any earlier call, so a second Fill does not also
            ' apply the previous filters.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("CertificationCode", CertificationCode)
            Filter.Add("PrerequisiteRequirementId", PrerequisiteRequirementId)
            Filter.Add("RequirementId", RequirementId)
            ' Calls the inherited Fill, which loads the collection using the Filter built above.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns the position computed from Count after the base Add. A collection that held two
        ''' items reports index 2 for the new one.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationPrerequisite) As Integer Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationPrerequisite Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.CertificationInfo.ICertificationPrerequisite)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this sets IsNewObjectFlag on the created object before returning it, so
        ''' the object is marked as new.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationPrerequisite Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites.CreateNew
            Dim obj As IBusinessObject
            obj = Me.BaseCreateNew
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.CertificationInfo.ICertificationPrerequisite)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationPrerequisite) Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisites.Remove
            MyBase.Remove(Item)
        End Sub
#End Region

        ''' <summary>
        ''' Builds the single schema for this collection and names it after the list interface's
        ''' full name. _ListInterface must already be set by InitializeClass, or FullName cannot be
        ''' read.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim _schema As ISchema
            _schema = New CALNENIX.API.Core.Schema
            _schema.Name = _ListInterface.FullName
            _schema.ItemCaption = "Certification Prerequisite"
            _schema.TableName = "CRT_PREREQUISITE"
            _schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim OrganizationIdProperty As New StringValuePropertyInfo

            With OrganizationIdProperty
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition sets the order of the composite key: OrganizationId 1,
                ' OrganizationUnitId 2, CertificationCode 3, RequirementId 4 and
                ' PrerequisiteRequirementId 5.
                .KeyPosition = 1
                .MaxLength = 8
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "varchar"
            End With
            _schema.Add(OrganizationIdProperty)

            Dim OrganizationUnitIdProperty As New StringValuePropertyInfo

            With OrganizationUnitIdProperty
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "varchar"
            End With
            _schema.Add(OrganizationUnitIdProperty)

            Dim IntegerValueProperty As New IntegerValuePropertyInfo

            With IntegerValueProperty
                ' Both month counts are required and default to 0. They are limited to -99999
                ' through 99999, so negative values pass the range rule.
                .Name = "MonthsBetweenLastPrerequisite"
                .ColumnName = "MNTHS_BETWN_LAST_PREREQUISITE"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Max Months between Last Prerequisite"
                .Description = "This value property displays the maximum amount of months between the last prerequisite and the next."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "COUNT_SMALL"
            End With
            _schema.Add(IntegerValueProperty)

            Dim IntegerValueProperty1 As New IntegerValuePropertyInfo

            With IntegerValueProperty1
                ' Declared with the same limits and default as MonthsBetweenLastPrerequisite. Only
                ' the column, caption and description differ.
                .Name = "MonthsFromLastPrerequisite"
                .ColumnName = "MNTHS_FROM_LAST_PREREQUISITE"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Max Months from Last Prerequisite"
                .Description = "This value property displays the maximum amount of months from the last prerequisite and the next."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "COUNT_SMALL"
            End With
            _schema.Add(IntegerValueProperty1)

            Dim AddedByPropertyInfo As New StringValuePropertyInfo

            With AddedByPropertyInfo
                ' AddedBy is required, uppercased and at most 20 characters long. ChangedBy below
                ' has the same length and case rules but is not required.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "USER_ID"
            End With
            _schema.Add(AddedByPropertyInfo)

            Dim AddedOnPropertyInfo As New DateValuePropertyInfo

            With AddedOnPropertyInfo
                ' Neither date audit column is marked required, and neither has a range set.
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "datetime"
            End With
            _schema.Add(AddedOnPropertyInfo)

            Dim ChangedByPropertyInfo As New StringValuePropertyInfo

            With ChangedByPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "USER_ID"
            End With
            _schema.Add(ChangedByPropertyInfo)

            Dim ChangedOnPropertyInfo As New DateValuePropertyInfo

            With ChangedOnPropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "datetime"
            End With
            _schema.Add(ChangedOnPropertyInfo)

            Dim LongValueProperty As New LongValuePropertyInfo

            With LongValueProperty
                ' ConcurrencyId has no IsRequired setting and accepts 0 through 999999999999, the
                ' largest twelve-digit value.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            _schema.Add(LongValueProperty)

            Dim PrerequisiteRequirementIdProperty As New StringValuePropertyInfo

            With PrerequisiteRequirementIdProperty
                .Name = "PrerequisiteRequirementId"
                .ColumnName = "PREREQUISITE_REQUIREMENT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Prerequisite Requirement"
                .Description = "This value property displays the prerequisite requirement ID."
                .IsValueType = True
                .IsRequired = True
                ' The three key parts CertificationCode, RequirementId and
                ' PrerequisiteRequirementId become read-only on update, so an existing record
                ' cannot change them. The two organization key columns do not set this flag.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 5
                ' RequirementId and PrerequisiteRequirementId share the CODE_CODE type reference
                ' and the same limit of 24 characters, uppercased.
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "CODE_CODE"
            End With
            _schema.Add(PrerequisiteRequirementIdProperty)

            Dim RequirementIdProperty As New StringValuePropertyInfo

            With RequirementIdProperty
                .Name = "RequirementId"
                .ColumnName = "REQUIREMENT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Requirement Id"
                .Description = "This value property displays the requirement ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.FriendAccess
                .TypeRef = "CODE_CODE"
            End With
            _schema.Add(RequirementIdProperty)

            ' A code property whose values are AppCode objects. It sets no ColumnName and no
            ' MaxLength, unlike the string columns.
            Dim CertificationCodeProperty As New CodePropertyInfo

            With CertificationCodeProperty
                .Name = "CertificationCode"
                .ColumnName = "CERTIFICATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.StandardCode
                .Type = GetType(AppCode)
                .Caption = "Certification"
                .Description = "This code property displays the Certification code."
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.FriendAccess

                ' The two parameters restrict the code values to subsystem CRT and type
                ' CERTIFICATION.
                .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
                .Parameters.Add(New CodeParameter("Type", "CERTIFICATION", False))
            End With
            _schema.Add(CertificationCodeProperty)

            ' Links each prerequisite to zero or one certification. The link matches
            ' OrganizationId, OrganizationUnitId and CertificationCode with the same names on both
            ' sides.
            Dim ListProperty As New ListPropertyInfo

            With ListProperty
                .Name = "CertificationInfo"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertification)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "CertificationInfo"
                .Description = "This list property displays certification program information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertifications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair is built with True and ValuePropogationFlags.Propogate, and the same
                ' arguments are repeated for all three key pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Propogate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Propogate))
                .Relationship.Add(New RelationshipPair("CertificationCode", "CertificationCode", True, ValuePropogationFlags.Propogate))
                ' MinOccurs 0 with MaxOccurs 1 matches the one-to-one type declared here, so a
                ' prerequisite may also have no matching certification.
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.FriendAccess
            End With
            _schema.Add(ListProperty)

            ' Unlike the other scalar properties, PrerequisiteRequirementList has no ColumnName.
            ' Its description calls it transient, and it holds an ICodeList object.
            Dim ObjectValueProperty As New ObjectValuePropertyInfo

            With ObjectValueProperty
                .Name = "PrerequisiteRequirementList"
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Prerequisite Requirement List"
                .Description = "This transient property displays a list of the prerequisite requirements."
                .IsValueType = True
                .AccessModifier = AccessModifiers.FriendAccess
            End With
            _schema.Add(ObjectValueProperty)

            ' The schema takes effect only once it is added to Schemas. Every property must be
            ' added to _schema before this line.
            Schemas.Add(_schema)
        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the concrete item type. It prefers a public shared
        ''' PropertyDescriptors method on that type, including one inherited from a base class
        ''' because of FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim apiType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationPrerequisite))
            Dim propertiesMethod As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.FlattenHierarchy Or BindingFlags.Public)
            ' When the item type declares no such method, reflection over the type through
            ' TypeDescriptor supplies the descriptors instead.
            If propertiesMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(apiType)
            Else
                ' Invoke receives Nothing as its target because the method is shared, and Nothing
                ' as its arguments because it takes none. The result is cast to a
                ' PropertyDescriptorCollection.
                Return CType(propertiesMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace
