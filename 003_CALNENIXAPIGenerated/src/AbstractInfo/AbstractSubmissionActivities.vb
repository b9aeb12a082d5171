' Defines a typed, data-bindable collection of abstract submission activity records, each mapped
' onto a row of the ABS_SUBMISSION_ACTIVITY table. InitializeClass sets the collection name and
' namespace, and resolves the list and item interfaces to the concrete types the base collection
' builds. InitializeSchema then describes every column the item carries: key, foreign key, status
' codes and audit fields, each with its ranges, lengths and read-only rules. InitializeSchema
' reads _ListInterface, so it depends on InitializeClass having run first. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap base calls and cast the results to the item interface,
' and Fill by id narrows the base Filter before loading.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

#Region " AbstractSubmissionActivities Collection "

    ''' <summary>
    ''' Serializable lets instances pass through .NET serialization. ListBindable and Bindable mark
    ''' the collection as a list that designers and data-binding controls can bind to.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of Abstract Submission Activity objects"), _
    System.ComponentModel.Bindable(True)> _
    Public Class AbstractSubmissionActivities
        Inherits BusinessObjectCollection

        Implements API.AbstractInfo.IAbstractSubmissionActivities

#Region " Public Interface "

#Region " Constructors "

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AbstractSubmissionActivities"/> class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AbstractSubmissionActivities"/> class.
        ''' </summary>
        ''' <param name="OrgId">The org id.</param>
        ''' <param name="OrgUnitId">The org unit id.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Scopes the collection to an organization and organization unit by forwarding both
            ' ids to the base collection.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' To be used when establishing this object as a child of another object.
        ''' </summary>
        ''' <param name="Name">Name by which the object will be accessed from the parent</param>
        ''' <param name="ParentObject">The parent object</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Registers the collection as a child of ParentObject under Name. Because Name is then
            ' non-empty, InitializeClass keeps it instead of using the default name.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the SerializationInfo/StreamingContext signature. It
        ''' only forwards both arguments so the base collection can restore its state.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets up identity and type mapping before any items or schema exist. The four type fields
        ''' set here are what the base collection uses to create and cast items.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name given through the child constructor
            ' survives and a standalone collection gets the default.
            If (Name.Length = 0) Then
                Name = "AbstractSubmissionActivities"
            End If

            ' Set this object's namespace
            CALNENIXNamespace = NamespaceEnum.AbstractInfo

            ' Stores the interface type, then asks App for the concrete API type that implements
            ' it. Callers work against interfaces while the base collection instantiates the
            ' resolved concrete type.
            _ListInterface = GetType(API.AbstractInfo.IAbstractSubmissionActivities)
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' Same interface-to-concrete resolution for single items; AddNew and CreateNew rely on
            ' _ItemType being set here.
            _ItemInterface = GetType(API.AbstractInfo.IAbstractSubmissionActivity)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Gets a requested object from the collection
        ''' </summary>
        ''' <param name="nIndex">index of object to be returned</param>
        ''' <returns>Returns the requested object, or Nothing as appropriate (not the key)</returns>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractSubmissionActivity
            Get
                ' An out-of-range index yields Nothing instead of an exception. With three items,
                ' indexes 0 to 2 return an item, while 3 or -1 fall through to Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' Shadows the base indexer so callers receive the typed item interface without
                    ' casting it themselves.
                    Return DirectCast(MyBase.Item(nIndex), API.AbstractInfo.IAbstractSubmissionActivity)
                End If
                Return Nothing
            End Get
        End Property

#End Region  ' Constructors 

#Region " Data Access "

        ''' <summary>
        ''' Fills this collection with the object having the passed id.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionActivityId As Long)
            ' Clears any earlier conditions first, so the load matches only this id and not a mix
            ' with filters left from a previous Fill.
            Filter.Reset()
            ' The key is added as a string, so an id of 42 becomes the condition
            ' AbstractSubmissionActivityId = "42".
            Filter.Add("AbstractSubmissionActivityId", CStr(AbstractSubmissionActivityId))

            ' Runs the base parameterless Fill, which loads the collection using the filter just
            ' built.
            Fill()
        End Sub

