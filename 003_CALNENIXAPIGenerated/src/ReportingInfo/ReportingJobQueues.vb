' Holds reporting job queue business objects, mapped to the TRS_JOB_QUEUE table, as a typed list
' on top of the shared business object collection base. InitializeClass stores the list and item
' interfaces and resolves their concrete types at runtime. InitializeSchema then builds the
' column, key and relationship metadata from the stored list interface, so InitializeClass must
' run first. Fill narrows a load to one job queue by resetting the shared Filter and adding a
' JobQueue criterion before the parameterless Fill runs. Most other members pass through to the
' base class and convert results to the job queue interfaces, while the shared PropertyDescriptors
' gets its descriptors from the resolved item type.
Namespace ReportingInfo
'''--------------------------------------------------------------------------------
''' <summary>
''' A collection of ReportingJobQueue objects.
''' </summary>
''' <remarks></remarks>
'''--------------------------------------------------------------------------------
<Serializable()> _
<System.ComponentModel.Description("A collection of ReportingJobQueue objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class ReportingJobQueues
    Inherits API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ReportingInfo.IReportingJobQueues


#Region " Constructors "
    ''''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor: ReportingJobQueues
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''''--------------------------------------------------------------------------------
    Public Sub New()
        ' Leaves the name to the base class; if it is still zero-length when InitializeClass runs,
        ' it becomes "ReportingJobQueues".
        MyBase.New()
    End Sub
    ''''-------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor: ReportingJobQueues
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks>
    ''' </remarks>
    ''''-------------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Passes both identifiers straight to the base constructor; this class adds no checks of
        ' its own on them.
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor: ReportingJobQueues
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="ParentObject"></param>
    ''' <remarks>
    ''' </remarks>
    ''''--------------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
        ' A non-empty Name given here survives InitializeClass, which only replaces a zero-length
        ' name: New("Queues", parent) keeps "Queues", while New("", parent) ends up as
        ' "ReportingJobQueues".
        MyBase.New(Name, ParentObject)
    End Sub
    ''''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor: ReportingJobQueues
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks>
    ''' </remarks>
    ''''--------------------------------------------------------------------------------
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization goes entirely through the base constructor, which receives the
        ' SerializationInfo and StreamingContext unchanged.
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Initialize "
    ''''-------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes generic properties of the class.
    ''' </summary>
    ''' <remarks></remarks>
    ''''-------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()
        ' Checked rather than assigned outright so that a name chosen by a constructor is not
        ' overwritten.
        If Me.Name.Length = 0 Then Me.Name = "ReportingJobQueues"
        ' Tags the collection with the ReportingInfo namespace value from the shared enumeration.
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ReportingInfo
        ' Initialize the metadata
        Me._ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobQueues)
        ' _ListInterface must already be set, since it is the lookup argument here;
        ' InitializeSchema later reads its FullName as the schema name.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobQueue)
        ' The item type is resolved the same way, from the interface rather than a named class;
        ' the shared PropertyDescriptors repeats this lookup because it has no instance fields to
        ' read.
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region

#Region " Properties "
    '*******************************************************************************
    ' Methods
    '*******************************************************************************
#Region " Methods "

    '*******************************************************************************
    ' Item - Return the specified item from the collection.
    '*******************************************************************************
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobQueue Implements CALNENIX.API.ReportingInfo.IReportingJobQueues.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing: with three items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing. The bound comes from Items.Count,
            ' whereas Add reports its index from Count.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The base item is returned through the IReportingJobQueue return type of this
                ' property.
                Return MyBase.Item(nIndex)
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Loads only the rows for one job queue, by setting the shared Filter and then running the
    ''' ordinary Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal JobQueue As String) Implements CALNENIX.API.ReportingInfo.IReportingJobQueues.Fill
        ' Clears any criteria left from an earlier call, so only this JobQueue value narrows the
        ' load.
        Me.Filter.Reset()
        ' "JobQueue" is the schema property mapped to the JOB_QUEUE column, which is also the key
        ' at position 1.
        Me.Filter.Add("JobQueue", JobQueue)
        ' Calls the parameterless Fill overload, which runs with the filter set just above.
        Me.Fill()
    End Sub
    ''' <summary>
    ''' Gives callers the position of the new item, taken from the count after the base Add.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobQueue) As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobQueues.Add
        MyBase.Add(Item)
        ' The index is derived as Count - 1: adding to a collection of two items returns 2.
        Return (Me.Count - 1)
    End Function
    ''' <summary>
    ''' Both the creation and the placement of the new item come from the base AddNew; this method
    ''' only returns it as IReportingJobQueue.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobQueue Implements CALNENIX.API.ReportingInfo.IReportingJobQueues.AddNew
        Return MyBase.AddNew()
    End Function
    ''' <summary>
    ''' Unlike AddNew, this method makes no call to Add; it only creates the object and flags it.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobQueue Implements CALNENIX.API.ReportingInfo.IReportingJobQueues.CreateNew
        Dim oJobQueue As API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' IsNewObjectFlag is set here, on the object returned by BaseCreateNew, before the caller
        ' receives it.
        oJobQueue.IsNewObjectFlag = True
        ' The value is declared as IBusinessObject, so returning it as IReportingJobQueue is a
        ' runtime conversion, which fails with InvalidCastException if the object does not
        ' implement that interface.
        Return oJobQueue
    End Function
    ''' <summary>
    ''' Removal is delegated to the base collection unchanged.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobQueue) Implements CALNENIX.API.ReportingInfo.IReportingJobQueues.Remove
        MyBase.Remove(Item)
    End Sub
#End Region
#End Region

#Region " Schema Definition "
    ''''-------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes the schema definition.
    ''' </summary>
    ''' <remarks></remarks>
    ''''-------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        ' Builds the single schema for this list: one table, its value columns, three list
        ' relationships and two object properties.
        Dim oSchema As API.Core.ISchema = New API.Core.Schema
        ' The schema is named after the list interface, so _ListInterface must have been set by
        ' InitializeClass before this runs.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Reporting Job Queue"
        ' Every column-backed property below names a column of this table.
        oSchema.TableName = "TRS_JOB_QUEUE"
        oSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

        ' Required, at most 40 characters, and the only property here made available for advanced
        ' search.
        Dim VPI_Sort1 As New API.Core.StringValuePropertyInfo() With {.Name = "JobQueueName", .ColumnName = "JOB_QUEUE_NAME", .Type = GetType(System.String), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Job Queue", .Description = "This value property displays the job queue's name.", .IsValueType = True, .IsRequired = True, .MaxLength = 40, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "varchar"}
        VPI_Sort1.IsAvailableforAdvancedSearch = True
        oSchema.Add(VPI_Sort1)

        ' This is one of three YES_NO flags, along with JobsOnHoldFlag and DefaultQueueFlag.
        Dim VPI_Sort2 As New API.Core.BooleanValuePropertyInfo() With {.Name = "ActiveFlag", .ColumnName = "ACTIVE_FLAG", .Type = GetType(System.Boolean), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Active", .Description = "This value property allows for the setting of the Active flag.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "YES_NO"}
        oSchema.Add(VPI_Sort2)

        ' The schema entry carries the Name JobsOnHoldFlag; the variable name has no effect,
        ' because only the object passed to Add is kept.
        Dim param_SearchListOnlyFlag As New API.Core.BooleanValuePropertyInfo() With {.Name = "JobsOnHoldFlag", .ColumnName = "JOBS_ON_HOLD_FLAG", .Type = GetType(System.Boolean), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Jobs On Hold", .Description = "This value property allows for the setting of the Jobs On Hold flag.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "YES_NO"}
        oSchema.Add(param_SearchListOnlyFlag)

        Dim VPI_Sort4 As New API.Core.StringValuePropertyInfo() With {.Name = "IpAddress", .ColumnName = "IP_ADDRESS", .Type = GetType(System.String), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "IP Address", .Description = "This value property displays the IP address.", .IsValueType = True, .MaxLength = 20, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "varchar"}
        oSchema.Add(VPI_Sort4)

        ' A required Int32 with MinValue -99 and MaxValue 99, stored under TypeRef "numeric".
        Dim VPI_Sort5 As New API.Core.IntegerValuePropertyInfo() With {.Name = "MaxJobsAllowed", .ColumnName = "MAX_JOBS_ALLOWED", .Type = GetType(System.Int32), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Max Jobs Allowed", .Description = "This value property displays the maximum amount of jobs allowed.", .IsValueType = True, .IsRequired = True, .MinValue = -99, .MaxValue = 99, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "numeric"}
        oSchema.Add(VPI_Sort5)

        ' AddedBy is required and forced to upper case, while ChangedBy below has the same rules
        ' except that it is not required.
        Dim VPI_AddedBy As New API.Core.StringValuePropertyInfo() With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(System.String), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Added by", .Description = "This value property displays the name of the person who added the record.", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "USER_ID"}
        oSchema.Add(VPI_AddedBy)

        Dim VPI_AddedOn As New API.Core.DateValuePropertyInfo() With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(System.DateTime), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Added on", .Description = "This value property displays the date the record was added.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "datetime"}
        oSchema.Add(VPI_AddedOn)

        Dim VPI_ChangedBy As New API.Core.StringValuePropertyInfo() With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(System.String), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Modified by", .Description = "This value property displays the name of the person who last modified the record.", .IsValueType = True, .MaxLength = 20, .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "USER_ID"}
        oSchema.Add(VPI_ChangedBy)

        Dim VPI_ChangedOn As New API.Core.DateValuePropertyInfo() With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(System.DateTime), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Modified on", .Description = "This value property displays the date the record was last modified.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "datetime"}
        oSchema.Add(VPI_ChangedOn)

        ' MaxValue has twelve digits, which does not fit an Int32 but does fit an Int64, the Type
        ' given here.
        Dim VPI_ConcurrencyId As New API.Core.LongValuePropertyInfo() With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(System.Int64), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Concurrency ID", .Description = "This value property displays the concurrency ID.", .IsValueType = True, .MinValue = 0, .MaxValue = 999999999999, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "CONCURRENCY_ID"}
        oSchema.Add(VPI_ConcurrencyId)

        Dim VPI_Sort3 As New API.Core.BooleanValuePropertyInfo() With {.Name = "DefaultQueueFlag", .ColumnName = "DEFAULT_QUEUE_FLAG", .Type = GetType(System.Boolean), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Default Queue", .Description = "This value property allows for the setting of the Default Queue flag.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "YES_NO"}
        oSchema.Add(VPI_Sort3)

        ' JobQueue is the only property with a KeyPosition; the Fill overload filters on it, and
        ' all three relationships below join on it.
        Dim VPI_JobQueue As New API.Core.StringValuePropertyInfo() With {.Name = "JobQueue", .ColumnName = "JOB_QUEUE", .Type = GetType(System.String), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Job Queue", .Description = "This value property displays the job queue.", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly, .TypeRef = "CODE_CODE"}
        oSchema.Add(VPI_JobQueue)

        ' These child jobs are linked to each queue through the relationship configured on the
        ' following lines.
        Dim lpi_ReportingJobs As New API.Core.ListPropertyInfo() With {.Name = "ReportingJobs", .Type = GetType(CALNENIX.API.ReportingInfo.IReportingJobs), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty, .Caption = "", .Description = "This list property displays the reporting jobs.", .IsValueType = False}
        lpi_ReportingJobs.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobs)
        lpi_ReportingJobs.Relationship.MinOccurs = 0
        lpi_ReportingJobs.Relationship.MaxOccurs = 0
        ' Matches the JobQueue of the parent to the JobQueue of each child, with ParentToChild
        ' propagation.
        lpi_ReportingJobs.Relationship.Add(New API.Core.RelationshipPair("JobQueue", "JobQueue", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
        ' MinOccurs and MaxOccurs are both set to 0 above, and the type is set to
        ' ValueRelationship.
        lpi_ReportingJobs.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ValueRelationship
        lpi_ReportingJobs.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        oSchema.Add(lpi_ReportingJobs)

        ' Built with the same pattern as ReportingJobs: the same JobQueue pair, ParentToChild
        ' propagation and ValueRelationship type.
        Dim lpi_ReportingUserSetupList As New API.Core.ListPropertyInfo() With {.Name = "UserSetupList", .Type = GetType(CALNENIX.API.ReportingInfo.IReportingUserSetupList), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty, .Caption = "", .Description = "This list property displays the user setup list.", .IsValueType = False}
        lpi_ReportingUserSetupList.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserSetupList)
        lpi_ReportingUserSetupList.Relationship.MinOccurs = 0
        lpi_ReportingUserSetupList.Relationship.MaxOccurs = 0
        lpi_ReportingUserSetupList.Relationship.Add(New API.Core.RelationshipPair("JobQueue", "JobQueue", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
        lpi_ReportingUserSetupList.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ValueRelationship
        lpi_ReportingUserSetupList.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        oSchema.Add(lpi_ReportingUserSetupList)

        ' Targets this same list interface, IReportingJobQueues, so the relationship joins job
        ' queue records to other job queue records.
        Dim lpi_JobQueueInfo As New API.Core.ListPropertyInfo() With {.Name = "JobQueueInfo", .Type = GetType(CALNENIX.API.ReportingInfo.IReportingJobQueues), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty, .Caption = "Job Queue Info", .Description = "This list property displays information about the job queue.", .IsValueType = False}
        lpi_JobQueueInfo.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobQueues)
        lpi_JobQueueInfo.Relationship.MinOccurs = 0
        lpi_JobQueueInfo.Relationship.MaxOccurs = 0
        ' This relation links records that share the same JobQueue value. Propagation is
        ' None, so no value is copied between the linked records.
        lpi_JobQueueInfo.Relationship.Add(New API.Core.RelationshipPair("JobQueue", "JobQueue", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
        ' Unlike the two lists above, this relationship is OneToMany rather than
        ' ValueRelationship.
        lpi_JobQueueInfo.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
        lpi_JobQueueInfo.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        oSchema.Add(lpi_JobQueueInfo)

        ' No ColumnName is set, unlike the table-backed properties above, even though its Type is
        ' a job collection interface and IsValueType is True.
        Dim TPI_JobsInProcess As New API.Core.ObjectValuePropertyInfo() With {.Name = "JobsInProcess", .Type = GetType(CALNENIX.API.ReportingInfo.IReportingJobs), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "JobsInProcess", .Description = "This transient property displays the jobs already in progress.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly}
        oSchema.Add(TPI_JobsInProcess)

        ' Also has no column, and its Type is this same list interface.
        Dim TPI_JobQueues As New API.Core.ObjectValuePropertyInfo() With {.Name = "JobQueues", .Type = GetType(CALNENIX.API.ReportingInfo.IReportingJobQueues), .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty, .Caption = "Job Queues", .Description = "This transient property displays thhe job queues.", .IsValueType = True, .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly}
        oSchema.Add(TPI_JobQueues)

        ' Only the schema added to Schemas is retained; oSchema and the property info variables
        ' are local to this method.
        Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' A shared method, so it cannot use _ItemType; it resolves the item type again from
    ''' IReportingJobQueue.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim Item As System.Type
        Dim GetPropertyDescriptors As System.Reflection.MethodInfo

        Item = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobQueue))
        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found as well.
        GetPropertyDescriptors = Item.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If GetPropertyDescriptors Is Nothing Then
            ' If the item type exposes no such method, the descriptors come from TypeDescriptor
            ' for that type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(Item)
        Else
            ' The target is Nothing because the method is static, and no arguments are passed; the
            ' Object result is returned as a PropertyDescriptorCollection.
            Return GetPropertyDescriptors.Invoke(Nothing, Nothing)
        End If

    End Function

#End Region

End Class
End Namespace
