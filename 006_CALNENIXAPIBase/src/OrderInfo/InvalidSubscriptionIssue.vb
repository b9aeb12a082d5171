' Represents the error raised for a subscription product whose issues are missing, restricted, not
' found for a date, or too short for the subscription period. The constructor sets only severity
' and caption; the text comes from the Boolean properties, and each of their setters writes its
' own message when set to True. ProductName has to be assigned before any flag, since each message
' takes the name at the moment the flag is set. GetKey gives the per-object, per-type lookup key.
Imports CALNENIX.API.Base.BusinessObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.InventoryInfo

Namespace OrderInfo
    ''' <Summary>This is created when the issues are not defined or not found for the issue sequence of the subscription product in the order or the issues defined do not cover the subscription period</Summary>
    <Serializable()>
    Public Class InvalidSubscriptionIssue
        Inherits Validation.IssueBase

#Region "Class Level Variables"
        Private Const MESSAGE_SUBSYSTEM As String = "ORD"
        Private Const MESSAGE_ID_ISSUES_NOT_DEFINED As Integer = 17
        Private Const MESSAGE_ID_END_ISSUE_CANNOT_BE_DETERIMINED As Integer = 55
        Private Const MESSAGE_ID_ISSUESEQ_NOT_DEFINED As Integer = 990

        ''' <summary>
        ''' Read into the messages only when a flag is set; changing it afterwards leaves an
        ''' existing message naming the old product.
        ''' </summary>
        Private _ProductName As String
        ''' <summary>
        ''' Each flag is stored as given, but the messages are not: when several flags are set True,
        ''' the one set last decides the text, and setting a flag back to False keeps whatever
        ''' message is already there.
        ''' </summary>
        Private _IssuesNotDefined As Boolean
        Private _RIAuditCodeNotDefined As Boolean
        Private _EndIssuesCannotBeDetermined As Boolean
        Private _IssueSeqNotDefined As Boolean
        Private _IssueSeqIsRestricted As Boolean
        Private _IssueNotFoundForSelectedDate As Boolean
#End Region

        ''' <Summary>Returns the Subscription Product Name</Summary>
        ''' <remarks>This is used in the error message</remarks>
        Public Property ProductName() As String
            Get
                Return _ProductName
            End Get
            Set(ByVal Value As String)
                _ProductName = Value
            End Set
        End Property

        ''' <Summary>Returns Not Defined Issue</Summary>
        ''' <remarks>This is used to display the error message</remarks>
        Public Property IssuesNotDefined() As Boolean
            Get
                Return _IssuesNotDefined
            End Get
            Set(ByVal Value As Boolean)
                _IssuesNotDefined = Value
                ' A False value leaves Message untouched, so clearing this flag does not clear its
                ' text.
                If Value Then
                    Message = "Issues not defined for " & ProductName
                End If
            End Set
        End Property

        Public Property RIAuditCodeNotDefined() As Boolean
            Get
                Return _RIAuditCodeNotDefined
            End Get
            Set(ByVal Value As Boolean)
                _RIAuditCodeNotDefined = Value
                If Value Then
                    Message = "A rate code with Replacement Issue audit type wasn't defined for audited subscription " & ProductName & ". A replacement order line cannot be created."
                End If
            End Set
        End Property

        ''' <Summary>Returns End Issues Cannot Be Determined</Summary>
        ''' <remarks>This is used to display the error message</remarks>
        Public Property EndIssuesCannotBeDetermined() As Boolean
            Get
                Return _EndIssuesCannotBeDetermined
            End Get
            Set(ByVal Value As Boolean)
                _EndIssuesCannotBeDetermined = Value
                If Value Then
                    ' This message reads the field directly rather than the property; both give
                    ' the same value.
                    Message = "Issues defined for " & _ProductName & " does not cover the period of  subscription"
                End If
            End Set
        End Property

        Public Property IssueSeqIsRestricted() As Boolean
            Get
                Return _IssueSeqIsRestricted
            End Get
            Set(ByVal Value As Boolean)
                _IssueSeqIsRestricted = Value
                If Value Then
                    Message = "Selected Issue Seq for " & ProductName & " cannot be ordered due to the restricted sale quantity."
                End If
            End Set
        End Property

        Public Property IssueNotFoundForSelectedDate() As Boolean
            Get
                Return _IssueNotFoundForSelectedDate
            End Get
            Set(ByVal Value As Boolean)
                _IssueNotFoundForSelectedDate = Value
                If Value Then
                    Message = "The selected date does not have an issue defined for " & ProductName
                End If
            End Set
        End Property

        Public Property IssueSeqNotDefined() As Boolean
            Get
                Return _IssueSeqNotDefined
            End Get
            Set(ByVal Value As Boolean)
                _IssueSeqNotDefined = Value
                If Value Then
                    Message = "Selected Issue Seq not defined for " & ProductName
                End If
            End Set
        End Property

        ''' <summary>
        ''' No message is set here, so until one of the flags is set True the issue carries only its
        ''' caption.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Subscription Issue"
        End Sub

        ''' <summary>
        ''' Combines the object's Guid with this type's full name, as '&lt;guid&gt;:&lt;type
        ''' name&gt;:', so each object has its own key for this issue type.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubscriptionIssue).FullName)
        End Function

    End Class

End Namespace
