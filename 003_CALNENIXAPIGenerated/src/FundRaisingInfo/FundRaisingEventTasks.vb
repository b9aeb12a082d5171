' Defines a bindable, serializable collection of fund raising event task objects and the schema
' that maps each task property to a column of the FND_EVENT_TASK table. InitializeClass sets the
' list and item interfaces and resolves their implementation types through CALNENIX.Global.App.
' InitializeSchema reads _ListInterface.FullName, so InitializeClass must run before it. The typed
' members (Item, Add, AddNew, CreateNew, Remove, Fill) pass through to BusinessObjectCollection
' and cast results to IFundRaisingEventTask. The schema also declares how a task links to its
' customers, activities, procurements, event detail and event master by matching property values.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, and Bindable and
    ''' ListBindable allow the collection to be used as a data-binding list source.
    ''' </summary>
    <Serializable(),
      System.ComponentModel.Bindable(True),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Description("A collection of Fund Raising Event Task objects")> _
    Public Class FundRaisingEventTasks
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventTasks

#Region "Constructors"
        ''' <summary>
        ''' Parameterless constructor that leaves all setup to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Builds a collection scoped to an organization and organization unit by passing both
        ''' identifiers straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a collection that carries a name and a parent business object. When the name is
        ''' non-empty, InitializeClass keeps it instead of the default name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the Serializable attribute. It hands the stored
        ''' state to the base class and adds nothing of its own.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, _
                       context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


#End Region

#Region "Type Descriptor"
        ''' <summary>
        ''' Sets the collection identity before the schema is built. InitializeSchema names its
        ''' schema from _ListInterface.FullName, so _ListInterface must already be assigned here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is used only when none was given. A name passed to the (Name,
            ' ParentObject) constructor is left as it is.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventTasks"

            ' Tags the collection with the FundRaisingInfo namespace value from the enumeration.
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

            ' Set up the list implementor
            Me._ListInterface = GetType(IFundRaisingEventTasks)
            ' The concrete list type is looked up by interface at run time, so the implementing
            ' class can change without changing this file.
            Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)


            ' Set up the item implementor
            Me._ItemInterface = GetType(IFundRaisingEventTask)
            ' The item type is resolved the same way. CreateNew and AddNew cast their results to
            ' IFundRaisingEventTask, so that cast succeeds only if the resolved type implements
            ' this interface.
            Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub
#End Region

