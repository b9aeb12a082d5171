' Defines a strongly typed, data-bindable collection of review board member records on top of
' BusinessObjectCollection, read from a database view. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then describes every column, key part, default, validation rule and related
' list that the base class works from. It reads _ListInterface, so InitializeClass must run first.
' Fill turns three key values into filter entries before delegating to the base Fill, and the Add,
' AddNew, CreateNew and Remove wrappers cast between the item interface and IBusinessObject.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.Enumerations

Namespace AbstractInfo
  ''' <summary>
  ''' Serializable, together with the SerializationInfo constructor below, lets the collection be
  ''' serialized; the binding attributes let designers and data-binding controls treat it as a
  ''' bindable list.
  ''' </summary>
  <Serializable()>
  <ListBindable(True)>
  <Bindable(True)>
  <Description("A collection of Abstract Call Submission Type Review Board Member objects")>
  Public Class AbstractCallSubmissionTypeReviewBoardMembers
    Inherits BusinessObjectCollection
    Implements IAbstractCallSubmissionTypeReviewBoardMembers

#Region " Initializor "

    ''' <summary>
    ''' Leaves the name empty, so InitializeClass supplies the default collection name.
    ''' </summary>
    Sub New()
      MyBase.New()
    End Sub

    '''<exclude/>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Passes the organization and organization unit pair straight to the base collection, which
      ' owns how they are used.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    '''<exclude/>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' A non-empty Name given here is kept, because InitializeClass only assigns the default when
      ' Name is empty.
      MyBase.New(Name, ParentObject)
    End Sub

    '''<exclude/>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' This is the constructor signature .NET looks for when rebuilding an object that uses
      ' custom serialization; all restoring is left to the base class.
      MyBase.New(info, context)
    End Sub

    '''<exclude/>
    Protected Overrides Sub InitializeClass()
      ' Sets the default name only when none was given, so a caller-supplied name is never
      ' overwritten.
      If Me.Name.Length = 0 Then Me.Name = "AbstractCallSubmissionTypeReviewBoardMembers"
      CALNENIXNamespace = NamespaceEnum.AbstractInfo
      ' Stores the interfaces rather than concrete classes, and the concrete list and item types
      ' are looked up at run time from the application's interface registry.
      _ListInterface = GetType(IAbstractCallSubmissionTypeReviewBoardMembers)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAbstractCallSubmissionTypeReviewBoardMember)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    '''<exclude/>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractCallSubmissionTypeReviewBoardMember Implements IAbstractCallSubmissionTypeReviewBoardMembers.Item
      Get
        ' Out-of-range indexes return Nothing rather than raising an error, so callers must test
        ' the result; with 5 items, index 5 or -1 both return Nothing. Both sides of the
        ' non-short-circuit And are always evaluated, which is harmless here because neither side
        ' can fail.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IAbstractCallSubmissionTypeReviewBoardMember)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Fills the collection according to the filter object
    ''' </summary>
    Public Overridable Overloads Sub Fill(AbstractCallSubmissionTypeReviewBoardId As Long, MasterCustomerId As String, SubCustomerId As Integer) Implements IAbstractCallSubmissionTypeReviewBoardMembers.Fill
      ' Clears earlier filter entries first, so criteria from a previous Fill call do not combine
      ' with the new ones.
      Filter.Reset()
      ' Filter keys use the schema property Names, not the database column names. The three values
      ' are the same three fields given KeyPosition 1 to 3 in the schema.
      Filter.Add("AbstractCallSubmissionTypeReviewBoardId", AbstractCallSubmissionTypeReviewBoardId)
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", SubCustomerId)
      ' Runs the base Fill, which loads rows matching the filter built above.
      Fill()
    End Sub

#End Region

