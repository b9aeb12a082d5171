Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.NotificationServiceInfo
Imports CALNENIX.API.NotificationServiceInfo

Namespace NotificationServiceInfo
<Serializable> _
Public Class NotificationserviceNotification
    Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotification

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Used only when workflows are enabled but none are selected.
    ''' </summary>
    Private _DefaultWorkflowKey As String = "Email"

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        'Set the initial Schema Properties
        SetSchemaForCleanup()
        ' BuildRow and OnFillComplete apply the same schema, so new and loaded rows get the same
        ' read-only and required state.
        SetSchemaForActivity()
        SetSchemaForContactTracking()
        SetSchemaForMobileActivity()
        SetSchemaForMobileContactTracking()
        SetSchemaForMobileNotifications()
        Me.[ReadOnly]("WorkflowKey") = True
    End Sub

    ''' <summary>
    ''' Perform any fill complete activity.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()

        SetSchemaForCleanup()
        SetSchemaForActivity()
        SetSchemaForContactTracking()
        SetSchemaForMobileActivity()
        SetSchemaForMobileContactTracking()
        SetSchemaForMobileNotifications()
        Me.[ReadOnly]("WorkflowKey") = True
    End Sub

    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()

        'If the user selects Create Activity and no activity code is set,
        'default the activity code using CALNENIX default list data.
        If Me.CreateActivityFlag And Me.NotificationActivityCodeString = "" Then
            Me.NotificationActivityCode = Me.NotificationActivityCode.List("NOTIFICATION_EMAIL_SENT").ToCodeObject
        End If

        'If the user selects Create Contact Tracking Record and no call type is set, default the call type
        If Me.CreateContactTrackingRecordFlag And Me.NotificationCallTypeCodeString = "" Then
            Me.NotificationCallTypeCode = Me.NotificationCallTypeCode.List("EMAIL-OUTBOUND").ToCodeObject
        End If
    End Sub

    ''' <summary>
    ''' Calculates the workflow key and validates the interval lengths.
    ''' </summary>
    ''' <remarks>The Workflow Key is read-only and is only updated here.</remarks>
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Maximum number of milliseconds allowed for an interval.
        Dim readDateTimeMaxCeiling As Long = 4294967294L

        ' The workflow key is recalculated only when no errors are found. Its read-only state is
        ' lifted just for this assignment, since this is the only place that writes it.
        If Me.ValidationIssues.ErrorCount() = 0 Then
            ' Ensure workflow key can be updated.
            Me.[ReadOnly]("WorkflowKey") = False

            ' With workflows disabled the key is cleared to an empty string.
            If Me.WorkflowEnabled Then
                If Me.WorkflowMetadataList.Count > 0 Then
                    ' At least 1 workflow selected, calculate resulting workflow key.
                    Me.WorkflowKey = CalculatedWorkflowKey()
                Else
                    ' No workflows selected, use default. This is a safety check only as valid
                    ' data should not allow workflows to be enabled with a zero list.
                    Me.WorkflowKey = _DefaultWorkflowKey
                End If
            Else
                ' Workflows not enabled, clear.
                Me.WorkflowKey = String.Empty
            End If

            ' Flip read only state back on.
            Me.[ReadOnly]("WorkflowKey") = True
        End If


        ' Both interval checks run even when earlier validation failed. The limit of 4294967294
        ' milliseconds is about 49.7 days, so an interval of 49 days 17 hours passes and one of 50
        ' days fails. TimeSpan carries hours, minutes and seconds beyond their usual range into
        ' days before the comparison.
        InvalidIntervalDaysIssue.Assert(New TimeSpan(IntervalDays, IntervalHours, IntervalMinutes, IntervalSeconds).TotalMilliseconds > readDateTimeMaxCeiling, Me, New TimeSpan(IntervalDays, IntervalHours, IntervalMinutes, IntervalSeconds).TotalDays)
        InvalidCleanUpIntervalDaysIssue.Assert(New TimeSpan(CleanupIntervalDays, CleanupIntervalHours, CleanupIntervalMinutes, CleanupIntervalSeconds).TotalMilliseconds > readDateTimeMaxCeiling, Me, New TimeSpan(CleanupIntervalDays, CleanupIntervalHours, CleanupIntervalMinutes, CleanupIntervalSeconds).TotalDays)
    End Sub

    ''' <summary>
    ''' Override the set created activity flag to set the schema 
    ''' </summary>
    Public Overrides Property CreateActivityFlag() As Boolean
        Get
            Return MyBase.CreateActivityFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Codes are cleared only when the flag goes from true to false, before the schema
            ' makes them read-only again. Turning the flag on fills in a default activity code if
            ' none is set.
            If Not Value AndAlso Me.CreateActivityFlag Then
                'clear codes
                Me.NotificationActivityCode.Code = ""
                Me.NotificationActivitySubCode.Code = ""
            End If
            MyBase.CreateActivityFlag = Value

            ' Default the code values
            If Me.CreateActivityFlag And Me.NotificationActivityCodeString = "" Then
                Me.NotificationActivityCode = Me.NotificationActivityCode.List("NOTIFICATION_EMAIL_SENT").ToCodeObject
            End If

            SetSchemaForActivity()
        End Set
    End Property

    ''' <summary>
    ''' Override the set created activity flag to set the schema 
    ''' </summary>
    Public Overrides Property MobileCreateActivityFlag() As Boolean
        Get
            Return MyBase.MobileCreateActivityFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike the email flag, turning this flag on fills in no default code.
            If Not Value AndAlso Me.MobileCreateActivityFlag Then
                'clear codes
                Me.MobileActivityCode.Code = ""
                Me.MobileActivitySubCode.Code = ""
            End If
            MyBase.MobileCreateActivityFlag = Value

            SetSchemaForMobileActivity()
        End Set
    End Property

    ''' <summary>
    ''' Override the set created activity flag to set the schema 
    ''' </summary>
    Public Overrides Property CreateContactTrackingRecordFlag() As Boolean
        Get
            Return MyBase.CreateContactTrackingRecordFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Turning the flag off also clears the staff assigned code and resets the resolved
            ' flag. Turning it on fills in a default call type if none is set.
            If Not Value AndAlso Me.CreateContactTrackingRecordFlag Then
                'clear codes
                Me.NotificationCallTypeCode.Code = ""
                Me.NotificationCallTopicCode.Code = ""
                Me.NotificationCallTopicSubcode.Code = ""
                'clear staff assigned code
                Me.NotificationStaffAssigned.Code = ""
                'set resolved flag
                Me.NotificationResolvedFlag = False
            End If
            MyBase.CreateContactTrackingRecordFlag = Value

            ' Default the code values
            If Me.CreateContactTrackingRecordFlag And Me.NotificationCallTypeCodeString = "" Then
                Me.NotificationCallTypeCode = Me.NotificationCallTypeCode.List("EMAIL-OUTBOUND").ToCodeObject
            End If

            SetSchemaForContactTracking()
        End Set
    End Property

    ''' <summary>
    ''' Override the set created activity flag to set the schema 
    ''' </summary>
    Public Overrides Property MobileCreateContactTrackingFlag() As Boolean
        Get
            Return MyBase.MobileCreateContactTrackingFlag
        End Get
        Set(ByVal Value As Boolean)
            ' Same clearing as the email contact tracking flag, but turning the flag on fills in
            ' no default call type.
            If Not Value AndAlso Me.MobileCreateContactTrackingFlag Then
                'clear codes
                Me.MobileCallTypeCode.Code = ""
                Me.MobileCallTopicCode.Code = ""
                Me.MobileCallTopicSubCode.Code = ""
                'clear staff assigned code
                Me.MobileStaffAssigned.Code = ""
                'set resolved flag
                Me.MobileResolvedFlag = False
            End If
            MyBase.MobileCreateContactTrackingFlag = Value

            SetSchemaForMobileContactTracking()
        End Set
    End Property

    Public Overrides Property NotificationServiceTypeCode() As ICode
        Get
            Return MyBase.NotificationServiceTypeCode
        End Get
        Set(ByVal Value As ICode)
            Dim blnOldValue As Boolean = Me.IsMobileNotification

            ' Changing the type code can switch between email and mobile, so the schema is
            ' reapplied after the new value is stored.
            MyBase.NotificationServiceTypeCode = Value

            SetSchemaForMobileNotifications()
        End Set
    End Property

    Public Overrides Property SpName() As ICode
        Get
            Return MyBase.SpName
        End Get
        Set(ByVal Value As ICode)
            MyBase.SpName = Value

            ' Ensure required fields are met for cleanup SP.
            If Me.SpName.Code.Length = 0 Then
                ' Cleanup SP not supplied, force active flag off.
                Me.[ReadOnly]("ActiveFlag") = False
                Me.ActiveFlag = False
                Me.[ReadOnly]("ActiveFlag") = True
            Else
                ' Cleanup SP supplied, allow active flag to be modified.
                Me.[ReadOnly]("ActiveFlag") = False
            End If
        End Set
    End Property

    Public Overrides Property CleanupSpname() As ICode
        Get
            Return MyBase.CleanupSpname
        End Get
        Set(ByVal Value As ICode)
            MyBase.CleanupSpname = Value

            Me.SetSchemaForCleanup()
        End Set
    End Property

    Public Overrides Property EmailFromAddress() As String
        Get
            Return MyBase.EmailFromAddress
        End Get

        Set(ByVal value As String)
            MyBase.EmailFromAddress = value
            ' The reply-to address follows the from address only while reply-to is empty. An
            ' existing reply-to is kept.
            If String.IsNullOrEmpty(MyBase.EmailReplyToAddress) = True Then
                MyBase.EmailReplyToAddress = MyBase.EmailFromAddress
            End If
        End Set
    End Property

    Public Overrides Property EmailReplyToAddress() As String
        Get
            Return MyBase.EmailReplyToAddress
        End Get
        Set(ByVal Value As String)
            MyBase.EmailReplyToAddress = Value

            ' Clearing reply-to refills it from the from address, so it can stay empty only while
            ' the from address is empty.
            If String.IsNullOrEmpty(MyBase.EmailReplyToAddress) = True Then
                MyBase.EmailReplyToAddress = MyBase.EmailFromAddress
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property IsEmailNotification() As Boolean
        Get
            ' Email is true for every type code except MOBILE, and mobile is true for every code
            ' except EMAIL, both compared without case. Any other code therefore makes both true,
            ' and both the email and the mobile fields become required.
            Return Not (String.Compare(NotificationServiceTypeCodeString, "MOBILE", True) = 0)
        End Get
    End Property

    Public Overrides ReadOnly Property IsMobileNotification() As Boolean
        Get
            Return Not (String.Compare(NotificationServiceTypeCodeString, "EMAIL", True) = 0)
        End Get
    End Property

#End Region

#Region "Private Methods "

    ''' <summary>
    ''' Joins the ApiPropertyName of each selected workflow in ascending SortOrder, separated by
    ''' "|". Sort orders 2 for B and 1 for A give "A|B". An empty list gives an empty string.
    ''' </summary>
    Private Function CalculatedWorkflowKey() As String
        Dim sResult As String = String.Empty

        ' Ordered list of metadata objects.
        Dim metadata As List(Of IBusinessObject) = Me.WorkflowMetadataList.GetSortedList({New SortPropertyInfo("SortOrder", Enumerations.SortDirection.Ascending)})
        Dim workflowMetadata As INotificationserviceNotificationWorkflowMetadata

        For Each workflowMetadata In metadata
            If sResult.Length = 0 Then
                sResult = String.Format("{0}", workflowMetadata.ApiPropertyName)

            Else
                sResult = String.Format("{0}{1}{2}", sResult, "|", workflowMetadata.ApiPropertyName)

            End If
        Next workflowMetadata

        Return sResult
    End Function

    Private Sub SetSchemaForCleanup()
        ' Ensure required fields are met for cleanup SP.
        Dim bValue As Boolean = Me.CleanupSpname.Code.Length <= 0
        Me.[ReadOnly]("CleanupIntervalDays") = bValue
        Me.[ReadOnly]("CleanupIntervalHours") = bValue
        Me.[ReadOnly]("CleanupIntervalMinutes") = bValue
        Me.[ReadOnly]("CleanupIntervalSeconds") = bValue

        ' Active flag requires the SP.
        bValue = Me.SpName.Code.Length = 0
        Me.[ReadOnly]("ActiveFlag") = bValue
    End Sub

    ''' <summary>
    ''' Set the schema for the activity
    ''' </summary>
    Private Sub SetSchemaForActivity()
        Me.[ReadOnly]("NotificationActivityCode") = Not Me.CreateActivityFlag
        Me.[ReadOnly]("NotificationActivitySubCode") = Not Me.CreateActivityFlag

        ' The sub code is editable with the flag but never required.
        Me.Required("NotificationActivityCode") = Me.CreateActivityFlag
    End Sub

    ''' <summary>
    ''' Set the schema for the mobileactivity
    ''' </summary>
    Private Sub SetSchemaForMobileActivity()
        Me.[ReadOnly]("MobileActivityCode") = Not Me.MobileCreateActivityFlag
        Me.[ReadOnly]("MobileActivitySubCode") = Not Me.MobileCreateActivityFlag

        Me.Required("MobileActivityCode") = Me.MobileCreateActivityFlag
    End Sub


    ''' <summary>
    ''' Set the schema for the Contact Tracking Record
    ''' </summary>
    Private Sub SetSchemaForContactTracking()
        Me.[ReadOnly]("NotificationCallTypeCode") = Not Me.CreateContactTrackingRecordFlag
        Me.[ReadOnly]("NotificationCallTopicCode") = Not Me.CreateContactTrackingRecordFlag
        Me.[ReadOnly]("NotificationCallTopicSubcode") = Not Me.CreateContactTrackingRecordFlag
        Me.[ReadOnly]("NotificationStaffAssigned") = Not Me.CreateContactTrackingRecordFlag
        Me.[ReadOnly]("NotificationResolvedFlag") = Not Me.CreateContactTrackingRecordFlag

        ' The topic subcode is unlocked with the flag but is not required.
        Me.Required("NotificationCallTypeCode") = Me.CreateContactTrackingRecordFlag
        Me.Required("NotificationCallTopicCode") = Me.CreateContactTrackingRecordFlag
        Me.Required("NotificationStaffAssigned") = Me.CreateContactTrackingRecordFlag
        Me.Required("NotificationResolvedFlag") = Me.CreateContactTrackingRecordFlag
    End Sub

    ''' <summary>
    ''' Set the schema for the Contact Tracking Record
    ''' </summary>
    Private Sub SetSchemaForMobileContactTracking()
        Me.[ReadOnly]("MobileCallTypeCode") = Not Me.MobileCreateContactTrackingFlag
        Me.[ReadOnly]("MobileCallTopicCode") = Not Me.MobileCreateContactTrackingFlag
        Me.[ReadOnly]("MobileCallTopicSubcode") = Not Me.MobileCreateContactTrackingFlag
        Me.[ReadOnly]("MobileStaffAssigned") = Not Me.MobileCreateContactTrackingFlag
        Me.[ReadOnly]("MobileResolvedFlag") = Not Me.MobileCreateContactTrackingFlag

        Me.Required("MobileCallTypeCode") = Me.MobileCreateContactTrackingFlag
        Me.Required("MobileCallTopicCode") = Me.MobileCreateContactTrackingFlag
        Me.Required("MobileStaffAssigned") = Me.MobileCreateContactTrackingFlag
        Me.Required("MobileResolvedFlag") = Me.MobileCreateContactTrackingFlag
    End Sub


    ''' <summary>
    ''' Set the schema for the mobile notifications
    ''' </summary>
    Private Sub SetSchemaForMobileNotifications()
        Me.[ReadOnly]("MobileSubject") = Not Me.IsMobileNotification
        Me.[ReadOnly]("MobileTemplateBody") = Not Me.IsMobileNotification
        Me.[ReadOnly]("MobileActionLabel") = Not Me.IsMobileNotification
        Me.[ReadOnly]("MobileActionURL") = Not Me.IsMobileNotification
        Me.[ReadOnly]("MobileMessageExpirtationDays") = Not Me.IsMobileNotification

        ' The action label and URL are editable for mobile notifications but never required.
        Me.Required("MobileSubject") = Me.IsMobileNotification
        Me.Required("MobileTemplateBody") = Me.IsMobileNotification
        Me.Required("MobileMessageExpirtationDays") = Me.IsMobileNotification

        Me.[ReadOnly]("EmailFromAddress") = Not Me.IsEmailNotification
        Me.[ReadOnly]("EmailSubject") = Not Me.IsEmailNotification
        Me.[ReadOnly]("EmailTemplateBody") = Not Me.IsEmailNotification

        Me.Required("EmailFromAddress") = Me.IsEmailNotification
        Me.Required("EmailSubject") = Me.IsEmailNotification
        Me.Required("EmailTemplateBody") = Me.IsEmailNotification
    End Sub

