' Customer activity view that turns stored activity fields into icon keys, tooltips and status
' text for display. Instances created inside a container get organization, dates and staff
' defaulted from the application context. Attachment tooltip text and follow-up child activities
' are built on first read and cached in private fields, so later changes are not reflected on the
' same instance.
Imports CALNENIX.API.CustomerInfo
Imports System.Text
Imports System.ComponentModel

Namespace CustomerInfo
<Serializable()>
Public Class CustomerActivityView
    Inherits Generated.CustomerInfo.CustomerActivityView

    ''' <summary>
    ''' Nothing means the tooltip has not been built yet. An empty string means it was built and
    ''' there were no attachments.
    ''' </summary>
    Private _AttachmentToolTip As String = Nothing
    Private _ActivitiesContactTracking As ICustomerActivities
    Private _FollowUpActivityViews As ICustomerActivityViewList
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
        'set OrgId and OrgUnitId from App context and CustomerId from base class constructor

        With Me
            ' Only this container constructor sets defaults. ActivityDate keeps the server time of
            ' day, while FollowupDate gets just the server date, so both start on the same day.
            .OrganizationId = Me.BusinessContext.OrgId
            .OrganizationUnitId = Me.BusinessContext.OrgUnitId
            .ActivityDate = App.ServerDateTime
            .FollowupDate = App.ServerDateTime.Date
            ' Bug 15193: changed staff user id default to currently logged in user.
            .StaffUserId = .StaffUserId.List(App.Context.UserId).ToCodeObject
        End With

    End Sub
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Overrides ReadOnly Property ResolvedText As String
        Get
            ' A resolved activity yields a non-breaking space (character 160) rather than an empty
            ' string. An open activity shows the completion prompt.
            If Me.ResolvedFlag Then
                Return ChrW(160)
            Else : Return "Mark Complete"
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property EmailImageIcon As String
        Get
            ' Any one of the four email sources is enough. A positive message id counts even when
            ' every text field is empty.
            If Not String.IsNullOrEmpty(EmailHeader) OrElse Not String.IsNullOrEmpty(NTSSentMessageUniqueID) _
                OrElse (ActivityMessageId > 0) OrElse Not String.IsNullOrEmpty(MKT800EmailMessageCode) Then

                Return "Email"
            Else : Return ""
            End If
        End Get
    End Property


    Public Overrides ReadOnly Property ResolutionImageIcon As String
        Get
            If Not String.IsNullOrEmpty(Resolution) Then
                Return "Resolution"
            Else : Return ""
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property CommentImageIcon As String
        Get
            If Not String.IsNullOrEmpty(ActivityText) Then
                Return "ActivityText"
            Else : Return ""
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property AttachmentImageIcon As String
        Get
            If AttachmentsCount > 0 Then
                Return "Attachment"
            Else : Return ""
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property OverdueText As String
        Get
            ' FollowupDate <> Nothing excludes the default Date value. For example, an open
            ' activity with its follow-up yesterday is Overdue, but one due today is not, because
            ' the check is strictly earlier than the local Date.Today.
            If Not ResolvedFlag AndAlso FollowupDate <> Nothing AndAlso FollowupDate < Date.Today Then
                Return "Overdue"
            Else : Return String.Empty
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property AttachmentsCount As Integer
        Get
            Return ActivityDocs.Count
        End Get
    End Property

    Public Overrides ReadOnly Property ResolveToolTip() As String
        Get
            If Me.ResolvedFlag Then
                Return "Completed"
            Else : Return "Not completed, click to complete"
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property AttachmentToolTip As String
        Get
            'Try not to fetch and build until requested
            If _AttachmentToolTip Is Nothing Then
                _AttachmentToolTip = String.Empty
                ' Each description goes on its own line with a trailing line break. The result is
                ' cached, so documents added afterwards do not change it.
                If ActivityDocs.Count > 0 Then
                    With New StringBuilder()
                        For Each doc As ICustomerActivityDocument In ActivityDocs
                            .AppendLine(doc.DocumentDescription)
                        Next
                        _AttachmentToolTip = .ToString
                    End With
                End If
            End If
            Return _AttachmentToolTip
        End Get
    End Property


    Public Overrides ReadOnly Property EmailToolTip As String
        Get
            ' Whitespace-only values count as absent here. A real header is preferred over the
            ' generic notification label.
            If Not String.IsNullOrWhiteSpace(EmailHeader) Then
                Return EmailHeader
            ElseIf Not String.IsNullOrWhiteSpace(NTSSentMessageUniqueID) Then
                Return "Notification Email"
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property FollowUpActivityViews As ICustomerActivityViewList
        Get
            If _FollowUpActivityViews Is Nothing Then
                ' Loaded once per instance. The list holds activities whose parent is this one,
                ' excluding any row that is its own parent, and is filled and then sorted newest
                ' first.
                _FollowUpActivityViews = GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerActivityViewList")
                With _FollowUpActivityViews
                    .Filter.Add("ParentActivityId", CustomerActivityId)
                    ' This filter is raw column text rather than a property name. It compares the
                    ' two id columns of the same row.
                    .Filter.Add(New API.Core.FilterItem(" cus_activity_id <> parent_activity_id"))
                    .Fill()
                    .Sort("ActivityDate", ListSortDirection.Descending)
                End With

            End If
            Return _FollowUpActivityViews
        End Get
    End Property


    Public Overrides ReadOnly Property TopicSubject As String
        Get
            ' With a subcode present, topic and subcode descriptions A and B give "A/B". Otherwise
            ' the result is only the topic description.
            If Not String.IsNullOrEmpty(CallTopicSubcodeString) Then
                Return String.Format("{0}/{1}", CallTopicCode.Description, CallTopicSubcode.Description)
            Else
                Return String.Format("{0}", CallTopicCode.Description)
            End If
        End Get
    End Property

End Class
End Namespace