#Region "Collection Methods"
        ''' <summary>
        ''' Typed default indexer. An out-of-range index returns Nothing instead of throwing, so
        ''' callers must check the result for Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventTask Implements IFundRaisingEventTasks.Item
            Get
                ' Both bounds are checked against Items.Count. With 3 items, indexes 0 to 2 return
                ' an object, while -1 or 3 go to the Nothing branch. And evaluates both sides,
                ' which is harmless here because neither side has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to the task interface. The cast fails with
                    ' InvalidCastException if a stored object does not implement
                    ' IFundRaisingEventTask.
                    Return CType(MyBase.Item(nIndex), IFundRaisingEventTask)
                Else
                    ' An empty collection reaches this branch for every index.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads tasks that match one task id. The shared Filter is reset, given only the id
        ''' criterion, and then the parameterless Fill runs, so this order decides which criteria
        ''' apply.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventTaskId As Long) Implements IFundRaisingEventTasks.Fill

            ' this will clear any other find parameters
            Me.Filter.Reset()
            ' The key "FundRaisingEventTaskId" must match the Name of the key property declared in
            ' InitializeSchema.
            Me.Filter.Add("FundRaisingEventTaskId", FundRaisingEventTaskId)
            ' Runs the base Fill with the filter just built. Any criteria a caller added before
            ' this call are already gone.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Typed wrapper over the base Add. The returned index is read from Count after the add, so
        ''' the first item in an empty collection returns 0.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingEventTask) As Integer Implements IFundRaisingEventTasks.Add
            ' Add it to the base collection
            MyBase.Add(Item)

            ' The item is added to the end so return the end index
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Delegates creation to the base AddNew and exposes the result through the task interface.
        ''' </summary>
        Public Overloads Function AddNew() As IFundRaisingEventTask Implements IFundRaisingEventTasks.AddNew
            Return CType(MyBase.AddNew(), IFundRaisingEventTask)
        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew and marks it as new before returning it as a task.
        ''' </summary>
        Public Overloads Function CreateNew() As IFundRaisingEventTask Implements IFundRaisingEventTasks.CreateNew
            Dim obj As IBusinessObject

            ' BaseCreateNew supplies the object, which is then typed only as IBusinessObject until
            ' the final cast.
            obj = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set explicitly on each object this method returns.
            obj.IsNewObjectFlag = True
            Return CType(obj, IFundRaisingEventTask)
        End Function

        ''' <summary>
        ''' Typed wrapper that passes the item to the base Remove unchanged.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IFundRaisingEventTask) Implements IFundRaisingEventTasks.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "InitializeSchema"
        ''' <summary>
        ''' Builds one schema describing the task record and appends it to Schemas. Each property
        ''' info maps a property Name to a ColumnName. Relationship entries refer to these names as
        ''' strings, so renaming a property here also requires updating every RelationshipPair that
        ''' uses the old name.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema

            ' A new Schema is created on every call, so each run appends a separate schema object.
            oSchema = New Schema
            ' The schema name comes from the list interface set in InitializeClass. If
            ' _ListInterface were still Nothing, this line would throw.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Event Task"
            ' All column-backed properties below read from and write to this table.
            oSchema.TableName = "FND_EVENT_TASK"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' ===========================
            Dim FundRaisingEventTaskId As New LongValuePropertyInfo
            ' The key property is the only one given a KeyPosition, and it is flagged
            ' auto-numbered with the number generated up front.
            With FundRaisingEventTaskId
                .Name = "FundRaisingEventTaskId"
                .ColumnName = "FND_EVENT_TASK_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Task Id"
                .Description = "Fund Raising Event Task Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                ' KeyPosition 1 makes this the first and only key column of the record.
                .KeyPosition = 1
                ' The 12-digit bounds used here and on several other long ids allow values from
                ' -999999999999 to 999999999999.
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(FundRaisingEventTaskId)

            ' ===========================
            Dim FundRaisingEventCommitteeId As New LongValuePropertyInfo
            ' Committee id has the same numeric range as the key but is not required.
            With FundRaisingEventCommitteeId
                .Name = "FundRaisingEventCommitteeId"
                .ColumnName = "FND_EVENT_COMMITTEE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Committee Id"
                .Description = "Fund Raising Event Committee Id"
                .IsValueType = True
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(FundRaisingEventCommitteeId)

            ' ===========================
            Dim TaskSequenceNumber As New StringValuePropertyInfo
            ' Sequence number is declared as a required string limited to 4 characters.
            With TaskSequenceNumber
                .Name = "TaskSequenceNumber"
                .ColumnName = "TASK_SEQ_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Task Sequence Number"
                .Description = "Task Sequence Number"
                .IsValueType = True
                .IsRequired = True
                ' A value such as "0012" fits within this limit, while a fifth character goes over
                ' it.
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "int"
            End With
            oSchema.Add(TaskSequenceNumber)

            ' ===========================
            Dim TaskDescription As New StringValuePropertyInfo
            With TaskDescription
                .Name = "TaskDescription"
                .ColumnName = "TASK_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Task Description"
                .Description = "Task Description"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(TaskDescription)

            ' ===========================
            Dim AssignedMasterCustomerId As New StringValuePropertyInfo
            ' Assigned customer master id is required and searchable. Together with
            ' AssignedSubCustomerId, it forms the pair used by the AssignedCustomer relationship.
            With AssignedMasterCustomerId
                .Name = "AssignedMasterCustomerId"
                .ColumnName = "ASSIGNED_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Assigned Master ID"
                .Description = "Assigned Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from a runtime parameter rather than a constant, so it
                ' is fixed at the moment InitializeSchema runs.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                ' The uppercase rule and the left padding with the character "0" below are
                ' declared as settings of this property. ProspectAssignedMasterCustomerId repeats
                ' the same settings.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.StringLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(AssignedMasterCustomerId)

            ' ===========================
            Dim AssignedSubCustomerId As New IntegerValuePropertyInfo
            ' Sub customer id is an Integer limited to -999 through 999. It is required here,
            ' while the prospect counterpart is not.
            With AssignedSubCustomerId
                .Name = "AssignedSubCustomerId"
                .ColumnName = "ASSIGNED_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Assigned Sub Customer ID"
                .Description = "Assigned Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(AssignedSubCustomerId)

            ' ===========================
            Dim Subject As New StringValuePropertyInfo
            ' Subject is required, limited to 100 characters, and available for advanced search.
            With Subject
                .Name = "Subject"
                .ColumnName = "SUBJECT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Subject"
                .Description = "Subject"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "SHORT_MESSAGE_TEXT"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(Subject)

            ' ===========================
            Dim DateAssigned As New DateValuePropertyInfo
            ' DateAssigned, StartDate and CompletedDate are optional Date values. Only
            ' CompletedDate is marked for advanced search.
            With DateAssigned
                .Name = "DateAssigned"
                .ColumnName = "ASSIGNED_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Assigned Date"
                .Description = "Date Assigned"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "datetime"
            End With
            oSchema.Add(DateAssigned)

            ' ===========================
            Dim StartDate As New DateValuePropertyInfo
            With StartDate
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Start Date"
                .Description = "Start Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "datetime"
            End With
            oSchema.Add(StartDate)

            ' ===========================
            Dim StartDateReqFlag As New BooleanValuePropertyInfo
            ' Boolean flag stored in START_DATE_REQ_FLAG with a YES_NO type reference.
            ' CompletedDateReqFlag below follows the same pattern.
            With StartDateReqFlag
                .Name = "StartDateReqFlag"
                .ColumnName = "START_DATE_REQ_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Not Required"
                .Description = "Start Date Required Flag"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(StartDateReqFlag)

            ' ===========================
            Dim CompletedDate As New DateValuePropertyInfo
            With CompletedDate
                .Name = "CompletedDate"
                .ColumnName = "COMPLETED_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Completed Date"
                .Description = "Completed Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(CompletedDate)

            ' ===========================
            Dim CompletedDateReqFlag As New BooleanValuePropertyInfo
            With CompletedDateReqFlag
                .Name = "CompletedDateReqFlag"
                .ColumnName = "COMPLETED_DATE_REQ_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Not Required"
                .Description = "Completed Date Required Flag"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(CompletedDateReqFlag)

            ' ===========================
            Dim ProspectAssignedMasterCustomerId As New StringValuePropertyInfo
            ' The prospect customer id pair mirrors the assigned customer pair but is optional. It
            ' feeds the ProspectCustomer relationship.
            With ProspectAssignedMasterCustomerId
                .Name = "ProspectAssignedMasterCustomerId"
                .ColumnName = "PROSPECT_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Prospect Assigned Master Customer Id"
                .Description = "Prospect Assigned Master Customer Id"
                .IsValueType = True
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.StringLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(ProspectAssignedMasterCustomerId)

            ' ===========================
            Dim ProspectAssignedSubCustomerId As New IntegerValuePropertyInfo
            With ProspectAssignedSubCustomerId
                .Name = "ProspectAssignedSubCustomerId"
                .ColumnName = "PROSPECT_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Prospect Assigned Sub Customer Id"
                .Description = "Prospect Assigned Sub Customer Id"
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(ProspectAssignedSubCustomerId)

            ' ===========================
            Dim AddedBy As New StringValuePropertyInfo
            ' Audit user columns are uppercased and limited to 20 characters. AddedBy is required
            ' and ChangedBy is not.
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(AddedBy)

            ' ===========================
            Dim AddedOn As New DateValuePropertyInfo
            ' AddedOn is required and has a default value.
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' The default is evaluated once, when InitializeSchema runs. It holds the date of
                ' that run, with no time part, not the date each record is created.
                .DefaultValue = System.DateTime.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "datetime"
            End With
            oSchema.Add(AddedOn)

            ' ===========================
            Dim ChangedBy As New StringValuePropertyInfo
            ' ChangedBy and ChangedOn are optional, unlike the required Added pair.
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(ChangedBy)

            ' ===========================
            Dim ChangedOn As New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "datetime"
            End With
            oSchema.Add(ChangedOn)

            ' ===========================
            Dim ConcurrencyId As New LongValuePropertyInfo
            ' Required long concurrency column with the same 12-digit range as the ids.
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(ConcurrencyId)

            ' ===========================
            Dim NeededDate As New DateValuePropertyInfo
            ' Needed-by date is optional and maps to NEEDED_BY_DATE.
            With NeededDate
                .Name = "NeededDate"
                .ColumnName = "NEEDED_BY_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Need By"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "int"
            End With
            oSchema.Add(NeededDate)

            ' ===========================
            Dim CompletedFlag As New BooleanValuePropertyInfo
            With CompletedFlag
                .Name = "CompletedFlag"
                .ColumnName = "COMPLETED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Completed Flag"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(CompletedFlag)

            ' ===========================
            Dim FundRaisingEventDetailId As New LongValuePropertyInfo
            ' The event detail id is required and has no MinValue or MaxValue set, unlike the
            ' other long ids. The EventDetailInfo relationship matches on it.
            With FundRaisingEventDetailId
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Event Detail Id"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(FundRaisingEventDetailId)

            ' ===========================
            Dim FundRaisingEventMasterId As New LongValuePropertyInfo
            ' The event master id is required. The EventDetailInfo relationship does not use it;
            ' the FundRaisingFunctionInfo relationship does.
            With FundRaisingEventMasterId
                .Name = "FundRaisingEventMasterId"
                .ColumnName = "FND_EVENT_MASTER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Master Id"
                .Description = "Fund Raising Event Master Id"
                .IsValueType = True
                .IsRequired = True
                ' The lower bound is 0 here, so negative master ids fall outside the declared
                ' range, unlike the other long ids that allow negatives.
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(FundRaisingEventMasterId)

            ' ===========================
            Dim TaskTypeCode As New CodePropertyInfo
            ' Code-valued properties are typed as AppCode and carry lookup parameters.
            ' TaskTypeCode and TaskStatus are required, and TaskPriority is not.
            With TaskTypeCode
                .Name = "TaskTypeCode"
                .ColumnName = "TASK_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Task Type"
                .Description = "Task Type Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.PrivateReadPublicSet
                ' The Type parameter selects the TASK_TYPE code set, and the SUBSYSTEM parameter
                ' selects FND. The other two code properties follow the same pattern.
                .Parameters.Add( _
                    New CodeParameter("Type", "TASK_TYPE", False))
                .Parameters.Add( _
                    New CodeParameter("SUBSYSTEM", "FND", False))
            End With
            oSchema.Add(TaskTypeCode)

            ' ===========================
            Dim TaskStatus As New CodePropertyInfo
            ' Task status uses the TASK_STATUS code set and, unlike task type, is available for
            ' advanced search.
            With TaskStatus
                .Name = "TaskStatus"
                .ColumnName = "TASK_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Task Status"
                .Description = "Task Status"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.PrivateReadPublicSet
                .Parameters.Add( _
                    New CodeParameter("Type", "TASK_STATUS", False))
                .Parameters.Add( _
                    New CodeParameter("SUBSYSTEM", "FND", False))
            End With
            oSchema.Add(TaskStatus)

            ' ===========================
            Dim TaskPriority As New CodePropertyInfo
            ' Task priority uses the TASK_PRIORITY code set, and it is the only optional one of
            ' the three code properties.
            With TaskPriority
                .Name = "TaskPriority"
                .ColumnName = "TASK_PRIORITY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Task Priority"
                .Description = "Task Priority"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.PrivateReadPublicSet
                .Parameters.Add( _
                   New CodeParameter("Type", "TASK_PRIORITY", False))
                .Parameters.Add( _
                    New CodeParameter("SUBSYSTEM", "FND", False))
            End With
            oSchema.Add(TaskPriority)

            ' ===========================
            Dim ProspectCustomer As New ListPropertyInfo
            ' Links a task to zero or one customer record through the prospect id pair. The link
            ' is loaded on demand.
            With ProspectCustomer
                .Name = "ProspectCustomer"
                ' The item type is ICustomer, while TargetCollectionInterface below names the
                ' ICustomers collection that is searched.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(CALNENIX.API.CustomerInfo.ICustomers)
                ' MinOccurs 0 and MaxOccurs 1 declare that the link is optional and yields at most
                ' one customer.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each RelationshipPair matches a property of this task to a property of the
                ' target, with OnFill and OnSet combined as bit flags. Both pairs must match,
                ' because a master id alone does not identify a customer without its sub id.
                .Relationship.Add( _
                    New RelationshipPair("ProspectAssignedMasterCustomerId", _
                                         "MasterCustomerId", True, _
                                         ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                .Relationship.Add( _
                   New RelationshipPair("ProspectAssignedSubCustomerId", _
                                        "SubCustomerId", True, _
                                        ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                ' InitializeOnDemand is the relationship type chosen for this single-record
                ' lookup. The child collections below use CollectionCascadeDelete instead.
                .Relationship.RelationshipType = _
                    RelationshipTypeEnum.InitializeOnDemand
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(ProspectCustomer)

            ' ===========================
            Dim AssignedCustomer As New ListPropertyInfo
            ' Same customer link as ProspectCustomer, but keyed on the required assigned customer
            ' id pair.
            With AssignedCustomer
                .Name = "AssignedCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add( _
                    New RelationshipPair("AssignedMasterCustomerId", _
                                         "MasterCustomerId", True, _
                                         ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                .Relationship.Add( _
                   New RelationshipPair("AssignedSubCustomerId", _
                                        "SubCustomerId", True, _
                                        ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                .Relationship.RelationshipType = _
                    RelationshipTypeEnum.InitializeOnDemand
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(AssignedCustomer)

            ' ===========================
            Dim TaskActivities As New ListPropertyInfo
            ' Child collection of activities, matched on FundRaisingEventTaskId, so it depends on
            ' the key property declared first.
            With TaskActivities
                .Name = "TaskActivities"
                .Type = GetType(IFundRaisingEventTaskActivities)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = "TaskActivity"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(IFundRaisingEventTaskActivities)
                .Relationship.MinOccurs = 0
                ' MaxOccurs is 0 here and on TaskProcurements, while each single-record lookup in
                ' this schema uses 1.
                .Relationship.MaxOccurs = 0
                .Relationship.Add( _
                    New RelationshipPair("FundRaisingEventTaskId", _
                                         "FundRaisingEventTaskId", True, _
                                         ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                ' The two collections keyed by this task's id use CollectionCascadeDelete as their
                ' relationship type.
                .Relationship.RelationshipType = RelationshipTypeEnum.CollectionCascadeDelete
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(TaskActivities)

            ' ===========================
            Dim EventDetailInfo As New ListPropertyInfo
            ' Loads at most one event detail on demand by matching FundRaisingEventDetailId on
            ' both sides.
            With EventDetailInfo
                .Name = "EventDetailInfo"
                .Type = GetType(IFundRaisingEventDetail)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = "Event Detail"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add( _
                    New RelationshipPair("FundRaisingEventDetailId", _
                                         "FundRaisingEventDetailId", True, _
                                         ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                .Relationship.RelationshipType = RelationshipTypeEnum.InitializeOnDemand
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(EventDetailInfo)

            ' ===========================
            Dim TaskProcurements As New ListPropertyInfo
            ' Procurements are linked exactly like TaskActivities: matched on the task id and
            ' using CollectionCascadeDelete.
            With TaskProcurements
                .Name = "TaskProcurements"
                .Type = GetType(IFundRaisingProcurements)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = "Task Procurements"
                .Description = "Task Procurements"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(IFundRaisingProcurements)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add( _
                    New RelationshipPair("FundRaisingEventTaskId", _
                                         "FundRaisingEventTaskId", True, _
                                         ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                .Relationship.RelationshipType = RelationshipTypeEnum.CollectionCascadeDelete
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(TaskProcurements)

            ' ===========================
            Dim FundRaisingFunctionInfo As New ListPropertyInfo
            ' Links to at most one event master record through FundRaisingEventMasterId, using the
            ' IFundRaisingEventMasters collection, and loads it on demand.
            With FundRaisingFunctionInfo
                .Name = "FundRaisingFunctionInfo"
                .Type = GetType(IFundRaisingEventMaster)
                .PropertyType = PropertyTypeEnum.Collection
                .Caption = "FundRaising Function Info"
                .Description = "FundRaising Function Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(IFundRaisingEventMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add( _
                    New RelationshipPair("FundRaisingEventMasterId", _
                                         "FundRaisingEventMasterId", True, _
                                         ValuePropogationFlags.OnFill Or ValuePropogationFlags.OnSet))
                .Relationship.RelationshipType = RelationshipTypeEnum.InitializeOnDemand
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(FundRaisingFunctionInfo)

            ' ===========================
            Dim ProspectName As New StringValuePropertyInfo
            ' ProspectName has no ColumnName set, unlike the properties above that map to table
            ' columns.
            With ProspectName
                .Name = "ProspectName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PrivateReadPublicSet
            End With
            oSchema.Add(ProspectName)


            'append to the schema list 
            Me.Schemas.Add(oSchema)

        End Sub
#End Region

#Region "Property Descriptors - for data binding"
        ''' <summary>
        ''' Returns the bindable properties of a single task for data binding. If the resolved item
        ''' type exposes its own public static PropertyDescriptors method, that method is used.
        ''' Otherwise the standard TypeDescriptor properties of the type are returned.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objAPI As Type
            Dim miMethod As System.Reflection.MethodInfo

            ' The item type is resolved independently of any instance, because this method is
            ' Shared and cannot read _ItemType.
            objAPI = CALNENIX.Global.App.GetAPITypeForInterface(GetType(IFundRaisingEventTask))
            ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors declared on
            ' a base class of the resolved type. If several overloads share the name, GetMethod
            ' raises AmbiguousMatchException.
            miMethod = objAPI.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When no such method exists, reflection over the type's public properties is the
            ' fallback.
            If miMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objAPI)
            Else
                ' The target is Nothing because the method is static, and no arguments are passed,
                ' so the method found must take no parameters. Its result must be a
                ' PropertyDescriptorCollection, or the cast throws.
                Return CType(miMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class
End Namespace
