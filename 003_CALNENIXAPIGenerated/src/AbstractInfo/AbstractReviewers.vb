' Defines the collection of abstract reviewer records. It ties the collection and its items to
' their API interfaces, describes the ABS_REVIEWER table column by column in a schema, and loads
' rows filtered by the reviewer key. During setup, InitializeClass resolves the concrete list and
' item types and stores the list interface. InitializeSchema then names its schema from that
' stored interface, so InitializeClass must run first. Typed members for indexing, adding,
' creating and removing only cast between the reviewer interface and the base business-object
' type. A shared helper exposes the item type's property descriptors for data binding.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

#Region "   AbstractReviewers    "

    ''' <summary>
    ''' A bindable, serializable collection whose items are exposed as IAbstractReviewer. The typed
    ''' members below only cast to and from IBusinessObject and leave storage, filtering and loading
    ''' to BusinessObjectCollection.
    ''' </summary>
    <Serializable()>
    <ComponentModel.Bindable(True)>
    <ComponentModel.Description("A collection of Abstract Reviewer objects")>
    <ComponentModel.ListBindable(True)>
    Public Class AbstractReviewers
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AbstractInfo.IAbstractReviewers

#Region " Constructors "

        ''' <summary>
        ''' Has no setup of its own; all work is delegated to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit, both passed to the base
        ''' unchanged.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a named collection tied to a parent business object; both arguments go straight
        ''' to the base.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that goes with the Serializable attribute; restoring state
        ''' is left entirely to the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Dynamic Type Assignment "

        ''' <summary>
        ''' Sets the collection's identity before use. A non-empty Name that is already set is kept,
        ''' and only an empty one receives the default. The concrete list and item types come from
        ''' the application's interface-to-type lookup rather than being named here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "AbstractReviewers"
            CALNENIXNamespace = NamespaceEnum.AbstractInfo
            _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewers)
            ' _ListInterface must be assigned before this line because the lookup is keyed on it.
            ' InitializeSchema later reads the same field to name the schema.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewer)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Collection Methods "
        ''' <summary>
        ''' Returns Nothing instead of throwing when the index is out of range. With three items,
        ''' indexes 0 to 2 return the cast reviewer, while -1 or 3 return Nothing, so callers must
        ''' test the result before using it.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(nIndex As Int32) As CALNENIX.API.AbstractInfo.IAbstractReviewer
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractReviewer)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the reviewers that match one reviewer key. The filter is reset first so that
        ''' criteria from an earlier load cannot narrow this one. The four key fields are then added
        ''' by property name, and the parameterless Fill runs with them. SubCustomerId is sent as
        ''' text, so 5 becomes "5".
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Integer)
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing reviewer and reports its position as Count - 1 after the add. With two
        ''' items already present, the result is 2.
        ''' </summary>
        Public Overloads Function Add(Item As CALNENIX.API.AbstractInfo.IAbstractReviewer) As Integer
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows the base AddNew only to change the return type to the reviewer interface; the
        ''' object itself comes from the base method.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewer
            Return CType(MyBase.AddNew, CALNENIX.API.AbstractInfo.IAbstractReviewer)
        End Function

        ''' <summary>
        ''' Unlike AddNew, which passes on whatever the base returns, this sets IsNewObjectFlag
        ''' itself on the object from BaseCreateNew before casting it to the reviewer interface.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewer
            Dim Item As IBusinessObject = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, CALNENIX.API.AbstractInfo.IAbstractReviewer)
        End Function

        ''' <summary>
        ''' The argument is cast to IBusinessObject before reaching the base, so an object that does
        ''' not implement that interface fails the cast.
        ''' </summary>
        Public Sub Remove(Item As CALNENIX.API.AbstractInfo.IAbstractReviewer)
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region

#Region " Schema Definition "
        ''' <summary>
        ''' Builds the one schema that maps reviewer properties to ABS_REVIEWER columns and
        ''' registers it at the end. The schema's name is the full name of the list interface, so
        ''' this depends on InitializeClass having already set _ListInterface. Properties are added
        ''' in a fixed order: key columns, descriptive and audit columns, related lists, and finally
        ''' a field with no column.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Abstract Reviewer"
            Schema.TableName = "ABS_REVIEWER"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' KeyPosition 1 to 4 on this property and the next three sets the key order
            ' OrganizationId, OrganizationUnitId, MasterCustomerId, SubCustomerId, the same four
            ' fields Fill filters on. Both organization fields are read-only on insert and on
            ' update. The customer fields are locked only on update.
            Dim OrganizationIdInfo As New StringValuePropertyInfo
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property identifies the organization that owns the reviewer and the submissions that will be reviewed by the reviewer."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "ORG"
                .IsAvailableforAdvancedSearch = True
            End With
            CType(Schema, IPropertyInfoList).Add(OrganizationIdInfo)

            ' Same rules as OrganizationId: required, upper case, at most 8 characters, second in
            ' the key.
            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property identifies the organization unit that owns the reviewer and the submissions that will be reviewed by the reviewer."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "ORG"
                .IsAvailableforAdvancedSearch = True
            End With
            CType(Schema, IPropertyInfoList).Add(OrganizationUnitIdInfo)

            ' The maximum length comes from the CustomerIDLength runtime parameter rather than a
            ' constant. The value is upper-cased and padded on the left with the character 0. It
            ' can be given when a row is inserted but not changed afterwards.
            Dim MasterCustomerIdInfo As New StringValuePropertyInfo
            With MasterCustomerIdInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "This value property displays the reviewer's master customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            CType(Schema, IPropertyInfoList).Add(MasterCustomerIdInfo)

            ' The integer part of the key accepts 0 to 999 and defaults to 0 when no sub customer
            ' is given.
            Dim SubCustomerIdInfo As New IntegerValuePropertyInfo
            With SubCustomerIdInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the reviewer's sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                .DefaultValue = CType(0, Int32)
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            CType(Schema, IPropertyInfoList).Add(SubCustomerIdInfo)

            ' Optional free text of at most 255 characters; it is neither required nor part of the
            ' key.
            Dim CommentsInfo As New StringValuePropertyInfo
            With CommentsInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments about the reviewer."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            CType(Schema, IPropertyInfoList).Add(CommentsInfo)

            ' An optional link to a committee membership, limited to 0 through 999999999999, which
            ' is twelve digits. It is the match field for the CommitteeMemberInfo relationship
            ' below and cannot change after insert.
            Dim CommitteeMemberIdInfo As New LongValuePropertyInfo
            With CommitteeMemberIdInfo
                .Name = "CommitteeMemberId"
                .ColumnName = "COM_COMMITTEE_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Committee Member Id"
                .Description = "This value property displays the reviewer's Committee Member ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "NUMERIC_ID"
            End With
            CType(Schema, IPropertyInfoList).Add(CommitteeMemberIdInfo)

            ' Together with the next property, this names the committee the reviewer was taken
            ' from and drives the CommitteeInfo lookup. This master part is optional.
            Dim SourceCommitteeMasterCustomerInfo As New StringValuePropertyInfo
            With SourceCommitteeMasterCustomerInfo
                .Name = "SourceCommitteeMasterCustomer"
                .ColumnName = "SOURCE_COMMITTEE_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Source Committee Master Customer"
                .Description = "This value property identifies the committee from which the committee members were selected to be added as reviewers.  "
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "CUSTOMER_ID"
            End With
            CType(Schema, IPropertyInfoList).Add(SourceCommitteeMasterCustomerInfo)

            ' Unlike the master part above, this sub part is required and defaults to 0. A
            ' reviewer with no source committee therefore still carries a sub value of 0.
            Dim SourceCommitteeSubCustomerInfo As New IntegerValuePropertyInfo
            With SourceCommitteeSubCustomerInfo
                .Name = "SourceCommitteeSubCustomer"
                .ColumnName = "SOURCE_COMMITTEE_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Source Committee Sub Customer"
                .Description = "This value property identifies the committee from which the committee members were selected to be added as reviewers. "
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = CType(0, Int32)
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            CType(Schema, IPropertyInfoList).Add(SourceCommitteeSubCustomerInfo)

            ' Creation audit fields are required, while the ChangedOn and ChangedBy fields below
            ' are optional.
            Dim AddedOnInfo As New DateValuePropertyInfo
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "datetime"
            End With
            CType(Schema, IPropertyInfoList).Add(AddedOnInfo)

            ' User IDs in both audit pairs are upper-cased and limited to 20 characters.
            Dim AddedByInfo As New StringValuePropertyInfo
            With AddedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the user ID of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "USER_ID"
            End With
            CType(Schema, IPropertyInfoList).Add(AddedByInfo)

            Dim ChangedOnInfo As New DateValuePropertyInfo
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "datetime"
            End With
            CType(Schema, IPropertyInfoList).Add(ChangedOnInfo)

            Dim ChangedByInfo As New StringValuePropertyInfo
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the user ID of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "USER_ID"
            End With
            CType(Schema, IPropertyInfoList).Add(ChangedByInfo)

            ' A required concurrency counter with the same twelve-digit range as
            ' CommitteeMemberId.
            Dim ConcurrencyIdInfo As New LongValuePropertyInfo
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            CType(Schema, IPropertyInfoList).Add(ConcurrencyIdInfo)

            ' Child list of the reviewer's terms. Each of the four pairs maps a reviewer key field
            ' to the same-named field on the child. Each pair propagates the reviewer's value on
            ' insert and update, so the children carry the reviewer's key. The expertise and
            ' submission-type lists below repeat this shape.
            Dim AbstractReviewerTermsInfo As New ListPropertyInfo
            With AbstractReviewerTermsInfo
                .Name = "AbstractReviewerTerms"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerTerms)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the reviewer's terms."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerTerms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(AbstractReviewerTermsInfo)

            ' Lookup of at most one committee member, matched on CommitteeMemberId. No propagation
            ' flag is set, unlike the child lists, so no key values are pushed to the member.
            Dim CommitteeMemberInfo As New ListPropertyInfo
            With CommitteeMemberInfo
                .Name = "CommitteeMemberInfo"
                .Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMember)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays information about the reviewer's committee membership."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMembers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("CommitteeMemberId", "CommitteeMemberId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToZeroOrOne
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(CommitteeMemberInfo)

            ' Looks up the source committee as a customer record. The reviewer's
            ' SourceCommitteeMasterCustomer and SourceCommitteeSubCustomer are matched against the
            ' customer's MasterCustomerId and SubCustomerId. It uses the same ICustomer type as
            ' CustomerInfo below; only the fields it matches on differ.
            Dim CommitteeInfo As New ListPropertyInfo
            With CommitteeInfo
                .Name = "CommitteeInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays information about any committees the reviewer is on."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SourceCommitteeMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("SourceCommitteeSubCustomer", "SubCustomerId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToZeroOrOne
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(CommitteeInfo)

            ' The reviewer's own customer record, matched on its own MasterCustomerId and
            ' SubCustomerId. At most one match is expected, and nothing is propagated.
            Dim CustomerInfo As New ListPropertyInfo
            With CustomerInfo
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays information about the reviewer's customer record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToZeroOrOne
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(CustomerInfo)

            ' Areas of expertise are linked exactly like the terms list: the four key pairs are
            ' propagated from the reviewer on insert and update.
            Dim AbstractReviewerExpertiseListInfo As New ListPropertyInfo
            With AbstractReviewerExpertiseListInfo
                .Name = "AbstractReviewerExpertiseList"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerExpertiseList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the reviewer's areas of expertise."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerExpertiseList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(AbstractReviewerExpertiseListInfo)

            ' Lists the submission types this reviewer is assigned to, linked by the same four
            ' propagated key pairs as the other child lists.
            Dim AbstractCallSubmissionTypeReviewersInfo As New ListPropertyInfo
            With AbstractCallSubmissionTypeReviewersInfo
                .Name = "AbstractCallSubmissionTypeReviewers"
                .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the submission types to which the customer has been added as a reviewer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SourceOnInsertUpdate))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(AbstractCallSubmissionTypeReviewersInfo)

            ' A field captioned ID that sets no ColumnName, unlike every other value property in
            ' this schema. No ABS_REVIEWER column is named for it.
            Dim MasterSubIdInfo As New StringValuePropertyInfo
            With MasterSubIdInfo
                .Name = "MasterSubId"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "ID"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadPublicWrite
            End With
            CType(Schema, IPropertyInfoList).Add(MasterSubIdInfo)

            ' Registering the finished schema with the collection is the last step of the method.
            Me.Schemas.Add(Schema)

        End Sub
#End Region

#Region " Supporting Shared Methods "
        ''' <summary>
        ''' Returns property descriptors for the concrete reviewer type without needing an instance.
        ''' The type is resolved through the same lookup InitializeClass uses. The search is for a
        ''' public static method named PropertyDescriptors, and FlattenHierarchy also finds one
        ''' inherited from a base type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim SupportingType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewer))
            Dim PropertyDescriptorsMethod As System.Reflection.MethodInfo = SupportingType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

            ' When the concrete type defines no such method, TypeDescriptor.GetProperties reads
            ' the type's properties directly.
            If PropertyDescriptorsMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(SupportingType)
            Else
                ' The method is invoked with no target and no arguments, so it must be static and
                ' parameterless. Its result is cast to a PropertyDescriptorCollection.
                Return CType(PropertyDescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region


    End Class

#End Region

End Namespace
