' Adds email, activity and contact-tracking behaviour to an event control record. The preview
' properties replace each "<<key>>" token in the stored texts with test data from the event's
' columns; that list is built once per subsystem and event code and kept in App.CodeCache. Several
' setters silently drop writes depending on the subsystem or on Option1 of the event's application
' code. Follow-up days, staff and call topic stay read-only unless contact tracking is on.
' BuildRow and OnFillComplete only sync that state, while turning CreateContactTrackingFlag off
' also clears the three fields.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Server.GlobalParameter
Imports CALNENIX.Server.DataAccess


Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationEventControl
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationEventControl

#Region "Constants"
  ''' <summary>
  ''' Prefix of the cache key, with the subsystem and event code appended: "TRS" and "REORDER" give
  ''' "TestDataList:APP011:APP_EVENT_COLUMN:TRS:REORDER".
  ''' </summary>
  Protected Const TestDataListHashKey As String = "TestDataList:APP011:APP_EVENT_COLUMN"
  Protected Const BeginTag As String = "<<"
  Protected Const EndTag As String = ">>"
  ''' <summary>
  ''' Shown in previews for a column whose test data is empty.
  ''' </summary>
  Protected Const DefaultTestData As String = "Test"
#End Region

#Region "Constructors"
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region "Methods and Properties"

  Public Overrides ReadOnly Property EmailMessagePreview() As String
    Get
      Return ReturnMessageText(EmailBody)
    End Get
  End Property

  Public Overrides ReadOnly Property InternalEmailMessagePreview As String
    Get
      Return ReturnMessageText(InternalEmailBody)
    End Get
  End Property

  Public Overrides ReadOnly Property ActivityMessagePreview As String
    Get
      Return ReturnMessageText(ActivityText)
    End Get
  End Property

  Public Overrides Property CreateContactTrackingFlag As Boolean
    Get
      Return MyBase.CreateContactTrackingFlag
    End Get
    Set(value As Boolean)
      MyBase.CreateContactTrackingFlag = value
      EnableDisableAndResetControls(True)
    End Set
  End Property

  Public Overrides ReadOnly Property EventCodeOption1 As String
    Get
      Dim strEventCodeOption1 As String = "None"

      ' Option1 of this event's "EVENT" application code for the subsystem, or "None" when the
      ' code is missing or its Option1 is empty. The setters below test this value.
      Dim AppCode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode(SubsystemString, "EVENT", EventCodeString)
      If AppCode IsNot Nothing AndAlso AppCode.Option1.Length > 0 Then
        strEventCodeOption1 = AppCode.Option1
      End If

      Return strEventCodeOption1
    End Get
  End Property
  Public Overrides Property EmailJobSubmitter() As Boolean
    Get
      Return MyBase.EmailJobSubmitter
    End Get
    Set(value As Boolean)
      ' Writes are kept only for the "TRS" subsystem; for any other subsystem the assignment is
      ' dropped without error.
      If Utilities.StringsEqual(SubsystemString, "TRS") Then
        MyBase.EmailJobSubmitter = value
      End If
    End Set
  End Property

  Public Overrides Property SendEmailFlag As Boolean
    Get
      Return MyBase.SendEmailFlag
    End Get
    Set(value As Boolean)
      ' The write is dropped when Option1 is "I", "A" or "AI".
      If Not (Utilities.StringsEqual(EventCodeOption1, "I")) AndAlso Not (Utilities.StringsEqual(EventCodeOption1, "A")) AndAlso Not (Utilities.StringsEqual(EventCodeOption1, "AI")) Then
        MyBase.SendEmailFlag = value
      End If
    End Set
  End Property

  Public Overrides Property CreateActivityFlag As Boolean
    Get
      Return MyBase.CreateActivityFlag
    End Get
    Set(value As Boolean)
      ' The write is dropped only when Option1 is "I".
      If Not (Utilities.StringsEqual(EventCodeOption1, "I")) Then
        MyBase.CreateActivityFlag = value
      End If
    End Set
  End Property

  Public Overrides Property InternalEmailBody As String
    Get
      Return MyBase.InternalEmailBody
    End Get
    Set(value As String)
      ' The write is dropped only when Option1 is "A"; "AI" still allows it.
      If Not (Utilities.StringsEqual(EventCodeOption1, "A")) Then
        MyBase.InternalEmailBody = value
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property IsEventReorder As Boolean
    Get
      If Utilities.StringsEqual(EventCodeString, "REORDER") Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Protected Overrides Sub BuildRow()
    MyBase.BuildRow()
    EnableDisableAndResetControls(False)
  End Sub

  Public Overrides Sub OnFillComplete()
    MyBase.OnFillComplete()
    EnableDisableAndResetControls(False)
  End Sub

  Public Overrides Sub Validate()
    MyBase.Validate()

    ' These checks run only with contact tracking on, each asserting its issue when blank staff, a
    ' blank call topic or zero follow-up days is found.
    If CreateContactTrackingFlag Then
      InvalidStaffUserIssue.Assert(Me, StaffUserIdString = "")
      InvalidCallTopicIssue.Assert(Me, CallTopicCodeString = "")
      InvalidFollowupDaysIssue.Assert(Me, FollowupDays = 0)
    End If
  End Sub

  Private Function ReturnMessageText(Message As String) As String
    Dim objCodeEntry As ICodeEntry
    Dim MessageText As String
    Dim AppEventColList As ICodeList

    MessageText = Message

    AppEventColList = CreateAppEventColumnList()

    For Each objCodeEntry In AppEventColList
      ' Replaces every "<<code>>" token with that column's test data, or "Test" when the data is
      ' empty. Tokens with no matching column stay as written. Example: "Dear <<NAME>>" with empty
      ' NAME data gives "Dear Test".
      MessageText = MessageText.Replace(String.Concat(BeginTag, objCodeEntry.Code, EndTag), CType(IIf(objCodeEntry.Description = "", DefaultTestData, objCodeEntry.Description), String))
    Next

    Return MessageText
  End Function

  Private Sub EnableDisableAndResetControls(ByVal bolResetControls As Boolean)
    Dim bolCreateContactTrackingFlagOn As Boolean = CreateContactTrackingFlag
    ' Only a reset with the flag off locks and clears the fields. A reset with the flag on, and
    ' every non-reset call, just sets read-only to the opposite of the flag and keeps the values.
    If bolResetControls And Not (bolCreateContactTrackingFlagOn) Then
      Me.ReadOnly("FollowupDays") = True
      Me.ReadOnly("StaffUserId") = True
      Me.ReadOnly("CallTopicCode") = True

      FollowupDays = 0
      StaffUserId.Code = ""
      CallTopicCode.Code = ""
    Else
      ' Enables or Disables Controls (Follow up  days, Staff,and call topic code) based on the value of the 
      ' 'create contact tracking flag' parameter
      Me.ReadOnly("FollowupDays") = Not (bolCreateContactTrackingFlagOn)
      Me.ReadOnly("StaffUserId") = Not (bolCreateContactTrackingFlagOn)
      Me.ReadOnly("CallTopicCode") = Not (bolCreateContactTrackingFlagOn)
    End If
  End Sub

  Private Function CreateAppEventColumnList() As ICodeList
    Dim MyList As ICodeList
    Dim EventColumns As API.ApplicationInfo.IApplicationEventColumns


    Dim EventListKey As String = String.Concat(TestDataListHashKey, ":", SubsystemString, ":", EventCodeString)
    ' An existing entry is returned as is; this method never rebuilds a stored key.
    If Global.App.CodeCache.Contains(EventListKey) Then
      Return Global.App.CodeCache.Fetch(EventListKey)
    End If

    MyList = New CodeList

    EventColumns = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationEventColumns"), API.ApplicationInfo.IApplicationEventColumns)

    With EventColumns
      .FillMode = CollectionFillModeEnum.LoadAll
      .Filter.Add("Subsystem", SubsystemString)
      .Filter.Add("EventCode", EventCodeString)
      .Fill()
    End With

    For Each EventColumn As API.ApplicationInfo.IApplicationEventColumn In EventColumns
      MyList.Add(EventColumn.ColumnKey, EventColumn.TestData)
    Next

    Global.App.CodeCache.Store(EventListKey, MyList)

    ' Read back after storing, so callers get the object the cache holds.
    Return Global.App.CodeCache.Fetch(EventListKey)

  End Function

#End Region


End Class
End Namespace
