' Provides a typed, bindable list of membership group records on top of BusinessObjectCollection,
' mapped to the MBR_GROUP table. InitializeClass resolves the concrete list and item types from
' their API interfaces through [Global].App and stores them in the base fields. InitializeSchema
' then uses the list interface stored there to name the schema it registers. Callers load rows
' with the three-part Fill, which rebuilds Filter from the composite key before handing off to the
' inherited Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' IMembershipGroup and IBusinessObject around the base collection's own methods.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace MembershipInfo
''' <summary>
''' ListBindable and Bindable expose the collection to designer and grid data binding. Serializable
''' pairs with the SerializationInfo constructor below, so instances can be stored and rebuilt.
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True),
    System.ComponentModel.Description("A collection of MembershipGroup objects.")>
Public Class MembershipGroups
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MembershipInfo.IMembershipGroups

#Region " Constructors "

    ''' <summary>
    ''' Builds an empty collection with no organization scope or parent, leaving those to the base
    ''' defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the new collection to one organization and org unit, passing both straight to the
    ''' base constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object. A non-empty Name given
    ''' here survives InitializeClass, which only fills in a default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: the SerializationInfo and StreamingContext pair is the
    ''' signature .NET serialization calls to rebuild a Serializable object.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "

    ''' <summary>
    ''' The default name "MembershipGroups" is applied only when Name is empty, so a name passed to
    ''' the constructor is kept. The list and item interfaces are recorded first, because each
    ''' concrete type is resolved from its interface by the application rather than named here.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then Name = "MembershipGroups"
        CALNENIXNamespace = Enumerations.NamespaceEnum.MembershipInfo

        ' _ListInterface must be set before InitializeSchema runs, since the schema takes its Name
        ' from this interface's FullName.
        _ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipGroups)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipGroup)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the group at nIndex, or Nothing when the index is out of range instead of throwing.
    ''' With three items, indexes 0 to 2 return items, while 3 or -1 return Nothing. Callers must
    ''' therefore test the result for Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipGroup Implements CALNENIX.API.MembershipInfo.IMembershipGroups.Item
        Get
            If (nIndex >= 0) And (nIndex < Items.Count) Then
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipGroup)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Loads the groups matching one organization, org unit and member group. Filter.Reset comes
    ''' first so criteria left from an earlier load are not combined with these. The three filter
    ''' names match the schema's key properties at positions 1, 2 and 3. Because the method is
    ''' Overridable, a subclass can change how the filter is built.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, MemberGroup As String)
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("MemberGroup", MemberGroup)
        Fill()
    End Sub

    ''' <summary>
    ''' Appends through the base Add and returns Count - 1, the index of the last slot after the
    ''' add. With two items already present, the new item is at index 2.
    ''' </summary>
    Public Function Add(Item As CALNENIX.API.MembershipInfo.IMembershipGroup) As Integer Implements CALNENIX.API.MembershipInfo.IMembershipGroups.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Return Count - 1
    End Function

    ''' <summary>
    ''' Delegates to the base AddNew and casts its result to the typed group interface. The cast
    ''' throws if the base returns an object of another type.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipGroup Implements CALNENIX.API.MembershipInfo.IMembershipGroups.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.MembershipInfo.IMembershipGroup)
    End Function

    ''' <summary>
    ''' Unlike AddNew, nothing in this method adds the object to the list. It only obtains an object
    ''' from BaseCreateNew and sets IsNewObjectFlag before returning it typed. A caller that wants
    ''' it in the list must pass it to Add.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipGroup Implements CALNENIX.API.MembershipInfo.IMembershipGroups.CreateNew
        Dim Obj As IBusinessObject = MyBase.BaseCreateNew
        Obj.IsNewObjectFlag = True
        Return CType(Obj, CALNENIX.API.MembershipInfo.IMembershipGroup)
    End Function

    ''' <summary>
    ''' Casts the typed item back to IBusinessObject so the base Remove finds the same instance held
    ''' in the list.
    ''' </summary>
    Public Sub Remove(Item As CALNENIX.API.MembershipInfo.IMembershipGroup) Implements CALNENIX.API.MembershipInfo.IMembershipGroups.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema Definition "

    ''' <summary>
    ''' Describes every property of a membership group for the MBR_GROUP table: its columns, the
    ''' three-part key, code lookups, child lists and a property with no column. The schema is
    ''' registered with Schemas only after all properties are added. This method depends on
    ''' InitializeClass having already set _ListInterface.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Schema
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Membership Group"
        Schema.TableName = "MBR_GROUP"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Several of these variables are reused: ci twice and li three times. Each reuse assigns a
        ' new instance before configuring it, so entries already added to Schema are not altered.
        Dim pi As BooleanValuePropertyInfo
        Dim di As StringValuePropertyInfo
        Dim ddv As DateValuePropertyInfo
        Dim mdv As StringValuePropertyInfo
        Dim mddv As DateValuePropertyInfo
        Dim cv As LongValuePropertyInfo
        Dim li As ListPropertyInfo
        Dim ci As CodePropertyInfo
        Dim ii As IntegerValuePropertyInfo
        Dim gfi As BooleanValuePropertyInfo
        Dim cci As CodePropertyInfo
        Dim nti As StringValuePropertyInfo
        Dim lzp As ListPropertyInfo
        Dim mci, ei, agfi, pac As BooleanValuePropertyInfo
        Dim oipg, ou, mg As StringValuePropertyInfo
        Dim pfi As BooleanValuePropertyInfo

            ' First key part: the organization, at most 8 characters, uppercased and required. It
            ' is also the first join column of every child list below.
            ou = New StringValuePropertyInfo
            With ou
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(ou)
    
            ' Second key part. Together with OrganizationId and MemberGroup it forms the composite
            ' key used by Fill and by the child relationships.
            oipg = New StringValuePropertyInfo
            With oipg
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(oipg)
    
            ' Required text limited to 50 characters. It has no capitalization rule, so the text
            ' is kept as entered.
            nti = New StringValuePropertyInfo
            With nti
                .Name = "Description"
                .ColumnName = "DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(nti)

        ' Defaults to True, so a new group starts out active unless the flag is set otherwise.
        pi = New BooleanValuePropertyInfo
        With pi
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        Schema.Add(pi)

            ' Unlike the neighbouring flags, this one sets no DefaultValue.
            pfi = New BooleanValuePropertyInfo
            With pfi
                .Name = "PrimaryFlag"
                .ColumnName = "PRIMARY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Primary"
                .Description = "This value property allows for the setting of the Primary flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pfi)
    
            ' Whole months between 0 and 99 inclusive, defaulting to 0.
            ii = New IntegerValuePropertyInfo
            With ii
                .Name = "DefaultGraceMonths"
                .ColumnName = "DEFAULT_GRACE_MONTHS"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Grace Months"
                .Description = "This value property displays the amount of grace months."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "numeric"
            End With
            Schema.Add(ii)
    
            ' This flag, EndDateChngFlag and DefaultProrateAmountFlag each default to True, so a
            ' new group allows start and end date changes and prorating unless told otherwise.
            gfi = New BooleanValuePropertyInfo
            With gfi
                .Name = "StartDateChngFlag"
                .ColumnName = "START_DATE_CHNG_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Can Change Start Date"
                .Description = "This value property allows for the setting of the Start Date Change flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(gfi)
    
            ei = New BooleanValuePropertyInfo
            With ei
                .Name = "EndDateChngFlag"
                .ColumnName = "END_DATE_CHNG_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Can Change End Date"
                .Description = "This value property allows for the setting of the End Date Change flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ei)
    
            agfi = New BooleanValuePropertyInfo
            With agfi
                .Name = "DefaultProrateAmountFlag"
                .ColumnName = "DEFAULT_PRORATE_AMOUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Prorate Amount"
                .Description = "This value property allows for the setting of the Default Prorate Amount flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(agfi)

            ' Audit columns follow. AddedBy is required and limited to 20 characters, while
            ' ChangedBy below is optional, since a record that was never modified has no modifier.
            mdv = New StringValuePropertyInfo
            With mdv
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(mdv)

            ' Timestamp of creation. It is not marked required, unlike AddedBy.
            ddv = New DateValuePropertyInfo
            With ddv
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(ddv)

            di = New StringValuePropertyInfo
            With di
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(di)

            mddv = New DateValuePropertyInfo
            With mddv
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(mddv)

            ' Stored as Int64 in the range 0 to 999999999999, a 12-digit maximum that fits well
            ' within Int64.
            cv = New LongValuePropertyInfo
            With cv
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(cv)

            ' Third and last key part: up to 24 characters, uppercased. It is the value Fill
            ' filters on and the one the child lists join by.
            mg = New StringValuePropertyInfo
            With mg
                .Name = "MemberGroup"
                .ColumnName = "MEMBER_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Member Group"
                .Description = "This value property displays the member group."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(mg)

            ' Like PrimaryFlag, this flag has no DefaultValue.
            mci = New BooleanValuePropertyInfo
            With mci
                .Name = "IncludeInMemberCountsFlag"
                .ColumnName = "INCLUDE_IN_MEMBER_COUNTS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Include in Member Counts"
                .Description = "This value property allows for the setting of the Include in Member Counts flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(mci)

            ' Code property whose values are looked up by the Subsystem and Type parameters. It is
            ' not required and is the only property here marked for advanced search.
            ci = New CodePropertyInfo
            With ci
                .Name = "ProrationIntervalCode"
                .ColumnName = "PRORATION_INTERVAL_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Proration Interval"
                .Description = "This code property displays the Proration Interval code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
                .Parameters.Add(New CodeParameter("Type", "PRORATION_INTERVAL", False))
            End With
            Schema.Add(ci)

            ' Required code drawn from the DEF_START_MASK type of the MBR subsystem.
            cci = New CodePropertyInfo
            With cci
                .Name = "DefaultStartMask"
                .ColumnName = "DEFAULT_START_MASK"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Start Mask"
                .Description = "This code property displays the Default Start Mask code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
                .Parameters.Add(New CodeParameter("Type", "DEF_START_MASK", False))
            End With
            Schema.Add(cci)

            ' Reuses ci for a new instance; the ProrationIntervalCode entry added earlier stays as
            ' it was.
            ci = New CodePropertyInfo
            With ci
                .Name = "DefaultEndMask"
                .ColumnName = "DEFAULT_END_MASK"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "End Mask"
                .Description = "This code property displays the Default End Mask code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
                .Parameters.Add(New CodeParameter("Type", "DEF_END_MASK", False))
            End With
            Schema.Add(ci)

            ' One-to-many child list of customer membership records, joined on all three key parts
            ' by the same property names on both sides. As a list property it has no ColumnName.
            lzp = New ListPropertyInfo
            With lzp
                .Name = "CustomerCurrentMembershipInfoList"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the customer current membership information."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
                    .Add(New RelationshipPair("MemberGroup", "MemberGroup", True, ValuePropogationFlags.Always))
                    .RelationshipType = RelationshipTypeEnum.OneToMany
                End With
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(lzp)

            ' One-to-many detail rows, joined on the same three key properties as the customer
            ' list above.
            li = New ListPropertyInfo
            With li
                li.Name = "Details"
                li.Type = GetType(CALNENIX.API.MembershipInfo.IMembershipGroupDetails)
                li.PropertyType = PropertyTypeEnum.ListProperty
                li.Caption = ""
                li.Description = "This list property displays the details."
                li.IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipGroupDetails)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
                    .Add(New RelationshipPair("MemberGroup", "MemberGroup", True, ValuePropogationFlags.Always))
                    .RelationshipType = RelationshipTypeEnum.OneToMany
                End With
                li.AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(li)

            ' Joins differently from the other lists: MemberGroup maps to ParentProduct on the
            ' product side, and the relationship type is Parent rather than OneToMany.
            li = New ListPropertyInfo
            With li
                li.Name = "Products"
                li.Type = GetType(CALNENIX.API.ProductInfo.IProducts)
                li.PropertyType = PropertyTypeEnum.ListProperty
                li.Caption = "Products"
                li.Description = "This list property displays the products."
                li.IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
                    .Add(New RelationshipPair("MemberGroup", "ParentProduct", True, ValuePropogationFlags.Always))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                li.AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(li)

            ' Has no ColumnName, so no table column is mapped for it. Its description marks it as
            ' transient, true when products exist for the group.
            pac = New BooleanValuePropertyInfo
            With pac
                .Name = "IsProductsExistsForMemberGroup"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "IsProductsExistsForMemberGroup"
                .Description = "This transient property is TRUE if products exist for the member group."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(pac)

        ' Adding to Schemas is the last step, so the schema is registered only once all of its
        ' properties are defined.
        Schemas.Add(Schema)
    End Sub
    ''' <summary>
    ''' Returns the property descriptors of the concrete item type the application maps to
    ''' IMembershipGroup. It first looks for a public static PropertyDescriptors method, with
    ''' FlattenHierarchy also finding inherited static members. If one is found, it is invoked with
    ''' no target and no arguments. Otherwise the method falls back to TypeDescriptor.GetProperties
    ''' on that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim method As System.Reflection.MethodInfo
        Dim Type As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipGroup))
        method = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        Else
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function
#End Region

End Class
End Namespace
