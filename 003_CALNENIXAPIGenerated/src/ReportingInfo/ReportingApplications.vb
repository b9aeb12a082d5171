Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.PersonaSecurityInfo

Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ReportingInfo

Namespace ReportingInfo

    ''' <summary>
    '''	A collection of ReportingApplication objects.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.ListBindable(True)> _
       <System.ComponentModel.Description("A collection of ReportingApplication objects.")> _
    Public Class ReportingApplications
        Inherits BusinessObjectCollection
        Implements IReportingApplications

#Region "	Code Template	"

        ''' <summary>
        ''' Creates a new instance of the class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Used when creating an Organizationally parented collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when creating an Object parented collection.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Supports creation in serialized context.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' This constructor lets the base collection be rebuilt when this Serializable type is
            ' deserialized.
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Sets information about the class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when the name is empty, so a name already set is
            ' kept.
            If Me.Name.Length = 0 Then Me.Name = "ReportingApplications"

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo

            Me._ListInterface = GetType(IReportingApplications)
            ' The concrete list and item types are whatever App.GetAPITypeForInterface maps the
            ' interfaces to, not necessarily the classes in this namespace. Each interface field
            ' must be assigned before the lookup that reads it.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IReportingApplication)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Initializes the property information schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            'Initialize an instance of our schema.
            Dim oSchema As ISchema = New Schema()
            ' The schema is named by the full name of the list interface, not by this class name.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Reporting Application"
            oSchema.TableName = "TRS_APPLICATION"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'Identifying Property Group (PK).
            Dim oStringVPI As StringValuePropertyInfo
            oStringVPI = New StringValuePropertyInfo
            With oStringVPI
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                ' Application and ProgramName are required, while HelpText is optional. Their
                ' lengths are capped at 120, 200 and 2000 characters.
                .IsRequired = True
                ' Application is the only key column, and every child list below is joined from
                ' it.
                .KeyPosition = 1
                .MaxLength = 120
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "APPLICATION_CODE_MEDIUM"
            End With
            oSchema.Add(oStringVPI)

            oStringVPI = New StringValuePropertyInfo
            With oStringVPI
                .Name = "ProgramName"
                .ColumnName = "PROGRAM_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Program"
                .Description = "This value property displays the program name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 200
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FILE_PATH"
            End With
            oSchema.Add(oStringVPI)

            oStringVPI = New StringValuePropertyInfo
            With oStringVPI
                .Name = "HelpText"
                .ColumnName = "HELP_TEXT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Help Text"
                .Description = "This value property displays the help text."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            oSchema.Add(oStringVPI)

            Dim oIntegerVPI As IntegerValuePropertyInfo
            oIntegerVPI = New IntegerValuePropertyInfo
            With oIntegerVPI
                .Name = "JobPriority"
                .ColumnName = "JOB_PRIORITY"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Job Priority"
                .Description = "This value property displays the job priority."
                .IsValueType = True
                .IsRequired = True
                ' The allowed range runs from -999 up to 100, so negative priorities are valid.
                .MinValue = -999
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oIntegerVPI)

            Dim oBooleanVPI As BooleanValuePropertyInfo
            oBooleanVPI = New BooleanValuePropertyInfo
            With oBooleanVPI
                .Name = "AllowKillFlag"
                .ColumnName = "ALLOW_KILL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Job Cancellation"
                .Description = "This value property allows the setting of the Allow Job Cancellation flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oBooleanVPI)

            'Common Property Group.
            Dim oDateVPI As DateValuePropertyInfo
            Dim oLongVPI As LongValuePropertyInfo

            oStringVPI = New StringValuePropertyInfo
            With oStringVPI
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' User IDs are upper-cased by this rule and limited to 20 characters. ChangedBy
                ' follows the same rule but is not required.
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringVPI)

            oDateVPI = New DateValuePropertyInfo
            With oDateVPI
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateVPI)

            oStringVPI = New StringValuePropertyInfo
            With oStringVPI
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringVPI)

            oDateVPI = New DateValuePropertyInfo
            With oDateVPI
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateVPI)

            oLongVPI = New LongValuePropertyInfo
            With oLongVPI
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' The upper bound 999999999999 has 12 digits, beyond Integer's limit of
                ' 2147483647, which is why this property is a Long.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLongVPI)

            Dim oCodeVPI As CodePropertyInfo

            oBooleanVPI = New BooleanValuePropertyInfo
            With oBooleanVPI
                .Name = "AllowConcurrentRunsFlag"
                .ColumnName = "ALLOW_CONCURRENT_RUNS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Concurrent Runs"
                .Description = "This value property allows for the setting of the Allow Concurrent Runs flag."
                .IsValueType = True
                ' Only this flag and IsOrgLevelReportFlag, among the stored flags, default to
                ' False. AllowKillFlag has no default.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oBooleanVPI)

            oBooleanVPI = New BooleanValuePropertyInfo
            With oBooleanVPI
                .Name = "IsOrgLevelReportFlag"
                .ColumnName = "IS_ORG_LEVEL_REPORT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Is Organizational Report"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oBooleanVPI)

            oCodeVPI = New CodePropertyInfo
            With oCodeVPI
                .Name = "ApplicationTypeCode"
                .ColumnName = "APPLICATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Application Type"
                .Description = "Application Type"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' These parameters restrict the code to the TRS subsystem's APPLICATION_TYPE list.
                ' SubmitTypeCode below uses SUBMIT_TYPE in the same subsystem.
                .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                .Parameters.Add(New CodeParameter("Type", "APPLICATION_TYPE", False))
            End With
            oSchema.Add(oCodeVPI)

            oCodeVPI = New CodePropertyInfo
            With oCodeVPI
                .Name = "SubmitTypeCode"
                .ColumnName = "SUBMIT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Submit Type"
                .Description = "Submit Type"
                .IsRequired = True
                ' SubmitTypeCode is the only property in this schema flagged for advanced search.
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                .Parameters.Add(New CodeParameter("Type", "SUBMIT_TYPE", False))
            End With
            oSchema.Add(oCodeVPI)


            Dim oListPI As ListPropertyInfo

            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "ApplicationFiles"
                .Type = GetType(IReportingApplicationFiles)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = "This list property displays the application files."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingApplicationFiles)
                .Relationship.MinOccurs = 0
                ' The one-to-many child lists here use 0 for both bounds, while the persona
                ' security entries below use 1 as the upper bound.
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)


            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "ApplicationParameters"
                .Type = GetType(IReportingApplicationParameters)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = "This list property displays the application parameters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingApplicationParameters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)


            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "RunDates"
                .Type = GetType(IReportingRunDates)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = "This list property displays the run dates."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingRunDates)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)


            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "UserSetupList"
                .Type = GetType(IReportingUserSetupList)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = "This list property displays the user setup list."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingUserSetupList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)

            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "PublicUserSetupList"
                .Type = GetType(IReportingUserSetupList)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = "Public User Setup List"
                .Description = "This list property displays the list of user setups where Public flag is checked."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingUserSetupList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                ' This list has the same target type and join as UserSetupList. It differs only in
                ' caption, description and its ZeroToOne relationship type.
                .Relationship.RelationshipType = RelationshipTypeEnum.ZeroToOne
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)

            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "UserSetupBases"
                .Type = GetType(IReportingUserSetupBases)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = "This list property displays the user setup bases."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IReportingUserSetupBases)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)

            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "PSMApplicationInfo"
                ' Type is the single-item interface, while the relationship targets the plural
                ' collection interface with at most one related item.
                .Type = GetType(IPersonaSecurityApplication)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = "PSMApplication"
                .Description = "This list property displays the PSM application."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityApplications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.ZeroToOne
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)

            oListPI = New ListPropertyInfo
            With oListPI
                .Name = "OnlineReportInfo"
                .Type = GetType(IPersonaSecurityOnlineReport)
                .PropertyType = PropertyTypeEnum.ChildCollection
                .Caption = "Online Report Information"
                .Description = "Online Report Information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityOnlineReports)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Unlike the other child lists, this one matches the parent Application against
                ' ReportId on the child. The relationship is OneToMany with an upper bound of 1.
                .Relationship.Add(New RelationshipPair("Application", "ReportId", True, ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListPI)

            Dim oObjectVPI As ObjectValuePropertyInfo
            oObjectVPI = New ObjectValuePropertyInfo
            With oObjectVPI
                ' No ColumnName is set here, unlike the stored properties above. The same is true
                ' of the three flags after it.
                .Name = "UserSetups"
                .Type = GetType(ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "User Setups"
                .Description = "This transient property displays the user setups."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oObjectVPI)

            'Permission Properties
            oBooleanVPI = New BooleanValuePropertyInfo
            With oBooleanVPI
                ' Both permission flags default to False, so an item starts with neither view nor
                ' run permission until they are set.
                .Name = "HasViewPermission"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Has VIEW Permission?"
                .Description = "This transient property specifies whether the user has permission to view the report."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            oSchema.Add(oBooleanVPI)

            oBooleanVPI = New BooleanValuePropertyInfo
            With oBooleanVPI
                .Name = "HasRunPermission"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Has RUN Permission?"
                .Description = "This transient property specifies whether the user has permission to run the report."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = False
            End With
            oSchema.Add(oBooleanVPI)

            oBooleanVPI = New BooleanValuePropertyInfo
            With oBooleanVPI
                .Name = "CanReportParameterBeRefreshed"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Can Report Parameter be Refreshed"
                .Description = "This transient property displays whether the report parameter can be refreshed or not"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            ' No DefaultValue is set here, unlike the two permission flags above.
            oSchema.Add(oBooleanVPI)


            '------------------------SCHEMA INITIALIZATION-----------------------------

            Me.Schemas.Add(oSchema)

        End Sub

#Region "    Collection Management    "

        ''' <summary>
        '''	Returns the ReportingApplication at the specified index.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex As Integer) As IReportingApplication Implements CALNENIX.API.ReportingInfo.IReportingApplications.Item

            Get
                ' An out-of-range index gives Nothing instead of an exception. A negative index,
                ' or one equal to Count, returns Nothing, so callers must test the result.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IReportingApplication)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Refils the collection using the provided Filter Criteria.
        ''' </summary>
        Public Overridable Overloads Sub Fill(Application As String)

            ' Reset comes first so criteria left from an earlier Fill do not combine with the new
            ' Application value and narrow the result. The parameterless Fill then sees only this
            ' one condition.
            Me.Filter.Reset()
            Me.Filter.Add("Application", Application)
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing ReportingApplication to the collection.
        ''' </summary>
        Public Overloads Function Add(Item As IReportingApplication) As Integer Implements IReportingApplications.Add
            MyBase.Add(DirectCast(Item, IBusinessObject))
            ' The index returned is Count - 1 after the add, so it points at the new item only
            ' when the add places it last. Adding to a list of 3 items returns 3.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Creates and adds a new ReportingApplication to the collection.
        ''' </summary>
        Function AddNew() As IReportingApplication Implements IReportingApplications.AddNew
            ' Me is cast to BindingList(Of IBusinessObject) so the call reaches the list's own
            ' AddNew. A bare AddNew() here would call this function again and recurse until the
            ' stack overflows. The list's AddNew creates the item and adds it to the collection.
            ' Unlike CreateNew, this method does not set IsNewObjectFlag.
            Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IReportingApplication)
        End Function

        ''' <summary>
        ''' Creates a new ReportingApplication flagged as a new object.
        ''' </summary>
        Function CreateNew() As IReportingApplication Implements IReportingApplications.CreateNew
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set before the item is returned, so callers of CreateNew always receive
            ' an object marked new. AddNew does not set this flag itself.
            oItem.IsNewObjectFlag = True
            Return DirectCast(oItem, IReportingApplication)
        End Function


        ''' <summary>
        ''' Removes the specified ReportingApplication from the collection.
        ''' </summary>
        Overloads Sub Remove(Item As IReportingApplication) Implements IReportingApplications.Remove
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub
#End Region

#End Region

        ''' <summary>
        '''Returns the generated propertydescriptor collection.
        ''' </summary>
        ''' <remarks>
        ''' Calling this function has the side effect of forcing the default .net reflection
        ''' to load the schema into the assembly when it otherwise wouldn't.
        ''' </remarks>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' These descriptors describe the item type resolved for IReportingApplication, not
            ' this collection type.
            Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(IReportingApplication))
            ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class
            ' of the item type be found. When no such method exists, the standard TypeDescriptor
            ' properties of that type are returned instead.
            Dim MI As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If MI Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(APIType)
            End If
            ' The target is Nothing because the method is Shared. The argument list is Nothing, so
            ' the method found must take no parameters.
            Return DirectCast(MI.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
