' Builds issues about meeting registration for an order detail, plus a separate critical issue for
' ordering after the last registration date. Each class's shared Assert is the entry point: it
' either adds a freshly built issue to the business object's ValidationIssues or removes the one
' stored under the key from GetKey. For MeetingRegistrationIssue, Assert fills ProductName and
' OrderLineNo first. It then sets one flag property chosen by the issue type, and that setter
' rewrites severity, message and responses.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
  ''' <summary>
  ''' Declared metadata names the issue, ties it to the ORD and MTG subsystems, and lists No as not
  ''' registering and Yes as waitlisting the customer.
  ''' </summary>
  <Serializable(), ValidationIssues.ValidationIssueAttribute(Name:="MeetingRegistrationIssue", Caption:="Meeting Capacity Issue", Message:="When maximum capacity reached for a meeting.  How do you want to proceed?", Subsystem:="ORD,MTG"), ValidationIssues.ValidationIssueOption(StandardResponseEnum.No, "Do not register for this meeting."), ValidationIssues.ValidationIssueOption(StandardResponseEnum.Yes, "Add the customer to the Waitlist.")>
  Public Class MeetingRegistrationIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Const MESSAGE_SUBSYSTEM As String = "ORD"
    Const MESSAGE_ID_REGISTRATION_NOT_POSSIBLE As Integer = 37
    Const MESSAGE_ID_WAITLISTED As Integer = 35
    Const MESSAGE_ID_ORDER_DATE_GREATER_THAN_LAST_REGISTRATION_DATE As Integer = 1002
    Const MESSAGE_ID_MAX_TICKETS_POSSIBLE As Integer = 73

    Private _OrderLineNo As Integer
    Private _ProductId As Integer
    Private _ProductName As String
    Private _Waitlisted As Boolean
    Private _ShouldWaitlisted As Boolean
    Private _SeatsNotAvailable As Boolean
    Private _MaxTicketsPossible As Integer
    Private _OrderDateGreaterThanLastRegistrationDate As Boolean
    Private oResponse As IssueResponse
    ''' <summary>
    ''' Chooses the Yes wording in Waitlisted, and whether _CurrentMessage replaces the capacity
    ''' message there.
    ''' </summary>
    Private _OnlyWaitlistAvailable As Boolean
    Private _CurrentMessage As String

    ''' <summary>
    ''' The issue type goes to the base constructor alongside the business object; no message or
    ''' responses are set here, so the flag setters called by Assert supply them.
    ''' </summary>
    Public Sub New(BusinessObject As IOrderDetail, IssueType As Enumerations.OrderInfo.MeetingRegistrationIssueType, boolOnlyWaitlistAvailable As Boolean, strMessage As String)
      MyBase.New(BusinessObject, IssueType)
      Severity = IssueSeverityEnum.Critical
      ResponseRequired = True
      Caption = "Meeting Registration Issue"
      _OnlyWaitlistAvailable = boolOnlyWaitlistAvailable
      _CurrentMessage = strMessage
    End Sub

    Public Property ProductName() As String
      Get
        Return _ProductName
      End Get
      Set(ByVal value As String)
        _ProductName = value
      End Set
    End Property

    Public Property OrderLineNo() As Integer
      Get
        Return _OrderLineNo
      End Get
      Set(ByVal value As Integer)
        _OrderLineNo = value
      End Set
    End Property

    ''' <summary>
    ''' Setting True makes the issue critical and response-required and builds the message from
    ''' ProductName. It adds a default Yes response to continue and a No response not to add, each
    ''' carrying OrderLineNo; False only stores the flag.
    ''' </summary>
    Public Property ShouldWaitlisted() As Boolean
      Get
        Return _ShouldWaitlisted
      End Get
      Set(ByVal value As Boolean)
        _ShouldWaitlisted = value
        If value = True Then
          Severity = IssueSeverityEnum.Critical
          ResponseRequired = True
          Message = "Maximum capacity reached for " + ProductName + ". What do you want to do ?"
          oResponse = New IssueResponse(StandardResponseEnum.Yes, OrderLineNo, "Continue with the order (you will be asked to approve items to be WaitListed)")
          Responses.Add(oResponse)
          Responses.DefaultResponse = oResponse
          oResponse = New IssueResponse(StandardResponseEnum.No, OrderLineNo, "Do not add to Order")
          Responses.Add(oResponse)
        End If
      End Set
    End Property

    ''' <summary>
    ''' As with ShouldWaitlisted, True adds a default Yes and a No response; it reads ProductName
    ''' and OrderLineNo, so both must be set first, as Assert does.
    ''' </summary>
    Public Property Waitlisted() As Boolean
      Get
        Return _Waitlisted
      End Get
      Set(ByVal value As Boolean)
        _Waitlisted = value
        If value = True Then
          Severity = IssueSeverityEnum.Critical
          ResponseRequired = True
          Message = "Maximum capacity reached for " + ProductName + ". What do you want to do ?"
          If _OnlyWaitlistAvailable Then
            oResponse = New IssueResponse(StandardResponseEnum.Yes, OrderLineNo, "Waitlist this product")
          Else
            Message = _CurrentMessage
            oResponse = New IssueResponse(StandardResponseEnum.Yes, OrderLineNo, "Waitlist additional quantity")
          End If
          Responses.Add(oResponse)
          Responses.DefaultResponse = oResponse
          oResponse = New IssueResponse(StandardResponseEnum.No, OrderLineNo, "Do not add to Order")
          Responses.Add(oResponse)
        End If
      End Set
    End Property

    ''' <summary>
    ''' True downgrades the issue to a warning needing no response, with text from AppMessages
    ''' message 37 in subsystem ORD, given ProductName as argument.
    ''' </summary>
    Public Property SeatsNotAvaliable() As Boolean
      Get
        Return _SeatsNotAvailable
      End Get
      Set(ByVal value As Boolean)
        _SeatsNotAvailable = value
        If value = True Then
          Severity = IssueSeverityEnum.Warning
          ResponseRequired = False
          Message = AppMessages.GetMessage(MESSAGE_SUBSYSTEM, MESSAGE_ID_REGISTRATION_NOT_POSSIBLE, ProductName)
        End If
      End Set
    End Property

    Public Property MaxTicketsPossible() As Integer
      Get
        Return _MaxTicketsPossible
      End Get
      Set(ByVal value As Integer)
        _MaxTicketsPossible = value
        ' Only a positive limit rewrites the issue; with 0 or less the constructor's Critical
        ' severity and response requirement stay and no message is assigned here.
        If value > 0 Then
          Severity = IssueSeverityEnum.Warning
          ResponseRequired = False
          Message = "Requested quantity for " & ProductName & " can be changed to a Maximum limit of " & MaxTicketsPossible
        End If
      End Set
    End Property

    ''' <summary>
    ''' Key format is "{Guid}:{type full name}:{issue type as integer}", so each issue type has its
    ''' own key per object. An issue type of value 2 gives
    ''' "{Guid}:CALNENIX.API.Base.OrderInfo.MeetingRegistrationIssue:2". A Nothing object yields an
    ''' empty string.
    ''' </summary>
    Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject, IssueType As Enumerations.OrderInfo.MeetingRegistrationIssueType) As String
      Dim liIssueType As Integer = CInt(IssueType)
      If BusinessObject IsNot Nothing Then
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CALNENIX.API.Base.OrderInfo.MeetingRegistrationIssue).FullName, liIssueType)
      Else
        Return String.Empty
      End If
    End Function

    ''' <summary>
    ''' Short form for callers without a custom message: the meeting is treated as waitlist-only, so
    ''' a waitlist issue offers "Waitlist this product".
    ''' </summary>
    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, IssueType As Enumerations.OrderInfo.MeetingRegistrationIssueType)
      Assert(Expression, BusinessObject, IssueType, True, String.Empty)
    End Sub

    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, IssueType As Enumerations.OrderInfo.MeetingRegistrationIssueType, boolOnlyWaitlistAvailable As Boolean, strMessage As String)
      Dim oOrderDetail As IOrderDetail

      ' This method tries to add the issue if expression is true
      ' else, tries to remove it.
      ' If the issue violates business rule it get added to valication issues
      ' in the order detail business object
      Dim oIssue As MeetingRegistrationIssue = Nothing
      ' Computed up front for the removal branch; with a Nothing object nothing below runs, so the
      ' empty key is never used.
      Dim orderDetailKey As String = GetKey(BusinessObject, IssueType)
      If BusinessObject IsNot Nothing Then
        ' A True expression on an object that is not an IOrderDetail falls to the Else branch and
        ' removes any stored issue instead of adding one.
        If Expression AndAlso TypeOf (BusinessObject) Is IOrderDetail Then
          oOrderDetail = CType(BusinessObject, IOrderDetail)
          oIssue = New MeetingRegistrationIssue(oOrderDetail, IssueType, boolOnlyWaitlistAvailable, strMessage)

          ' Name and line number are set before the flag setters below, which read them when
          ' writing the message and responses.
          oIssue.ProductName = oOrderDetail.Product.ShortName
          oIssue.OrderLineNo = oOrderDetail.OrderLineNumber
          ' An issue type matching no case is still added, carrying only the constructor's
          ' settings.
          Select Case IssueType
            Case Enumerations.OrderInfo.MeetingRegistrationIssueType.SeatsNotAvailable
              oIssue.SeatsNotAvaliable = True
            Case Enumerations.OrderInfo.MeetingRegistrationIssueType.MaxTicketsPossible
              oIssue.MaxTicketsPossible = oOrderDetail.Product.MeetingProduct.MaxRegistrantRegistrations
            Case Enumerations.OrderInfo.MeetingRegistrationIssueType.IsWaitlisted
              oIssue.Waitlisted = True
            Case Enumerations.OrderInfo.MeetingRegistrationIssueType.ShouldWaitlisted
              oIssue.ShouldWaitlisted = True
          End Select

          BusinessObject.ValidationIssues.Add(oIssue)
        Else
          BusinessObject.ValidationIssues.Remove(orderDetailKey)
        End If
      End If

    End Sub


  End Class

  <Serializable()>
  <Core.ValidationIssues.ValidationIssueAttribute(Name:="MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate", Subsystem:="ORD,MTG", Caption:="Meeting Registration Issue", Message:="When customer registers for a meeting and if the registration date is passed. How do you want to proceed?")> _
  <Core.ValidationIssues.ValidationIssueOptionAttribute(StandardResponseEnum.Yes, "Register for this meeting.")> _
  <Core.ValidationIssues.ValidationIssueOptionAttribute(StandardResponseEnum.No, "Do not register for this meeting.")> _
  Public Class MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Private _OrderLineNo As Integer
    Private _ProductId As Integer
    Private _ProductName As String
    Private _Waitlisted As Boolean
    Private _SeatsNotAvailable As Boolean
    Private _MaxTicketsPossible As Integer
    Private _OrderDateGreaterThanLastRegistrationDate As Boolean
    Private oResponse As IssueResponse


    ''' <summary>
    ''' Here the message and the Yes (default, add anyway) and No responses are built at
    ''' construction from the product short name and line number, so the detail and its Product must
    ''' be present.
    ''' </summary>
    Public Sub New(BusinessObject As IOrderDetail)
      MyBase.New(BusinessObject)
      Severity = IssueSeverityEnum.Critical
      ResponseRequired = True
      Caption = "Meeting Registration Issue"
      Message = "Order date is greater than the last registration date for " + BusinessObject.Product.ShortName + ". What do you want to do ?"
      oResponse = New IssueResponse(StandardResponseEnum.Yes, BusinessObject.OrderLineNumber, "Add this product to the order anyway.")
      Responses.Add(oResponse)
      Responses.DefaultResponse = oResponse
      oResponse = New IssueResponse(StandardResponseEnum.No, BusinessObject.OrderLineNumber, "I do not want  to  add this product to the order.")
      Responses.Add(oResponse)
    End Sub



    ''' <summary>
    ''' The key has an empty third segment, "{Guid}:{type full name}:", so it depends only on the
    ''' business object; Nothing yields an empty string.
    ''' </summary>
    Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
      If BusinessObject IsNot Nothing Then
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CALNENIX.API.Base.OrderInfo.MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate).FullName)
      Else
        Return String.Empty
      End If
    End Function

    ''' <summary>
    ''' Adds the issue when Expression is True and the object is an IOrderDetail. A False expression
    ''' or any other object removes the issue stored under GetKey. A Nothing object is ignored.
    ''' </summary>
    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)

      ' This method tries to add the issue if expression is true
      ' else, tries to remove it.
      ' If the issue violates business rule it get added to valication issues
      ' in the order detail business object
      Dim oIssue As CALNENIX.API.Base.OrderInfo.MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate = Nothing
      Dim orderDetailKey As String = GetKey(BusinessObject)
      If BusinessObject IsNot Nothing Then
        If Expression AndAlso TypeOf (BusinessObject) Is IOrderDetail Then

          oIssue = New CALNENIX.API.Base.OrderInfo.MeetingRegistrationIssue_OrderDateGreaterThanAvailableDate(CType(BusinessObject, IOrderDetail))
          BusinessObject.ValidationIssues.Add(oIssue)
        Else
          BusinessObject.ValidationIssues.Remove(orderDetailKey)
        End If
      End If

    End Sub

  End Class


End Namespace
