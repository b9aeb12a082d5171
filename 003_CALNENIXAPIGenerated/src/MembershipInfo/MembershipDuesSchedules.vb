' Holds and describes a list of membership dues schedule records, each exposed as
' IMembershipDuesSchedule on top of a general business object collection. InitializeClass stores
' the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema builds the column, code and child-list metadata for
' the MBR_DUES_SCHEDULE table from the stored list interface, so InitializeClass must have run
' first. The typed Item, Add, AddNew, Remove and CreateNew members cast to and from
' IBusinessObject and pass the work to the base collection. Fill(ScheduleId) replaces the filter
' before loading, and the shared PropertyDescriptors gives data binding the item type's
' properties.
Imports CALNENIX.Shared
Imports CALNENIX.API.Exceptions
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MembershipInfo

    ''' <summary>
    ''' The collection is marked serializable and bindable as a list. The constructor that takes
    ''' SerializationInfo supports the serialization path, and the typed members below satisfy
    ''' IMembershipDuesSchedules by shadowing or wrapping the untyped base members.
    ''' </summary>
    <Serializable(), System.ComponentModel.DescriptionAttribute("A collection of MembershipDuesSchedule objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class MembershipDuesSchedules
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules

#Region "Constructors"
        ''' <summary>
        ''' Parameterless construction leaves all setup to the base. The name still comes out as
        ''' "MembershipDuesSchedules" through InitializeClass, because Name is empty at that point.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers to the base constructor
        ''' unchanged. This class does not itself add them to Filter.
        ''' </summary>
        Public Sub New(
                ByVal OrgId As String,
                ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the list as a named child of ParentObject. A non-empty Name that is set before
        ''' InitializeClass runs is kept there, and the default name is applied only when Name is
        ''' still empty.
        ''' </summary>
        Public Sub New(
               ByVal Name As String,
               ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the signature a formatter calls to rebuild the collection when it is
        ''' deserialized. Restoring the state is left to the base constructor.
        ''' </summary>
        Public Sub New(
               ByVal info As System.Runtime.Serialization.SerializationInfo,
               ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Base Overrides"
        ''' <summary>
        ''' Sets the identity and the interface/type pairs that the rest of the class depends on.
        ''' InitializeSchema reads _ListInterface.FullName, so it would fail with a null reference
        ''' if it ran before this method.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept. For example, a collection built with Name
            ' "Schedules" keeps that name, while an empty name becomes "MembershipDuesSchedules".
            If Me.Name.Length = 0 Then Me.Name = "MembershipDuesSchedules"
            Me.CALNENIXNamespace = 16
            _ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
            ' The concrete list and item types are looked up from their interfaces instead of
            ' being named here. This class therefore depends only on the interfaces, and
            ' PropertyDescriptors uses the same lookup for the item type.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' The bounds check makes an out-of-range index return Nothing instead of throwing. With
        ''' three items, indexes 0 to 2 return schedules, while -1 or 3 return Nothing, so callers
        ''' must check for Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' DirectCast throws InvalidCastException if the stored element does not
                    ' implement IMembershipDuesSchedule. It does not return Nothing in that case.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads only the schedules whose ScheduleId equals the argument, by rebuilding Filter and
        ''' then calling the parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(
            ByVal ScheduleId As String)
            ' Clearing first stops criteria from an earlier Fill or filter setup from
            ' accumulating. Without it, a call such as Fill("A") after filtering by another column
            ' would match only rows that meet both conditions.
            Filter.Reset()
            Filter.Add("ScheduleId", ScheduleId)
            Fill()
        End Sub

        ''' <summary>
        ''' The returned index is computed as Count - 1 after the base Add. It is correct only while
        ''' the base appends the new item at the end. For example, adding to a list of four returns
        ''' 4.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule) As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules.Add
            'Call the inherited base class method to add the 
            'new object
            MyBase.Add(DirectCast(Item, IBusinessObject))

            'Determine the index of the newly added item in
            'the collection and return that to the caller
            Return (Me.Count - 1)
        End Function

        ''' <summary>
        ''' Returns whatever object the base AddNew creates, cast to the schedule interface. The
        ''' cast fails with an exception if that object does not implement it.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)
        End Function

        ''' <summary>
        ''' Asks the base for a new object through BaseCreateNew and sets IsNewObjectFlag to True
        ''' before returning it typed. This method adds nothing to the list itself, unlike Add,
        ''' which places an existing item into it.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules.CreateNew
            Dim NewObject As IBusinessObject
            NewObject = MyBase.BaseCreateNew()
            NewObject.IsNewObjectFlag = True
            Return DirectCast(NewObject, CALNENIX.API.MembershipInfo.IMembershipDuesSchedule)
        End Function

        ''' <summary>
        ''' Casts to IBusinessObject so the base Remove receives the same reference that Add stored.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule) Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules.Remove
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

        Public Overridable Overloads Function CopyMembershipDuesSchedule(
            ByVal SourceMembershipDuesSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule) As String Implements CALNENIX.API.MembershipInfo.IMembershipDuesSchedules.CopyMembershipDuesSchedule
            Throw New System.NotImplementedException(" CopyMembershipDuesSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Builds one schema and adds it to Schemas. The order of the .Add calls below sets the
        ''' order of the property entries. The schema name is the full name of the list interface
        ''' stored by InitializeClass.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As CALNENIX.API.Core.ISchema = New Schema
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Membership Dues Schedule"
            Schema.TableName = "MBR_DUES_SCHEDULE"
            ' The schema is marked as a database table object backed by MBR_DUES_SCHEDULE.
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
            With DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList)

                'String Value Property for ScheduleId
                'This property maps to the database 
                'column: SCHEDULE_ID
                Dim propValuePropertyInfoScheduleId As New CALNENIX.API.Core.StringValuePropertyInfo()
                ' ScheduleId is the only property in this schema with a KeyPosition, so it alone
                ' forms the key. It is auto-numbered with the number generated upfront, is
                ' required, has a maximum of 12 varchar characters, is marked read-only on update,
                ' and is offered for advanced search.
                With propValuePropertyInfoScheduleId
                    .Name = "ScheduleId"
                    .ColumnName = "SCHEDULE_ID"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Schedule"
                    .Description = "This value property displays the schedule ID."
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    ' The key is marked read-only for updates. Each child list below is related
                    ' through ScheduleId, so this property is the link column shared with those
                    ' lists.
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MaxLength = 12
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "varchar"
                    .IsAvailableforAdvancedSearch = True

                End With
                .Add(propValuePropertyInfoScheduleId)

                'String Value Property for OrganizationId
                'This property maps to the database 
                'column: ORG_ID
                Dim propValuePropertyInfoOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
                ' The organization identifier is required, is limited to 8 characters, is forced
                ' to uppercase and is read-only on update. It is also one of the three columns
                ' that join OrderDetails.
                With propValuePropertyInfoOrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "ORG"
                End With
                .Add(propValuePropertyInfoOrganizationId)

                'String Value Property for OrganizationUnitId
                'This property maps to the database 
                'column: ORG_UNIT_ID
                Dim propValuePropertyInfoOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
                ' The org unit identifier follows the same rules as OrganizationId: required, 8
                ' characters, uppercase and read-only on update. It is also part of the
                ' OrderDetails join.
                With propValuePropertyInfoOrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "ORG"
                End With
                .Add(propValuePropertyInfoOrganizationUnitId)

                'String Value Property for Description
                'This property maps to the database 
                'column: DESCRIPTION
                Dim propValuePropertyInfoDescription As New CALNENIX.API.Core.StringValuePropertyInfo()
                ' Description is required and limited to 50 characters. It is not marked read-only
                ' on update, unlike the identifier columns.
                With propValuePropertyInfoDescription
                    .Name = "Description"
                    .ColumnName = "DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Description"
                    .Description = "This value property displays the description."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 50
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(propValuePropertyInfoDescription)

                'Boolean Value Property for ActiveFlag
                'This property maps to the database 
                'column: ACTIVE_FLAG
                Dim propValuePropertyInfoActiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo()
                ' ActiveFlag is the only boolean here with a DefaultValue, which is True.
                ' LimitAssociatesFlag below sets no default.
                With propValuePropertyInfoActiveFlag
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Active"
                    .Description = "This value property allows for the setting of the Active flag."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(propValuePropertyInfoActiveFlag)

                'Boolean Value Property for LimitAssociatesFlag
                'This property maps to the database 
                'column: LIMIT_ASSOCIATES_FLAG
                Dim propValuePropertyInfoLimitAssociatesFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo()
                ' LimitAssociatesFlag is an optional yes/no column with no default and is not
                ' offered for advanced search.
                With propValuePropertyInfoLimitAssociatesFlag
                    .Name = "LimitAssociatesFlag"
                    .ColumnName = "LIMIT_ASSOCIATES_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Limit Associates"
                    .Description = "This value property allows for the setting of the Limit Associates flag."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "YES_NO"
                End With
                .Add(propValuePropertyInfoLimitAssociatesFlag)

                'Integer Value Property for DefaultAssociatesAllowed
                'This property maps to the database 
                'column: DEFAULT_ASSOCIATES_ALLOWED
                Dim propValuePropertyInfoDefaultAssociatesAllowed As New CALNENIX.API.Core.IntegerValuePropertyInfo()
                ' DefaultAssociatesAllowed is an Int32 bounded by MinValue 0 and MaxValue 99999,
                ' and no IsRequired is set.
                With propValuePropertyInfoDefaultAssociatesAllowed
                    .Name = "DefaultAssociatesAllowed"
                    .ColumnName = "DEFAULT_ASSOCIATES_ALLOWED"
                    .Type = GetType(System.Int32)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Default Associates Allowed"
                    .Description = "This value property displays the default associates allowed."
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 99999
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "numeric"
                End With
                .Add(propValuePropertyInfoDefaultAssociatesAllowed)

                'String Value Property for AddedBy
                'This property maps to the database 
                'column: ADDOPER
                Dim propValuePropertyInfoAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
                ' Of the four audit columns, only AddedBy is marked required. The two user columns
                ' are limited to 20 characters and uppercased, and the two date columns set no
                ' length or required rule.
                With propValuePropertyInfoAddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who added the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "USER_ID"
                End With
                .Add(propValuePropertyInfoAddedBy)

                'Date Value Property for AddedOn
                'This property maps to the database 
                'column: ADDDATE
                Dim propValuePropertyInfoAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
                With propValuePropertyInfoAddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was added."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "datetime"
                End With
                .Add(propValuePropertyInfoAddedOn)

                'String Value Property for ChangedBy
                'This property maps to the database 
                'column: MODOPER
                Dim propValuePropertyInfoChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
                ' ChangedBy uses the same user-id rules as AddedBy except IsRequired, so a record
                ' that has never been modified can leave it empty.
                With propValuePropertyInfoChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "USER_ID"
                End With
                .Add(propValuePropertyInfoChangedBy)

                'Date Value Property for ChangedOn
                'This property maps to the database 
                'column: MODDATE
                Dim propValuePropertyInfoChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
                With propValuePropertyInfoChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was modified."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "datetime"
                End With
                .Add(propValuePropertyInfoChangedOn)

                'Long Value Property for ConcurrencyId
                'This property maps to the database 
                'column: CONCURRENCY_ID
                Dim propValuePropertyInfoConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo()
                ' ConcurrencyId is an Int64 because its MaxValue of 999999999999 is far above the
                ' Int32 limit of 2147483647. An IntegerValuePropertyInfo would not hold the full
                ' range.
                With propValuePropertyInfoConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Assembly
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(propValuePropertyInfoConcurrencyId)
                'Code Property for BasisCategoryCode
                'This Code mapped to the database 
                'column: BASIS_CATEGORY_CODE
                Dim codePropertyInfoBasisCategoryCode As New CALNENIX.API.Core.CodePropertyInfo()
                ' Code properties are typed as AppCode, not String. The Subsystem "MBR" and Type
                ' "BASIS_CATEGORY" parameters pick which code set the value belongs to, and the
                ' property is required and searchable.
                With codePropertyInfoBasisCategoryCode
                    .Name = "BasisCategoryCode"
                    .ColumnName = "BASIS_CATEGORY_CODE"
                    .IsValueType = True

                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Basis Category"
                    .Description = "This code property displays the Basis Category code."
                    .IsRequired = True
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.Assembly

                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MBR", False))
                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "BASIS_CATEGORY", False))
                End With
                .Add(codePropertyInfoBasisCategoryCode)
                'Code Property for BasisTypeCode
                'This Code mapped to the database 
                'column: BASIS_TYPE_CODE
                Dim codePropertyInfoBasisTypeCode As New CALNENIX.API.Core.CodePropertyInfo()
                ' BasisTypeCode uses the same subsystem but the "BASIS_TYPE" code set. Like
                ' BasisCategoryCode, it stays editable after insert.
                With codePropertyInfoBasisTypeCode
                    .Name = "BasisTypeCode"
                    .ColumnName = "BASIS_TYPE_CODE"
                    .IsValueType = True

                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Basis Type"
                    .Description = "This code property displays the Basis Type code."
                    .IsRequired = True
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.Assembly

                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MBR", False))
                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "BASIS_TYPE", False))
                End With
                .Add(codePropertyInfoBasisTypeCode)
                'Code Property for ScheduleApproachCode
                'This Code mapped to the database 
                'column: SCHEDULE_APPROACH_CODE
                Dim codePropertyInfoApproachCode As New CALNENIX.API.Core.CodePropertyInfo()
                ' ScheduleApproachCode draws from the "SCHEDULE_APPROACH" code set. It is the only
                ' code property here marked read-only on update, so it is fixed once a schedule
                ' exists. The local variable name omits "Schedule", but the property Name keeps
                ' it.
                With codePropertyInfoApproachCode
                    .Name = "ScheduleApproachCode"
                    .ColumnName = "SCHEDULE_APPROACH_CODE"
                    .IsValueType = True

                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(AppCode)
                    .Caption = "Schedule Approach"
                    .Description = "This code property displays the Schedule Approach code."
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.Assembly

                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MBR", False))
                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SCHEDULE_APPROACH", False))
                End With
                .Add(codePropertyInfoApproachCode)

                'List Property for Details
                'List mapped to the Collection
                'MembershipDuesScheduleDetails
                'based on RelationshipPairs 
                '    ScheduleId =ScheduleId 
                Dim listPropertyInfoDetails As New CALNENIX.API.Core.ListPropertyInfo()
                ' Details is a one-to-many list of IMembershipDuesScheduleDetails matched only on
                ' ScheduleId, with MinOccurs 0. It has no ColumnName, because it maps to a related
                ' collection and not to a column of this table.
                With listPropertyInfoDetails
                    .Name = "Details"
                    .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the details."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, ValuePropogationFlags.UpFromChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Assembly
                End With
                .Add(listPropertyInfoDetails)

                'List Property for OrderDetails
                'List mapped to the Collection
                'OrderDetails
                'based on RelationshipPairs 
                '    ScheduleId =DuesScheduleId 
                '    OrganizationId =OrganizationId 
                '    OrganizationUnitId =OrganizationUnitId 
                Dim listPropertyInfoOrderDetails As New CALNENIX.API.Core.ListPropertyInfo()
                ' OrderDetails is the only list joined on more than ScheduleId. A child order
                ' detail relates only when its DuesScheduleId, OrganizationId and
                ' OrganizationUnitId all equal this schedule's ScheduleId, OrganizationId and
                ' OrganizationUnitId.
                With listPropertyInfoOrderDetails
                    .Name = "OrderDetails"
                    .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the order details."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("ScheduleId", "DuesScheduleId", True, ValuePropogationFlags.UpFromChild))
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpFromChild))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.UpFromChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Assembly
                End With
                .Add(listPropertyInfoOrderDetails)

                'List Property for ProductPricingList
                'List mapped to the Collection
                'ProductPricingList
                'based on RelationshipPairs 
                '    ScheduleId =ScheduleId 
                Dim listPropertyInfoProductPricingList As New CALNENIX.API.Core.ListPropertyInfo()
                ' ProductPricingList relates one-to-many through ScheduleId alone. It uses the
                ' same pair flags as Details.
                With listPropertyInfoProductPricingList
                    .Name = "ProductPricingList"
                    .Type = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the product pricing list."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, ValuePropogationFlags.UpFromChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Assembly
                End With
                .Add(listPropertyInfoProductPricingList)

                ' associates by schedule list
                Dim listAssociatesBySchedule As New CALNENIX.API.Core.ListPropertyInfo()
                ' AssociatesBySchedule targets the detail-associates interface but links straight
                ' to the schedule by ScheduleId, not through Details. It is also the only list
                ' with a non-empty Caption.
                With listAssociatesBySchedule
                    .Name = "AssociatesBySchedule"
                    .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                    .Caption = "AssociatesBySchedule"
                    .Description = "This list property displays the associates by schedule."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates)

                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, ValuePropogationFlags.UpFromChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                    .AccessModifier = AccessModifiers.Assembly
                End With
                .Add(listAssociatesBySchedule)

                'Boolean Value Property for IsPricingLinkedToSchedule
                Dim propValuePropertyIsPricingLinkedToSchedule As New CALNENIX.API.Core.BooleanValuePropertyInfo()
                ' IsPricingLinkedToSchedule is the only value property with no ColumnName, so the
                ' schema maps it to no column of MBR_DUES_SCHEDULE. The schema itself supplies no
                ' value for it.
                With propValuePropertyIsPricingLinkedToSchedule
                    .Name = "IsPricingLinkedToSchedule"
                    .Type = GetType(System.Boolean)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Is Pricing Linked To Schedule"
                    .Description = "This transient property is TRUE if the pricing is linked to the schedule."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Assembly
                End With
                .Add(propValuePropertyIsPricingLinkedToSchedule)

            End With
            ' The schema is registered only after every property has been added, so code that
            ' reads Schemas sees the complete property list.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Returns a <see cref="PropertyDescriptorCollection">PropertyDescriptorCollection</see> to support <see cref="System.ComponentModel.ICustomTypeDescriptor">ICustomTypeDescriptor</see>.
        ''' </summary>
        ''' <returns>A <see cref="PropertyDescriptorCollection">PropertyDescriptorCollection</see></returns>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Describes the properties of the item type, not of the collection, which is what a
            ' bindable list needs for its columns. The item type comes from the same interface
            ' lookup that InitializeClass uses.
            Dim myType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedule))
            ' FlattenHierarchy together with Static and Public also finds a public shared
            ' PropertyDescriptors declared on a base class of the item type. It does not only look
            ' on the type itself.
            Dim myMethod As Reflection.MethodInfo = myType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If myMethod Is Nothing Then
                ' When the item type has no such method, standard component-model reflection over
                ' the item type's public properties is used instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(myType)
            Else
                ' The target is Nothing because the method found is shared, and the argument list
                ' is Nothing because it takes no parameters. The Object it returns is handed back
                ' as this function's result.
                Return myMethod.Invoke(Nothing, Nothing)
            End If
        End Function

#End Region

    End Class
End Namespace