#End Region

End Class

<Serializable> _
Public Class NotificationServiceNotificationAlternateTemplate
    Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotificationAlternateTemplate


#Region " Constructors "
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Build the row.  Put all code here as the row is built both by default
    ''' constructors, and object constructors
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        'Set the initial Schema Properties
        SetSchemaForMobileNotifications()
    End Sub

    ''' <summary>
    ''' Perform any fill complete activity.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()

        SetSchemaForMobileNotifications()
    End Sub

    Public Overrides Property NotificationId() As ICode
        Get
            Return MyBase.NotificationId
        End Get
        Set(ByVal Value As ICode)
            MyBase.NotificationId = Value

            ' A different notification id can mean a different parent event, so the required
            ' fields are recalculated.
            Me.SetSchemaForMobileNotifications()
        End Set
    End Property


    Private Sub SetSchemaForMobileNotifications()
        ' Without a parent event, the required flags are left as they are.
        If Not Me.NotificationEvent Is Nothing Then
            Me.Required("MobileSubject") = Me.NotificationEvent.IsMobileNotification
            Me.Required("MobileTemplateBody") = Me.NotificationEvent.IsMobileNotification

            Me.Required("EmailFromAddress") = Me.NotificationEvent.IsEmailNotification
            Me.Required("EmailSubject") = Me.NotificationEvent.IsEmailNotification
            Me.Required("EmailTemplateBody") = Me.NotificationEvent.IsEmailNotification
        End If
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()
        ' For a mobile notification where mobile flag is true and the emai flag is false,
        ' we don't need a email template but the tds build process requires an email template file,
        ' so if the user does not supply one we will save our own email template file with empty contents.
        If Me.NotificationEvent IsNot Nothing AndAlso
           Me.NotificationEvent.IsMobileNotification = True AndAlso
           Me.NotificationEvent.IsEmailNotification = False AndAlso
           Me.EmailTemplateBody.Length = 0 Then

            ' We could get the standard message template from the database in the CL layer but I am putting this temporary fix in the API so don't depend on external sources.
            Me.EmailTemplateBody = "<HTML><BODY><P>&nbsp;</P></BODY></HTML>"
        End If
    End Sub
#End Region
End Class

<Serializable> _
Public Class NotificationserviceNotificationDetail
    Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotificationDetail

#Region " Constructors "
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

    Private _PreventRecursion As Boolean
    Private _AttachmentTableFlag As Boolean = False

#Region "Overrides"

    Public Overrides Property AttachmentTableFlag() As Boolean
        Get
            Return _AttachmentTableFlag
        End Get
        Set(ByVal Value As Boolean)
            'Store the previous value
            Dim LastValue As Boolean = _AttachmentTableFlag
            Dim attachmentTable As CALNENIX.API.Core.IBusinessObject() = Nothing
            Dim currentTableNameIsAttachments As Boolean = False
            Dim attachmentsTableExists As Boolean = False

            'Determine if an Attachments table exists already
            If TypeOf (Me.ParentObject) Is INotificationserviceNotification Then
                ' The lookup runs before anything changes. It includes this detail if it is
                ' already named attachments.
                attachmentTable = CType(Me.ParentObject, INotificationserviceNotification).Details.FindAll("TableName", "attachments")
            End If

            'Update the value of _IsAttachementTable
            _AttachmentTableFlag = Value

            If LastValue <> Value Then
                'Was the TableName unique originally?
                currentTableNameIsAttachments = Common.Utilities.StringsEqual(Me.TableName.ToLower, "attachments")

                'Does the Attachments Table Exist already?
                If attachmentTable Is Nothing OrElse attachmentTable.Length <= 0 Then
                    attachmentsTableExists = False
                Else
                    attachmentsTableExists = True
                End If

                ' Two rules. A detail named attachments cannot have its flag turned off. The flag
                ' cannot be turned on for another detail while an attachments table already
                ' exists.
                ChangeTableNameIssue.Assert(Not Value AndAlso currentTableNameIsAttachments, Me)
                AnotherAttachmentTableExistsIssue.Assert(Value AndAlso Not currentTableNameIsAttachments AndAlso attachmentsTableExists, Me)

                'Lets make sure we are not trying to change to the unique Attachments Table if already exists
                If (Not Value AndAlso currentTableNameIsAttachments) OrElse (Value AndAlso Not currentTableNameIsAttachments AndAlso attachmentsTableExists) Then
                    'reset values
                    _AttachmentTableFlag = LastValue
                ElseIf Value AndAlso Not currentTableNameIsAttachments AndAlso Not attachmentsTableExists Then
                    'set table name if they wish to
                    MyBase.TableName = "ATTACHMENTS"
                End If

            End If

            ' Attachments table name cannot be changed
            If _AttachmentTableFlag AndAlso Common.Utilities.StringsEqual(TableName.ToLower(), "attachments") Then
                MyBase.[ReadOnly]("TableName") = True
            End If

            Me.NotifyPropertyChanged("AttachmentTableFlag")
        End Set
    End Property

    Public Overrides Property PreventRecursion() As Boolean
        Get
            Return _PreventRecursion
        End Get
        Set(ByVal Value As Boolean)
            _PreventRecursion = Value
        End Set
    End Property

    Public Overrides Property TableOrder() As Integer
        Get
            Return MyBase.TableOrder
        End Get
        Set(ByVal Value As Integer)
            ' A lower value moves this detail toward the start and a higher value toward the end,
            ' renumbering siblings to keep orders unique. The same value changes nothing. The
            ' value is stored as given only while PreventRecursion is set.
            If Not PreventRecursion Then
                If MyBase.TableOrder > Value Then
                    'This is going down the collection
                    MoveTableOrderUp(Value)
                ElseIf MyBase.TableOrder < Value Then
                    'This is going up the collection
                    MoveTableOrderDown(Value)
                End If
            Else
                MyBase.TableOrder = Value
            End If
        End Set
    End Property

    Public Overrides Property TableName() As String
        Get
            Return MyBase.TableName
        End Get
        Set(ByVal Value As String)
            Dim lastValue As String = MyBase.TableName
            Dim attachmentTable As CALNENIX.API.Core.IBusinessObject() = Nothing
            Dim attachmentsTableExists As Boolean = False

            ' Get a list of matching attachments parent object if we have one.
            If TypeOf (Me.ParentObject) Is INotificationserviceNotification Then
                ' The lookup runs before the new name is stored, so this detail is counted only
                ' under its old name.
                attachmentTable = CType(Me.ParentObject, INotificationserviceNotification).Details.FindAll("TableName", "attachments")
            End If

            MyBase.TableName = Value

            ' The comparison ignores case, so changing only the case of a name has no further
            ' effect.
            If Not Common.Utilities.StringsEqual(lastValue.ToLower(), MyBase.TableName.ToLower()) Then
                ' Determine if attachment table exists.
                If attachmentTable Is Nothing OrElse attachmentTable.Length <= 0 Then
                    attachmentsTableExists = False
                Else
                    attachmentsTableExists = True
                End If

                AnotherAttachmentTableExistsIssue.Assert(Common.Utilities.StringsEqual(MyBase.TableName.ToLower(), "attachments") AndAlso attachmentsTableExists, Me)

                ' Only one attachments table is allowed per notification. A rename that would
                ' create a second one is reverted after the issue is raised.
                If Common.Utilities.StringsEqual(MyBase.TableName.ToLower(), "attachments") Then
                    If attachmentsTableExists Then
                        ' Cannot change to attachments table if one already exists.
                        ' Just revert.
                        MyBase.TableName = lastValue
                    Else
                        ' Setting the table name to attachments flips attachment flag on.
                        ' Skip handling in related attachment flag to avoid recursion.
                        _AttachmentTableFlag = True
                        ' The field is set directly so the AttachmentTableFlag setter does not
                        ' rename the table again.
                        Me.NotifyPropertyChanged("AttachmentTableFlag")
                    End If
                Else
                    ' Table name not attachments flips attachment flag off.
                    ' Skip handling in related attachment flag to avoid recursion.
                    _AttachmentTableFlag = False
                    Me.NotifyPropertyChanged("AttachmentTableFlag")
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' The default of -1 means one step toward the end. On the last detail it stays -1, and the
    ''' range check rejects it. Siblings above the old position, up to and including the new one,
    ''' shift down by one: with orders 1 to 4, moving 2 to 4 turns 3 and 4 into 2 and 3.
    ''' </summary>
    Public Overrides Sub MoveTableOrderDown(Optional ByVal NewTableOrderNumber As Integer = -1)
        Dim lastTableOrder As Integer = Me.TableOrder

        If NewTableOrderNumber = -1 AndAlso lastTableOrder <> Me.CurrentNotificationDetails.Count Then
            NewTableOrderNumber = Me.TableOrder + 1
        End If
        If Not Me.ValidateTableOrderNumber(NewTableOrderNumber) Then
            Exit Sub
        End If
        'Update every other object in the collection to preserve uniqueness
        Dim i As Integer
        Dim details As INotificationserviceNotificationDetail
        For i = 0 To Me.CurrentNotificationDetails.Count - 1
            details = Me.CurrentNotificationDetails(i)
            ' With PreventRecursion set, the sibling's TableOrder setter stores the shifted value
            ' as given, so adjusting it does not start another reorder across the collection.
            details.PreventRecursion = True
            If Me.UniqueKey <> details.UniqueKey Then
                If details.TableOrder > lastTableOrder AndAlso details.TableOrder <= NewTableOrderNumber Then
                    details.TableOrder -= 1
                End If
            End If
            details.PreventRecursion = False
            details = Nothing
        Next

        ' A lone detail always gets order 1, whatever number was asked for.
        If Me.CurrentNotificationDetails.Count = 1 Then
            MyBase.TableOrder = 1
        Else
            MyBase.TableOrder = NewTableOrderNumber
        End If
    End Sub

    ''' <summary>
    ''' The default of -1 means one step toward the start. On the first detail it stays -1, and the
    ''' range check rejects it. Siblings from the new position up to just below the old one shift up
    ''' by one: with orders 1 to 4, moving 4 to 2 turns 2 and 3 into 3 and 4.
    ''' </summary>
    Public Overrides Sub MoveTableOrderUp(Optional ByVal NewTableOrderNumber As Integer = -1)
        Dim lastTableOrder As Integer = Me.TableOrder

        If NewTableOrderNumber = -1 AndAlso Me.TableOrder <> 1 Then
            NewTableOrderNumber = Me.TableOrder - 1
        End If
        If Not Me.ValidateTableOrderNumber(NewTableOrderNumber) Then
            Exit Sub
        End If
        'Update every other object in the collection to preserve uniqueness
        Dim i As Integer
        Dim details As INotificationserviceNotificationDetail
        For i = 0 To Me.CurrentNotificationDetails.Count - 1
            details = Me.CurrentNotificationDetails(i)
            details.PreventRecursion = True
            If Me.UniqueKey <> details.UniqueKey Then
                If details.TableOrder < lastTableOrder AndAlso details.TableOrder >= NewTableOrderNumber Then
                    details.TableOrder += 1
                End If
            End If
            details.PreventRecursion = False
            details = Nothing
        Next

        If Me.CurrentNotificationDetails.Count = 1 Then
            MyBase.TableOrder = 1
        Else
            MyBase.TableOrder = NewTableOrderNumber
        End If
    End Sub

    ''' <summary>
    ''' 8031
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()

        ' The flag is derived from the table name, compared without case, after every load. The
        ' container is re-sorted so it lists details by TableOrder.
        _AttachmentTableFlag = Common.Utilities.StringsEqual(Me.TableName.ToLower, "attachments")
        Me.Container.Sort("TableOrder", System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Protected Overrides Sub BuildRow()
        Dim notComponents As List(Of IBusinessObject) = Nothing
        If Me.Container IsNot Nothing Then
            notComponents = Me.Container.GetSortedList({New SortPropertyInfo("TableOrder", Enumerations.SortDirection.Ascending)})
        End If

        MyBase.BuildRow()

        ' A new detail goes after the highest existing order: orders 1, 2 and 5 give 6. With no
        ' container, or an empty one, it gets 1.
        If Not notComponents Is Nothing AndAlso notComponents.Count > 0 Then
            MyBase.TableOrder = CType(notComponents(notComponents.Count - 1), INotificationserviceNotificationDetail).TableOrder + 1
        Else
            MyBase.TableOrder = 1
        End If
    End Sub

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            ' Override the CanDelete so we can remove a table order
            ' situation
            Dim bResult As Boolean = MyBase.CanDelete
            Dim notComponents As List(Of IBusinessObject) = Nothing

            If Me.Container IsNot Nothing Then
                notComponents = Me.Container.GetSortedList({New SortPropertyInfo("TableOrder", Enumerations.SortDirection.Ascending)})
            End If

            ' Reading this property changes data. When this detail is not the last by count, every
            ' detail with a higher order drops by one and this detail goes last: with orders 1 to 4
            ' and this detail at 2, details 3 and 4 become 2 and 3 and this detail 4, so a second
            ' read changes nothing and a detail kept leaves no gap.
            If Not notComponents Is Nothing AndAlso Me.TableOrder <> notComponents.Count Then
                For Each detail As INotificationserviceNotificationDetail In Me.Container
                    If detail.TableOrder > Me.TableOrder Then
                        ' Stored as given, so the setter does not reorder the others again.
                        detail.PreventRecursion = True
                        detail.TableOrder -= 1
                        detail.PreventRecursion = False
                    End If
                Next
                MyBase.TableOrder = notComponents.Count
            End If
            Return bResult
        End Get
    End Property

    ''' <summary>
    ''' Valid orders run from 1 to the number of details in the container.
    ''' </summary>
    Private Function ValidateTableOrderNumber(ByVal TableOrderNumber As Integer) As Boolean
        Dim result As Boolean = True
        If TableOrderNumber > Me.CurrentNotificationDetails.Count OrElse TableOrderNumber < 1 Then
            Me.ValidationIssues.Add(New InvalidTableOrderIssue(Me))
            result = False
        End If
        Dim key As String = InvalidTableOrderIssue.GetKey(Me)
        If Me.ValidationIssues.Contains(key) Then
            Me.ValidationIssues.Remove(key)
        End If
        Return result
    End Function

    Private ReadOnly Property CurrentNotificationDetails() As INotificationserviceNotificationDetails
        Get
            Return Me.Container
        End Get
    End Property