#Region " Collection Management Methods "

    ''' <summary>
    ''' Adds given business object to the collection
    ''' </summary>
    Overloads Function Add(Item As IAbstractCallSubmissionTypeReviewBoardMember) As Integer Implements IAbstractCallSubmissionTypeReviewBoardMembers.Add
      ' The returned index is Count - 1, which relies on the base Add appending at the end; adding
      ' to a collection of 3 items gives Count 4 and returns 3.
      MyBase.Add(Item)
      ' return index
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows hides the untyped base AddNew, so callers get the item interface without casting
    ''' themselves.
    ''' </summary>
    Shadows Function AddNew() As IAbstractCallSubmissionTypeReviewBoardMember Implements IAbstractCallSubmissionTypeReviewBoardMembers.AddNew
      Return DirectCast(MyBase.AddNew(), IAbstractCallSubmissionTypeReviewBoardMember)
    End Function

    Shadows Function CreateNew() As IAbstractCallSubmissionTypeReviewBoardMember Implements IAbstractCallSubmissionTypeReviewBoardMembers.CreateNew
      ' Unlike AddNew, this builds the object through BaseCreateNew and then marks it as new
      ' explicitly before returning it.
      Dim nbo As IBusinessObject = MyBase.BaseCreateNew()
      nbo.IsNewObjectFlag = True
      Return DirectCast(nbo, IAbstractCallSubmissionTypeReviewBoardMember)
    End Function

    ''' <summary>
    ''' Removes given business object from the collection
    ''' </summary>
    Overloads Sub Remove(Item As IAbstractCallSubmissionTypeReviewBoardMember) Implements IAbstractCallSubmissionTypeReviewBoardMembers.Remove
      ' delegate functionality to base class
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    '''<exclude/>
    Protected Overrides Sub InitializeSchema()
      ' Builds the metadata that drives the base class: table, keys, column mapping, defaults,
      ' validation and related lists.
      Dim oSchema As ISchema = New Schema()

      ' Reads _ListInterface, which only InitializeClass sets. If this ran first, FullName would
      ' be read from Nothing and fail.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Abstract Call Submission Type Review Board Member"
      oSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD_MEMBER"
      ' The data source is a view, not a table, as declared through DatabaseObjectType.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View


      '  Add the property descriptors
      '
      '---------------------- GENERATED CODE  -- DO NOT MODIFY ------------------------
      '
      Dim piBoardId As New LongValuePropertyInfo
      With piBoardId
        .Name = "AbstractCallSubmissionTypeReviewBoardId"
        .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Abstract Call Submission Type Review Board Id"
        .Description = "This value property displays the system generated unique Abstract Call Submission Type Review Board ID."
        .IsValueType = True
        .IsRequired = True
        ' Read-only on both insert and update, because the board id is system generated and never
        ' entered by the caller.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        ' Key positions 1, 2 and 3 (board id, master customer id, sub customer id) form the
        ' composite key, matching the three arguments of Fill.
        .KeyPosition = 1
        .MinValue = 0
        ' Allows at most 12 digits, from 0 up to 999999999999.
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(piBoardId)

      Dim piMasterCustomerId As New StringValuePropertyInfo
      With piMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Master Customer Id"
        .Description = "This value property displays the Master Customer ID of the customer being added to the review board."
        .IsValueType = True
        .IsRequired = True
        ' Read-only only on update, so the customer can be chosen when a member is inserted but
        ' cannot be changed afterwards.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        ' Maximum length comes from a runtime parameter rather than a fixed number, so it follows
        ' the configured customer id length.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        ' Values are stored uppercased and left-padded with the character "0", with no prefix, so
        ' ids entered in different forms compare alike.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(piMasterCustomerId)

      Dim piSubCustomerId As New IntegerValuePropertyInfo
      With piSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the Sub Customer ID of the customer being added to the review board."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        ' Defaults to 0 and accepts only 0 through 999, the range shared by every SUB_SEQUENCE
        ' property here.
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(piSubCustomerId)

      Dim piAppointmentDate As New DateValuePropertyInfo
      With piAppointmentDate
        .Name = "AppointmentDate"
        .ColumnName = "APPOINTMENT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Appointment Date"
        .Description = "This value property identifies the date the reviewer was assigned to the call submission type review board.  "
        .IsValueType = True
        .IsRequired = True
        ' The default is evaluated once, while this schema is being built, from the server clock
        ' with the time part removed. The default therefore holds the date of schema construction,
        ' not the date each member is later created.
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(piAppointmentDate)

      Dim piParticipationStatusDate As New DateValuePropertyInfo
      With piParticipationStatusDate
        .Name = "ParticipationStatusDate"
        .ColumnName = "PARTICIPATION_STATUS_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Participation Status Date"
        .Description = "This value property identifies the date the participation status of the review board member was set or updated.  "
        .IsValueType = True
        .IsRequired = True
        ' Uses the same once-evaluated server date as AppointmentDate, so both dates default to
        ' the same day.
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(piParticipationStatusDate)

      Dim piChairFlag As New BooleanValuePropertyInfo
      With piChairFlag
        .Name = "ChairFlag"
        .ColumnName = "CHAIR_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Chair Flag"
        .Description = "This value property identifies whether a reviewer on a review board is the chair"
        .IsValueType = True
        ' Not required; a member is not the chair unless this is set to True.
        .DefaultValue = False
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(piChairFlag)

      Dim piComments As New StringValuePropertyInfo
      With piComments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Comments"
        .Description = "This value property displays any comments about the review board member."
        .IsValueType = True
        ' Comments are optional and limited to 255 characters.
        .MaxLength = 255
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      oSchema.Add(piComments)

      Dim piAddedOn As New DateValuePropertyInfo
      With piAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        ' AddedOn and AddedBy are required but have no default in the schema, so they must be
        ' supplied from elsewhere.
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(piAddedOn)

      Dim piAddedBy As New StringValuePropertyInfo
      With piAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "This value property displays the user ID of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        ' User ids are limited to 20 characters and uppercased, matching the ChangedBy property
        ' below.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(piAddedBy)

      Dim piChangedOn As New DateValuePropertyInfo
      With piChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        ' ChangedOn and ChangedBy are not required, since a record that was never modified has no
        ' change date or operator.
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(piChangedOn)

      Dim piChangedBy As New StringValuePropertyInfo
      With piChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "This value property displays the user ID of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(piChangedBy)

      Dim piConcurrencyId As New LongValuePropertyInfo
      With piConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' Required and limited to 0 through 999999999999, the same range as the other 12-digit
        ' numeric ids.
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(piConcurrencyId)

      Dim piEmailAddress As New StringValuePropertyInfo
      With piEmailAddress
        .Name = "EmailAddress"
        .ColumnName = "EMAIL_ADDRESS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Email Address"
        .Description = "This value property displays the reviewer's email address that will be used to generate email notifications to the reviewer.  This defaults to the reviewer" & ChrW(39) & "s primary email address."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "EMAIL_ADDRESS"
      End With
      oSchema.Add(piEmailAddress)

      Dim piCommitteeMemberId As New LongValuePropertyInfo
      With piCommitteeMemberId
        .Name = "CommitteeMemberId"
        .ColumnName = "COM_COMMITTEE_MEMBER_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Committee Member Id"
        .Description = "This value property identifies the system ID of the committee member" & ChrW(39) & "s committee assignment."
        ' Optional and without a default. It is the key that joins to CommitteeMemberInfo further
        ' down.
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(piCommitteeMemberId)

      Dim piSourceCommitteeMasterCustomerId As New StringValuePropertyInfo
      With piSourceCommitteeMasterCustomerId
        .Name = "SourceCommitteeMasterCustomerId"
        .ColumnName = "SOURCE_COMMITTEE_MAST_CUST_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Source Committee Master Customer Id"
        .Description = "This value property identifies the committee from which the committee member was selected to be added as a reviewer.   "
        .IsValueType = True
        ' Formatted like MasterCustomerId (configured length, uppercase, left zero padding) so it
        ' can be matched against customer ids, but unlike that field it is not required.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(piSourceCommitteeMasterCustomerId)

      Dim piSourceCommitteeSubCustomerId As New IntegerValuePropertyInfo
      With piSourceCommitteeSubCustomerId
        .Name = "SourceCommitteeSubCustomerId"
        .ColumnName = "SOURCE_COMMITTEE_SUB_CUST_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Source Committee Sub Customer Id"
        .Description = "This value property identifies the committee from which the committee member was selected to be added as a reviewer.  "
        .IsValueType = True
        ' Required, with a default of 0, even though its paired master customer id is optional.
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(piSourceCommitteeSubCustomerId)

      Dim piReviewerRoleCode As New CodePropertyInfo
      With piReviewerRoleCode
        .Name = "ReviewerRoleCode"
        .ColumnName = "REVIEWER_ROLE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Reviewer Role Code"
        .Description = "This code property identifies the role of the reviewer on the review board.  "
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        ' The Type and Subsystem parameters select which code list the value is checked against;
        ' they are matched by name, so their order differs between code properties without effect.
        .Parameters.Add(New CodeParameter("Type", "REVIEWER_ROLE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
      End With
      oSchema.Add(piReviewerRoleCode)

      Dim piParticipationStatusCode As New CodePropertyInfo
      With piParticipationStatusCode
        .Name = "ParticipationStatusCode"
        .ColumnName = "PARTICIPATION_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Participation Status Code"
        .Description = "This code property identifies whether a reviewer on a review board is currently an active participant.  "
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        .Parameters.Add(New CodeParameter("Type", "PARTICIPATION_STATUS", False))
      End With
      oSchema.Add(piParticipationStatusCode)

      ' The only code property here that is not required, because it is only set once a reviewer
      ' becomes inactive.
      Dim piParticipationReasonCode As New CodePropertyInfo
      With piParticipationReasonCode
        .Name = "ParticipationReasonCode"
        .ColumnName = "PARTICIPATION_REASON_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Participation Reason Code"
        .Description = "This code property identifies the reason for a reviewer" & ChrW(39) & "s becoming inactive. "
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        .Parameters.Add(New CodeParameter("Type", "PARTICIPATION_REASON", False))
      End With
      oSchema.Add(piParticipationReasonCode)

      ' Relates each member to at most one review board, joined on the board id in both objects.
      Dim piBoardInfo As New ListPropertyInfo
      With piBoardInfo
        .Name = "AbstractCallSubmissionTypeReviewBoardInfo"
        .Type = GetType(IAbstractCallSubmissionTypeReviewBoard)
        .PropertyType = PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays information about the review board."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypeReviewBoards)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeReviewBoardId", "AbstractCallSubmissionTypeReviewBoardId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      End With
      oSchema.Add(piBoardInfo)

      Dim piAbstractReviewersInfo As New ListPropertyInfo
      With piAbstractReviewersInfo
        .Name = "AbstractReviewersInfo"
        .Type = GetType(IAbstractReviewers)
        .PropertyType = PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays information about the reviewer."
        .IsValueType = False
        ' Joins to reviewer records on both customer id parts; unlike the other related lists,
        ' MaxOccurs is set to 0 here.
        .Relationship.TargetCollectionInterface = GetType(IAbstractReviewers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId"))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      End With
      oSchema.Add(piAbstractReviewersInfo)

      Dim piCustomerInfo As New ListPropertyInfo
      With piCustomerInfo
        .Name = "CustomerInfo"
        .Type = GetType(ICustomer)
        .PropertyType = PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays information about the review board member" & ChrW(39) & "s customer record."
        .IsValueType = False
        ' Looks up the member's own customer record, at most one, by the master and sub customer
        ' ids.
        .Relationship.TargetCollectionInterface = GetType(ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId"))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      End With
      oSchema.Add(piCustomerInfo)

      Dim piCommitteeInfo As New ListPropertyInfo
      With piCommitteeInfo
        .Name = "CommitteeInfo"
        ' Uses the customer types again, so the source committee is fetched as a customer record.
        ' Its SourceCommittee ids are mapped onto the target's MasterCustomerId and SubCustomerId.
        .Type = GetType(ICustomer)
        .PropertyType = PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays information about the committee the customer is on."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("SourceCommitteeMasterCustomerId", "MasterCustomerId"))
        .Relationship.Add(New RelationshipPair("SourceCommitteeSubCustomerId", "SubCustomerId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      End With
      oSchema.Add(piCommitteeInfo)

      Dim piCommitteeMemberInfo As New ListPropertyInfo
      With piCommitteeMemberInfo
        .Name = "CommitteeMemberInfo"
        .Type = GetType(ICommitteeMember)
        .PropertyType = PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays information about the other committee members on the committee the review board member is on."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ICommitteeMembers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Joins on CommitteeMemberId, which is optional, so members without a committee assignment
        ' have nothing to join.
        .Relationship.Add(New RelationshipPair("CommitteeMemberId", "CommitteeMemberId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      End With
      oSchema.Add(piCommitteeMemberInfo)

      '
      '------------------------ END GENERATED CODE ------------------------------------

      Schemas.Add(oSchema)
    End Sub

    ''' <exclude/>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Resolves the concrete item type registered for the item interface, so descriptors describe
      ' the items rather than the collection.
      Dim zType As Type = App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeReviewBoardMember))
      ' Searches public static methods, including inherited ones through FlattenHierarchy, for a
      ' PropertyDescriptors method on the item type.
      Dim mi As System.Reflection.MethodInfo = zType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public)
      If mi Is Nothing Then
        ' Falls back to standard reflection-based property discovery when the item type has no
        ' such method.
        Return TypeDescriptor.GetProperties(zType)
      Else
        ' Invoked with a Nothing target and no arguments because the method is static and takes no
        ' parameters; the result is cast to the descriptor collection type.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class
End Namespace