#End Region  ' Data Access 

#Region " Collection Maintenance "

        ''' <summary>
        ''' Adds the passed existing object to this collection.
        ''' </summary>
        ''' <param name="Item">Object to be added to the collection</param>
        ''' <returns>Index of addition</returns>
        Public Overloads Function Add(ByVal Item As API.AbstractInfo.IAbstractSubmissionActivity) As Integer
            ' Appends an already existing item; unlike CreateNew, this method does not touch its
            ' new-object flag.
            MyBase.Add(Item)

            ' Returns the last position. For example, adding to a collection of three items makes
            ' Count 4 and returns index 3.
            Return Count - 1                      ' That's where we put it.
        End Function

        ''' <summary>
        ''' Creates a new object and adds it to the collection.
        ''' </summary>
        ''' <returns>Newly added object</returns>
        Public Overloads Function AddNew() As API.AbstractInfo.IAbstractSubmissionActivity
            ' The base AddNew creates an item of the resolved _ItemType and adds it; the cast only
            ' narrows the result to the item interface.
            Return DirectCast(MyBase.AddNew(), API.AbstractInfo.IAbstractSubmissionActivity)
        End Function

        ''' <summary>
        ''' Creates a new object without adding it to the collection.
        ''' </summary>
        ''' <returns>Newly created object</returns>
        Public Overloads Function CreateNew() As API.AbstractInfo.IAbstractSubmissionActivity
            ' The object is built through the base factory but kept out of the collection, so
            ' Count does not change.
            Dim o As IBusinessObject
            o = BaseCreateNew()
            ' Marks the detached object as new, so it is treated as a record not yet stored, even
            ' though it was never added here.
            o.IsNewObjectFlag = True
            Return DirectCast(o, API.AbstractInfo.IAbstractSubmissionActivity)
        End Function

        ''' <summary>
        ''' Removes the passed object from this collection.
        ''' </summary>
        ''' <param name="Item">Object to be removed</param>
        Public Overloads Sub Remove(ByVal Item As API.AbstractInfo.IAbstractSubmissionActivity)
            ' Forwards to the base Remove; the typed parameter limits callers to submission
            ' activity items.
            MyBase.Remove(Item)
        End Sub

#End Region  ' Collection Maintenance 

#End Region  ' Public Interface 

#Region " Protected/Private interface "

#Region " Persistence operations "

        ''' <summary>
        ''' Defines the structure of this object.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Builds one schema describing the table mapping of every item property; the base
            ' persistence layer reads it once it is added to Schemas.
            Dim oSchema As ISchema = New Schema

            ' The schema name is the list interface full name, which is null until InitializeClass
            ' has set _ListInterface.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Abstract Submission Activity"
            oSchema.TableName = "ABS_SUBMISSION_ACTIVITY"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key: key position 1, auto-numbered with the number generated up front, and
            ' read-only on update so an existing record keeps its id. Allowed range is 0 to
            ' 999999999999.
            Dim oAbstractSubmissionActivityId As New LongValuePropertyInfo
            With oAbstractSubmissionActivityId
                .Name = "AbstractSubmissionActivityId"
                .ColumnName = "ABS_SUBMISSION_ACTIVITY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Abstract Submission Activity Id"
                .Description = "This value property displays the system generated, unique Abstract Submission Activity ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oAbstractSubmissionActivityId)

            ' Parent submission id. It is required, yet read-only on both insert and update, so it
            ' is not set through ordinary insert or update property writes.
            Dim oAbstractSubmissionId As New LongValuePropertyInfo
            With oAbstractSubmissionId
                .Name = "AbstractSubmissionId"
                .ColumnName = "ABS_SUBMISSION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Abstract Submission Id"
                .Description = "This value property identifies the system-generated ID of the submission for which the activity is being created."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oAbstractSubmissionId)

            ' Event date is optional, but once stored it cannot change on update.
            Dim oReviewProcessEventDate As New DateValuePropertyInfo
            With oReviewProcessEventDate
                .Name = "ReviewProcessEventDate"
                .ColumnName = "REVIEW_PROCESS_EVENT_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Review Process Event Date"
                .Description = "This value property identifies the date a review process event occurred that resulted in the internal status or external status being updated.  "
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oReviewProcessEventDate)

            ' Free-text comments, optional, capped at 255 characters.
            Dim oComments As New StringValuePropertyInfo
            With oComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            oSchema.Add(oComments)

#Region " Base Operation Related Properties "

            ' Audit block: creation date and user are required, while the change date and user are
            ' optional because a record that was never modified has none.
            Dim oAddedOn As New DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            ' User ids are limited to 20 characters and uppercased, so a lowercase login is stored
            ' in capitals.
            Dim oAddedBy As New StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added By"
                .Description = "This value property displays the user ID of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            ' Change date is not required, unlike AddedOn.
            Dim oChangedOn As New DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            Dim oChangedBy As New StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Changed By"
                .Description = "This value property displays the user ID of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            ' Required concurrency counter within 0 to 999999999999; it is writable on update,
            ' unlike most fields here.
            Dim oConcurrencyId As New LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

#End Region

            ' Required sequence number, limited to 0 to 999 and fixed once the record exists.
            Dim oReviewProcessSequence As New IntegerValuePropertyInfo
            With oReviewProcessSequence
                .Name = "ReviewProcessSequence"
                .ColumnName = "REVIEW_PROCESS_SEQ"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Review Process Sequence"
                .Description = "This value property identifies review process sequence number of the review process events that caused this activity record to be created.  "
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "SORT_ORDER"
            End With
            oSchema.Add(oReviewProcessSequence)

            ' Reviewer master customer id; optional, uppercased and fixed after insert.
            Dim oReviewerMasterCustomerId As New StringValuePropertyInfo
            With oReviewerMasterCustomerId
                .Name = "ReviewerMasterCustomerId"
                .ColumnName = "REVIEWER_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Reviewer Master Customer Id"
                .Description = "This value property is set to AbstractSubmissionReviewer. MasterCustomerID of the context reviewer."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                ' The maximum length is not a constant; it comes from the runtime parameter
                ' CustomerIDLength when the schema is built.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Declares left padding with "0" and no prefix. With a configured length of 8, a
                ' value "123" corresponds to "00000123".
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oReviewerMasterCustomerId)

            ' Reviewer sub-customer id is required but defaults to 0, so a record with no explicit
            ' value still passes the required rule. Range is 0 to 999.
            Dim oReviewerSubCustomerId As New IntegerValuePropertyInfo
            With oReviewerSubCustomerId
                .Name = "ReviewerSubCustomerId"
                .ColumnName = "REVIEWER_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Reviewer Sub Customer Id"
                .Description = "This value property is set to AbstractSubmissionReviewer. SubCustomerID of the context reviewer."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oReviewerSubCustomerId)

            ' Code properties are typed as AppCode. Their Parameters choose the code list the
            ' value must come from: here Type REVIEW_PROCESS_EVENT within Subsystem ABS. Unlike
            ' the status codes below, this one is required.
            Dim oReviewProcessEventCode As New CodePropertyInfo
            With oReviewProcessEventCode
                .Name = "ReviewProcessEventCode"
                .ColumnName = "REVIEW_PROCESS_EVENT_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Review Process Event Code"
                .Description = "This value property identifies the type of review process event that is being recorded.  "
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal

                ' Parameters are identified by name, so listing Type before Subsystem here, and
                ' the reverse order in the status codes, selects lists the same way.
                .Parameters.Add(New CodeParameter("Type", "REVIEW_PROCESS_EVENT", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
            End With
            oSchema.Add(oReviewProcessEventCode)

            ' Status before the event, drawn from the EXTERNAL_STATUS list. It is optional and
            ' fixed after insert.
            Dim oPreviousExternalStatusCode As New CodePropertyInfo
            With oPreviousExternalStatusCode
                .Name = "PreviousExternalStatusCode"
                .ColumnName = "PREVIOUS_EXTERNAL_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Previous External Status Code"
                .Description = "This code property identifies the value of the submissionï¿½s external status code before the review process event occurred which caused this record to be created."
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal

                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS", False))
            End With
            oSchema.Add(oPreviousExternalStatusCode)

            ' Status after the event, from the same EXTERNAL_STATUS list as the previous value, so
            ' both ends of a change are comparable codes.
            Dim oNewExternalStatusCode As New CodePropertyInfo
            With oNewExternalStatusCode
                .Name = "NewExternalStatusCode"
                .ColumnName = "NEW_EXTERNAL_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "New External Status Code"
                .Description = "This code property identifies the value of the submissionï¿½s external status code after the review process event occurred which caused this record to be created."
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal

                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS", False))
            End With
            oSchema.Add(oNewExternalStatusCode)

            ' Internal status before the event, from the INTERNAL_STATUS list; optional and fixed
            ' after insert.
            Dim oPreviousInternalStatusCode As New CodePropertyInfo
            With oPreviousInternalStatusCode
                .Name = "PreviousInternalStatusCode"
                .ColumnName = "PREVIOUS_INTERNAL_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Previous Internal Status Code"
                .IsReadOnly.OnUpdate = True
                .Description = "This code property identifies the value of the submissionï¿½s internal status code before the review process event occurred which caused this record to be created."
                .AccessModifier = AccessModifiers.Internal

                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "INTERNAL_STATUS", False))
            End With
            oSchema.Add(oPreviousInternalStatusCode)

            ' Internal status after the event, paired with PreviousInternalStatusCode over the
            ' same list.
            Dim oNewInternalStatusCode As New CodePropertyInfo
            With oNewInternalStatusCode
                .Name = "NewInternalStatusCode"
                .ColumnName = "NEW_INTERNAL_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "New Internal Status Code"
                .Description = "This code property identifies the value of the submissionï¿½s internal status code after the review process event occurred which caused this record to be created."
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal

                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "INTERNAL_STATUS", False))
            End With
            oSchema.Add(oNewInternalStatusCode)

            ' Assignment status after the event, from the ASSIGNMENT_STATUS list. It is optional,
            ' so a blank value fits events that did not change the assignment status.
            Dim oNewAssignmentStatusCode As New CodePropertyInfo
            With oNewAssignmentStatusCode
                .Name = "NewAssignmentStatusCode"
                .ColumnName = "NEW_ASSIGNMENT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "New Assignment Status Code"
                .Description = "This code property identifies the value in AbstractSubmissionReviewer.AssignmentStatusCode after the review process event occurred, if the review process event caused the assignment status code to e updated."
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal

                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
                .Parameters.Add(New CodeParameter("Type", "ASSIGNMENT_STATUS", False))
            End With
            oSchema.Add(oNewAssignmentStatusCode)

            ' Registers the schema only after every property has been added, so nothing reading
            ' Schemas sees a partial definition.
            Schemas.Add(oSchema)
        End Sub

#End Region  ' Persistence operations 

#Region " Implmentation "

        ''' <summary>
        ''' Returns the property descriptors of the item type of this collection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Shared helper that returns the property descriptors of the concrete item type,
            ' without needing a collection instance.
            Dim oMethod As System.Reflection.MethodInfo
            ' Resolves the item interface to its concrete API type, just as InitializeClass does
            ' for _ItemType.
            Dim oType As System.Type = App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractSubmissionActivity))
            ' Looks for a public static PropertyDescriptors method. FlattenHierarchy lets the
            ' search also find one declared on a base class of the item type.
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' With no such method, falls back to the standard TypeDescriptor view of the concrete
            ' type's properties.
            If oMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            End If
            ' Invokes the static method with no target and no arguments, and casts its result to a
            ' descriptor collection.
            Return DirectCast(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region  ' Implmentation 

#End Region  ' Protected/Private interface 

    End Class  ' AbstractSubmissionActivities 

#End Region  ' AbstractSubmissionActivities Collection 

End Namespace