#End Region

End Class

<Serializable> _
Public Class NotificationserviceNotificationSentMessage
    Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotificationSentMessage

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#Region "Methods"

    ''' <summary>
    ''' 7953: We need to write a row to the database containing the info needed to process these emails.
    ''' </summary>
    ''' <remarks>Return error message only, if any</remarks>
    Public Overridable Function ResendEmail() As String
        Dim sResult As String = String.Empty

        Dim businessObject As API.MiscellaneousInfo.INotifyResendChronicle
        ' The chronicle goes into the collection for the organization and unit of the current
        ' business context.
        Dim businessObjects As API.MiscellaneousInfo.INotifyResendChronicles = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.MiscellaneousInfo, "NotifyResendChronicles"), API.MiscellaneousInfo.INotifyResendChronicles)

        ' Create a new NotifyResendChronicle passing in data for broken-down message
        businessObject = businessObjects.AddNew()

        With businessObject
            .MessageId = Me.MessageId
            .NotificationId = Me.NotificationId
            .EmailAddress = Me.EmailAddress
            .MessageSubject = Me.MessageSubject
            .MessageText = Me.MessageText
            .Attachments = Me.Attachments
        End With

        ' Save to database (save not done in CL)
        businessObjects.Save()

        ' 7953: Catch any error messages and return as string
        If businessObjects.ValidationIssues.Count > 0 Then
            For iIndex As Integer = 0 To businessObjects.ValidationIssues.Count - 1
                sResult &= businessObjects.ValidationIssues(iIndex).Message & Environment.NewLine
            Next
        End If

        Return sResult
    End Function

