' Holds a typed, data-bindable list of application event control records that map to the
' APP_EVENT_CONTROL table, built on BusinessObjectCollection. InitializeClass names the list and
' resolves the concrete list and item types from their interfaces, and InitializeSchema then uses
' the list interface to name the schema. That schema describes the columns, the four-part key, the
' code lookups, the unsaved preview properties and the child collections. Fill narrows the base
' filter to one key and loads through the base class. The typed Item, Add, AddNew, CreateNew and
' Remove members cast between IApplicationEventControl and IBusinessObject around the matching
' base calls.
#Region " Imports "

Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

#End Region

Namespace ApplicationInfo

    ''' <summary>
    ''' The Serializable, ListBindable and Bindable attributes let the list be serialized and bound
    ''' as a list, and the Description attribute supplies its designer text; all behaviour comes
    ''' from BusinessObjectCollection plus the schema built below.
    ''' </summary>
    <Serializable(), System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of ApplicationEventControl objects.")> _
    Public Class ApplicationEventControls

        Inherits BusinessObjectCollection
        Implements IApplicationEventControls

#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; InitializeClass later gives the list its default name because
        ''' no name is supplied here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit straight to the base constructor, which scopes the
        ''' list to them; this class does not read the two values itself.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named list under a parent object, as the base class does for child collections;
        ''' a non-empty name set here is kept by InitializeClass.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
        ''' signature; it hands both to the base class, which restores the state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Sets up the shared fields that the base class and InitializeSchema read.
        ''' InitializeSchema uses _ListInterface.FullName, so this method has to run before the
        ''' schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Applies the default name only when the name is empty, so a name given through the
            ' Name and ParentObject constructor is left unchanged.
            If Me.Name.Length = 0 Then Me.Name = "ApplicationEventControls"
            CALNENIXNamespace = NamespaceEnum.ApplicationInfo
            _ListInterface = GetType(IApplicationEventControls)
            ' Asks the application for the concrete type registered for each interface instead of
            ' naming a class directly, so the type the registry returns is the one the list and
            ' its items use.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationEventControl)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region " Properties "

        ''' <summary>
        ''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing. With three
        ''' items, index 2 returns the third item, while index 3 or -1 returns Nothing, so callers
        ''' must check for Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationEventControl Implements IApplicationEventControls.Item
            Get
                ' And evaluates both comparisons; that is harmless here because neither comparison
                ' has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IApplicationEventControl)
                End If

                Return Nothing
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Loads the records for one key. Subsystem comes before EventCode in the parameter list,
        ''' so callers must pass them in that order even though the filter adds EventCode first.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, Subsystem As String, EventCode As String) Implements IApplicationEventControls.Fill
            ' Clears the previous criteria first; without the reset, conditions from an earlier
            ' Fill would still narrow this query.
            Filter.Reset()
            ' The four filter names match the schema properties with KeyPositions 1 to 4
            ' (organization, org unit, subsystem, event code), so one call targets a single full
            ' key.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("EventCode", EventCode)
            Filter.Add("Subsystem", Subsystem)
            ' The parameterless base Fill runs the query using the filter just built.
            Me.Fill()

        End Sub

        ''' <summary>
        ''' Adds an existing control and returns its index as Count - 1, the last position; a list
        ''' that held two items before the call returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IApplicationEventControl) As Integer Implements IApplicationEventControls.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Delegates creation to the base AddNew and only casts the result to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As IApplicationEventControl Implements IApplicationEventControls.AddNew
            Return CType(MyBase.AddNew(), IApplicationEventControl)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it new before returning it.
        ''' </summary>
        Public Overloads Function CreateNew() As IApplicationEventControl Implements IApplicationEventControls.CreateNew
            Dim bo As IBusinessObject

            bo = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set here explicitly on the created object rather than left to the
            ' base call.
            bo.IsNewObjectFlag = True
            Return CType(bo, IApplicationEventControl)
        End Function

        ''' <summary>
        ''' Casts to IBusinessObject so the base Remove receives the type it accepts.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IApplicationEventControl) Implements IApplicationEventControls.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#Region " Custom Methods "

        ''' <summary>
        ''' Overridable so a derived type can supply the behaviour; called on this class it always
        ''' throws NotImplementedException and never returns a Boolean.
        ''' </summary>
        Public Overridable Function CreateDefaultSetups(ByVal EventCode As String, ByVal Subsystem As String) As Boolean Implements IApplicationEventControls.CreateDefaultSetups
            Throw New System.NotImplementedException(" CreateDefaultSetups is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#End Region

#Region " Schema Definition "

        ''' <summary>
        ''' Builds one schema for APP_EVENT_CONTROL and registers it in Schemas at the end. Property
        ''' infos with a ColumnName are table columns, and KeyPosition marks the four-part key.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema = New Schema

            ' Names the schema after the list interface's full name, which requires _ListInterface
            ' from InitializeClass.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Application Event Control"
            oSchema.TableName = "APP_EVENT_CONTROL"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' Key column 1 of the composite key. MaxLength 8 and Uppercase capitalization apply to
            ' both organization columns.
            Dim piOrganizationId = New StringValuePropertyInfo With
                {.Name = "OrganizationId", .ColumnName = "ORG_ID", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Organization", .Description = "This value property displays the organization ID.", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .MaxLength = 8, .Capitalization = CapitalizationRuleEnum.Uppercase, .AccessModifier = AccessModifiers.Public, .TypeRef = "ORG"}

            oSchema.Add(piOrganizationId)

            ' Key column 2; KeyPositions 3 and 4 are given to Subsystem and EventCode further
            ' down.
            Dim piOrganizationUnitId As New StringValuePropertyInfo With {.Name = "OrganizationUnitId", .ColumnName = "ORG_UNIT_ID", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Org Unit", .Description = "This value property displays the Org Unit ID.", .IsValueType = True, .IsRequired = True, .KeyPosition = 2, .MaxLength = 8, .Capitalization = CapitalizationRuleEnum.Uppercase, .AccessModifier = AccessModifiers.Public, .TypeRef = "ORG"}

            oSchema.Add(piOrganizationUnitId)

            Dim piDescription As New StringValuePropertyInfo With {.Name = "Description", .ColumnName = "DESCRIPTION", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Description", .Description = "This value property displays the description.", .IsValueType = True, .IsRequired = True, .MaxLength = 50, .AccessModifier = AccessModifiers.Public, .TypeRef = "MEDIUM_DESCRIPTION"}

            oSchema.Add(piDescription)

            ' Boolean flag columns use the YES_NO type reference; the same pattern repeats for the
            ' other flags below.
            Dim piSendEmailFlag As New BooleanValuePropertyInfo With {.Name = "SendEmailFlag", .ColumnName = "SEND_EMAIL_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Send Email", .Description = "This value property allows for the setting of the Send Email flag.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "YES_NO"}

            oSchema.Add(piSendEmailFlag)

            Dim piEmailFromAddress As New StringValuePropertyInfo With {.Name = "EmailFromAddress", .ColumnName = "EMAIL_FROM_ADDRESS", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "From", .Description = "This value property displays the address the email came from.", .IsValueType = True, .IsRequired = True, .MaxLength = 100, .ValidationExpression = "^.+@[\w-]+\.\w+", .AccessModifier = AccessModifiers.Public, .TypeRef = "EMAIL_ADDRESS"}

            oSchema.Add(piEmailFromAddress)

            Dim piEmailSubject As New StringValuePropertyInfo With {.Name = "EmailSubject", .ColumnName = "EMAIL_SUBJECT", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Subject", .Description = "This value property displays the subject of the email.", .IsValueType = True, .MaxLength = 200, .AccessModifier = AccessModifiers.Public, .TypeRef = "EMAIL_SUBJECT"}

            oSchema.Add(piEmailSubject)

            ' The external email body allows 5000 characters, while the internal body and activity
            ' text below allow 2000.
            Dim piEmailBody As New StringValuePropertyInfo With {.Name = "EmailBody", .ColumnName = "EMAIL_BODY", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Body", .Description = "This value property displays the email's body.", .IsValueType = True, .MaxLength = 5000, .AccessModifier = AccessModifiers.Public, .TypeRef = "COMMENTS_LONG"}

            oSchema.Add(piEmailBody)

            Dim piInternalOnlyFlag As New BooleanValuePropertyInfo With {.Name = "InternalOnlyFlag", .ColumnName = "INTERNAL_ONLY_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Internal Only", .Description = "This value property allows for the setting of the Internal Only flag.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "YES_NO"}

            oSchema.Add(piInternalOnlyFlag)

            Dim piInternalEmailSubject As New StringValuePropertyInfo With {.Name = "InternalEmailSubject", .ColumnName = "INTERNAL_EMAIL_SUBJECT", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Subject", .Description = "This value property displays the subject of the internal email.", .IsValueType = True, .MaxLength = 200, .AccessModifier = AccessModifiers.Public, .TypeRef = "EMAIL_SUBJECT"}

            oSchema.Add(piInternalEmailSubject)

            Dim piInternalEmailBody As New StringValuePropertyInfo With {.Name = "InternalEmailBody", .ColumnName = "INTERNAL_EMAIL_BODY", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Body", .Description = "This value property displays the body of the internal email.", .IsValueType = True, .MaxLength = 2000, .AccessModifier = AccessModifiers.Public, .TypeRef = "COMMENTS_LONG"}

            oSchema.Add(piInternalEmailBody)

            Dim piCreateActivityFlag As New BooleanValuePropertyInfo With {.Name = "CreateActivityFlag", .ColumnName = "CREATE_ACTIVITY_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Create Activity", .Description = "This value property allows for the setting of the Create Activity flag.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "YES_NO"}

            oSchema.Add(piCreateActivityFlag)

            ' ActivityText is required even though CreateActivityFlag is a separate boolean; the
            ' schema does not tie the two together.
            Dim piActivityText As New StringValuePropertyInfo With {.Name = "ActivityText", .ColumnName = "ACTIVITY_TEXT", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Activity Text", .Description = "This value property displays the activity text.", .IsValueType = True, .IsRequired = True, .MaxLength = 2000, .AccessModifier = AccessModifiers.Public, .TypeRef = "COMMENTS_LONG"}

            oSchema.Add(piActivityText)

            Dim piCreateContactTrackingFlag As New BooleanValuePropertyInfo With {.Name = "CreateContactTrackingFlag", .ColumnName = "CREATE_CONTACT_TRACKING_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Create Contact Tracking", .Description = "This value property allows for the setting of the Create Contact Tracking flag.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "YES_NO"}

            oSchema.Add(piCreateContactTrackingFlag)

            ' FollowupDays accepts -99 to 99, so negative values pass the range check; 100 or -100
            ' fail it.
            Dim piFollowupDays As New IntegerValuePropertyInfo With {.Name = "FollowupDays", .ColumnName = "FOLLOWUP_DAYS", .Type = GetType(Integer), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Follow-up Days", .Description = "This value property displays the number of follow up days.", .IsValueType = True, .MinValue = -99, .MaxValue = 99, .AccessModifier = AccessModifiers.Public, .TypeRef = "numeric"}

            oSchema.Add(piFollowupDays)

            Dim piDetailDisplayFlag As New BooleanValuePropertyInfo With {.Name = "DetailDisplayFlag", .ColumnName = "DETAIL_DISPLAY_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Display Detail", .Description = "This value property allows for the setting of the Detail Display flag.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "YES_NO"}

            oSchema.Add(piDetailDisplayFlag)

            ' The audit columns map to ADDOPER, ADDDATE, MODOPER and MODDATE. Only AddedBy is
            ' required, and both user-name columns are uppercased with a length of at most 20.
            Dim piAddedBy As New StringValuePropertyInfo With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added by", .Description = "This value property displays the name of the person who added the record.", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Uppercase, .AccessModifier = AccessModifiers.Public, .TypeRef = "USER_ID"}

            oSchema.Add(piAddedBy)

            Dim piAddedOn As New DateValuePropertyInfo With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(Date), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added on", .Description = "This value property displays the date the record was added.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "datetime"}

            oSchema.Add(piAddedOn)

            Dim piChangedBy As New StringValuePropertyInfo With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified by", .Description = "This value property displays the name of the person who last modified the record.", .IsValueType = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Uppercase, .AccessModifier = AccessModifiers.Public, .TypeRef = "USER_ID"}

            oSchema.Add(piChangedBy)

            Dim piChangedOn As New DateValuePropertyInfo With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(Date), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified on", .Description = "This value propertyd displays the date the record was last modified.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "datetime"}

            oSchema.Add(piChangedOn)

            ' ConcurrencyId is a Long limited to 0 through 999999999999, the largest twelve-digit
            ' number.
            Dim piConcurrencyId As New LongValuePropertyInfo With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(Long), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Concurrency ID", .Description = "This value property displays the concurrency ID.", .IsValueType = True, .MinValue = 0, .MaxValue = 999999999999, .AccessModifier = AccessModifiers.Public, .TypeRef = "CONCURRENCY_ID"}

            oSchema.Add(piConcurrencyId)

            Dim piEmailJobSubmitter As New BooleanValuePropertyInfo With {.Name = "EmailJobSubmitter", .ColumnName = "EMAIL_JOB_SUBMITTER_FLAG", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Send Email to Job Submitter", .Description = "This value property sends an email to the Job Submitter.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "YES_NO"}

            oSchema.Add(piEmailJobSubmitter)

            ' EventCode is a code property typed as AppCode and holds key position 4. Its Type
            ' parameter with the value EVENT is attached to the code lookup.
            Dim ciEventCode As New CALNENIX.API.Core.CodePropertyInfo With {.Name = "EventCode", .ColumnName = "EVENT_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Event", .Description = "This code property displays the Event code.", .KeyPosition = 4, .IsRequired = True, .AccessModifier = AccessModifiers.Public}

            ciEventCode.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "EVENT"))

            oSchema.Add(ciEventCode)

            ' CallTopicCode is optional and not part of the key. It carries two fixed parameters,
            ' Subsystem MRM and Type CALL_TOPIC.
            Dim ciCallTopicCode As New CALNENIX.API.Core.CodePropertyInfo With {.Name = "CallTopicCode", .ColumnName = "CALL_TOPIC_CODE", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppCode), .Caption = "Call Topic", .Description = "This code property displays the Call Topic code.", .AccessModifier = AccessModifiers.Public}

            ciCallTopicCode.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MRM"))
            ciCallTopicCode.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CALL_TOPIC"))

            oSchema.Add(ciCallTopicCode)

            ' Subsystem holds key position 3 and is typed as AppSubsystem, with no extra code
            ' parameters.
            Dim ciSubsystem As New CALNENIX.API.Core.CodePropertyInfo With {.Name = "Subsystem", .ColumnName = "SUBSYSTEM", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(AppSubsystem), .Caption = "Subsystem", .Description = "This code property displays the Subsystem.", .KeyPosition = 3, .IsRequired = True, .AccessModifier = AccessModifiers.Public}

            oSchema.Add(ciSubsystem)
            ' StaffUserId is typed as SecUser. Its two parameters are named after the ORG_ID and
            ' ORG_UNIT_ID key columns and use the three-argument CodeParameter constructor, unlike
            ' the fixed two-argument values above.
            Dim ciStaffUserId As New CALNENIX.API.Core.CodePropertyInfo With {.Name = "StaffUserId", .ColumnName = "STAFF_USER_ID", .IsValueType = True, .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(SecUser), .Caption = "Staff Assigned", .Description = "This code property displays the Staff Assigned.", .AccessModifier = AccessModifiers.Public}

            ciStaffUserId.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
            ciStaffUserId.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))

            oSchema.Add(ciStaffUserId)

            ' Each of the first four child lists joins the same four key properties on both sides
            ' with a one-to-many relationship. A change to the parent key must keep these pairs in
            ' step with KeyPositions 1 to 4.
            Dim piEmailDataList As New ListPropertyInfo With {.Name = "EmailDataList", .Type = GetType(IApplicationEmailDataList), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "", .Description = "This list property displays the email date list.", .IsValueType = False, .AccessModifier = AccessModifiers.Public}

            piEmailDataList.Relationship.TargetCollectionInterface = GetType(IApplicationEmailDataList)
            ' MinOccurs and MaxOccurs are both 0 for the four one-to-many lists, while OrgInfo
            ' below uses a MaxOccurs of 1.
            piEmailDataList.Relationship.MinOccurs = 0
            piEmailDataList.Relationship.MaxOccurs = 0

            piEmailDataList.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            piEmailDataList.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            piEmailDataList.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem"))
            piEmailDataList.Relationship.Add(New RelationshipPair("EventCode", "EventCode"))
            piEmailDataList.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany

            oSchema.Add(piEmailDataList)

            Dim piCustomers As New ListPropertyInfo With {.Name = "Customers", .Type = GetType(IApplicationEventCustomers), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "", .Description = "This list property displays the customers.", .IsValueType = False, .AccessModifier = AccessModifiers.Public}

            piCustomers.Relationship.TargetCollectionInterface = GetType(IApplicationEventCustomers)
            piCustomers.Relationship.MinOccurs = 0
            piCustomers.Relationship.MaxOccurs = 0

            piCustomers.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            piCustomers.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            piCustomers.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem"))
            piCustomers.Relationship.Add(New RelationshipPair("EventCode", "EventCode"))
            piCustomers.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany

            oSchema.Add(piCustomers)

            Dim piDetails As New ListPropertyInfo With {.Name = "Details", .Type = GetType(IApplicationEventDetails), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "", .Description = "This list property displays record details.", .IsValueType = False, .AccessModifier = AccessModifiers.Public}

            piDetails.Relationship.TargetCollectionInterface = GetType(IApplicationEventDetails)
            piDetails.Relationship.MinOccurs = 0
            piDetails.Relationship.MaxOccurs = 0

            piDetails.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            piDetails.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            piDetails.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem"))
            piDetails.Relationship.Add(New RelationshipPair("EventCode", "EventCode"))
            piDetails.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany

            oSchema.Add(piDetails)

            Dim piEmailAddresses As New ListPropertyInfo With {.Name = "EmailAddresses", .Type = GetType(IApplicationEventEmailAddresses), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "", .Description = "This list property displays the email addresses.", .IsValueType = False, .AccessModifier = AccessModifiers.Public}

            piEmailAddresses.Relationship.TargetCollectionInterface = GetType(IApplicationEventEmailAddresses)
            piEmailAddresses.Relationship.MinOccurs = 0
            piEmailAddresses.Relationship.MaxOccurs = 0

            piEmailAddresses.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
            piEmailAddresses.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            piEmailAddresses.Relationship.Add(New RelationshipPair("Subsystem", "Subsystem"))
            piEmailAddresses.Relationship.Add(New RelationshipPair("EventCode", "EventCode"))
            piEmailAddresses.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany

            oSchema.Add(piEmailAddresses)

            ' OrgInfo's property type is the single-item interface, but its target collection is
            ' IApplicationOrganizationUnits. It is many-to-one and joins only on organization and
            ' org unit.
            Dim piOrgInfo As New ListPropertyInfo With {.Name = "OrgInfo", .Type = GetType(IApplicationOrganizationUnit), .PropertyType = PropertyTypeEnum.ChildCollection, .Caption = "Organization Info", .Description = "This list property displays the organization information.", .IsValueType = False, .AccessModifier = AccessModifiers.Public}

            piOrgInfo.Relationship.TargetCollectionInterface = GetType(IApplicationOrganizationUnits)
            piOrgInfo.Relationship.MinOccurs = 0
            piOrgInfo.Relationship.MaxOccurs = 1

            ' These pairs use the four-argument RelationshipPair constructor with
            ' ValuePropogationFlags.None, unlike the two-argument pairs on the child lists.
            piOrgInfo.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
            piOrgInfo.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
            piOrgInfo.Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne

            oSchema.Add(piOrgInfo)

            ' The preview, option and reorder properties have no ColumnName, so no table column is
            ' mapped to them. Their descriptions call them transient.
            Dim piEmailMessagePreview As New StringValuePropertyInfo With {.Name = "EmailMessagePreview", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Email Message Preview", .Description = "This transient property displays the email message preview.", .IsValueType = True, .AccessModifier = AccessModifiers.Public}

            oSchema.Add(piEmailMessagePreview)

            Dim piInternalEmailMessagePreview As New StringValuePropertyInfo With {.Name = "InternalEmailMessagePreview", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "InternalEmailMessagePreview", .Description = "This transient property displays the internal email message preview.", .IsValueType = True, .AccessModifier = AccessModifiers.Public}

            oSchema.Add(piInternalEmailMessagePreview)

            Dim piActivityMessagePreview As New StringValuePropertyInfo With {.Name = "ActivityMessagePreview", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "ActivityMessagePreview", .Description = "This transient property displays the activity message preview.", .IsValueType = True, .AccessModifier = AccessModifiers.Public}

            oSchema.Add(piActivityMessagePreview)

            Dim piEventCodeOption1 As New StringValuePropertyInfo With {.Name = "EventCodeOption1", .Type = GetType(String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "EventCodeOption1", .Description = "This transient property displays the event code option 1.", .IsValueType = True, .AccessModifier = AccessModifiers.Public}

            oSchema.Add(piEventCodeOption1)

            Dim piIsEventReorder As New BooleanValuePropertyInfo With {.Name = "IsEventReorder", .Type = GetType(Boolean), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "IsEventReorder", .Description = "This transient property is TRUE if the event is a reorder.", .IsValueType = True, .AccessModifier = AccessModifiers.Public}

            oSchema.Add(piIsEventReorder)

            ' The schema is registered only after every property has been added, so it is complete
            ' when it reaches Schemas.
            Schemas.Add(oSchema)

        End Sub

#End Region

#Region " Custom Methods "

        ''' <summary>
        ''' Returns property descriptors for the item type. It first resolves the concrete type
        ''' registered for IApplicationEventControl and looks for a public static
        ''' PropertyDescriptors method there. FlattenHierarchy lets it find a static method declared
        ''' on a base class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oMethInfo As System.Reflection.MethodInfo
            Dim oType As Type

            oType = [Global].App.GetAPITypeForInterface(GetType(IApplicationEventControl))
            oMethInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                                                               System.Reflection.BindingFlags.Public Or _
                                                               System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the descriptors come from
            ' TypeDescriptor.GetProperties for that concrete type.
            If oMethInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' Invoke(Nothing, Nothing) calls the method as a static, parameterless method, and
                ' the result is cast to PropertyDescriptorCollection.
                Return CType(oMethInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region


    End Class
End Namespace