#End Region

End Class

<Serializable> _
Public Class NotificationServiceNotificationTestRecipient
    Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotificationTestRecipient

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Set a validation issue so the user cannot insert another instance of this object under the current org id/org unit id.
        ' Conversely, a saved objection must be allowed to update since that object already qualifies for the org ID/org unit ID combination.
        TestNotificationRecipientExistIssue.Assert(Me.IsNewObjectFlag AndAlso IsTestRecipientExist(), Me)
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Check to see whether this org unit already has a test recipient.
    ''' </summary>
    Private Function IsTestRecipientExist() As Boolean
        Dim bResults As Boolean = False

        ' See if there is already a test recipient in the in-memory collection.
        ' Because we can be more than one object being set in this collection.
        If Not Me.Container Is Nothing AndAlso Me.Container.Count > 1 Then
            Dim criteria As New Specialized.ListDictionary
            criteria.Add("OrganizationId", OrganizationIdString)
            criteria.Add("OrganizationUnitId", OrganizationUnitIdString)

            ' Run a find against the collection to determine if the org id/org unit id of this object already exists in the collection.
            bResults = Me.Container.FindAll(criteria).Length > 1
        End If

        ' The database is queried only when no duplicate was found in memory.
        If bResults = False Then
            ' Instance not defined in memory so we will have to check the database.
            ' Set up a query to see if this organization already has a row for this object.
            Dim request As New SqlObjects.ExistsRequest("TestRecipient")
            request.Tables.Add("NTS_NOTIFICATION_TEST_RECIPIENT")
            request.QueryParameters.Add("NTS_NOTIFICATION_TEST_RECIPIENT", "ORG_ID", "ORG_ID", OrganizationIdString)
            request.QueryParameters.Add("NTS_NOTIFICATION_TEST_RECIPIENT", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitIdString)

            ' Execute the query, if it succeeds check for at least on result.
            Dim _queryResult As SqlObjects.IQueryResult = App.Execute(request)

            ' A failed query leaves the result false, so no duplicate issue is raised.
            If _queryResult.Success Then
                bResults = _queryResult.DataSet.Tables(0).Rows.Count > 0
            End If
        End If

        Return bResults
    End Function

#End Region

End Class
End Namespace
