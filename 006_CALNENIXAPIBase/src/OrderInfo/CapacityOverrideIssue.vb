Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
    ''' <summary>
    ''' A capacity issue that occurs when adding records to a CapacityList object once the MAX capacity has been reached.
    ''' </summary>
    <Serializable()>
    Public Class CapacityOverrideIssue : Inherits IssueBase

        ''' <summary>
        ''' Holds each response while the constructor builds it. After construction it refers to the
        ''' No response, not the default.
        ''' </summary>
        Private _IssueResponse As IssueResponse

        ''' <summary>
        ''' Represents the capacity issue that occurs when adding records to a CapacityList object once the MAX capacity has been reached.
        ''' </summary>
        ''' <param name="BusinessObject">The BusinessObject whose property name was changed.</param>
        ''' <remarks>
        '''     A public constructor is required for .Net deserialization.  Private and Friend scope constructors will cause the binary deserialization to create
        '''     all new instances when validation (listing issues/responding to issues) occurs.
        ''' </remarks>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Question
            ResponseRequired = True
            Caption = "Capacity Override Issue"
            Message = "This meeting has reached capacity.  Do you want to increase the meeting's capacity to allow this registration?"

            ' Only an order line gets a Reference, its line number. Any other business object
            ' keeps the value set by the base constructor.
            If TypeOf (BusinessObject) Is IOrderDetail Then
                Reference = CType(BusinessObject, IOrderDetail).OrderLineNumber
            End If

            '//Create the Possible Responses
            _IssueResponse = New IssueResponse(StandardResponseEnum.Yes, Nothing, "Increase Capacity")
            Me.Responses.Add(_IssueResponse)
            ' Yes is added to Responses before it is made the default, so the default is always
            ' one of the listed responses.
            Me.Responses.DefaultResponse = _IssueResponse

            _IssueResponse = New IssueResponse(StandardResponseEnum.No, Nothing, "Do not increase capacity at this time.")
            Me.Responses.Add(_IssueResponse)
        End Sub
        ''' <summary>
        ''' Get the Key that is used to identify this particular issue type for a given BusinessObject
        ''' </summary>
        ''' <param name="BusinessObject">The BusinessObject to which the issue is attached</param>
        ''' <returns>The Identity string</returns>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' The key is "<Guid>:<full type name>:" with a trailing colon and no UniqueKey, so
                ' every capacity issue on one object shares a key. For a Guid g it is
                ' "g:CALNENIX.API.Base.OrderInfo.CapacityOverrideIssue:".
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CapacityOverrideIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function
        ''' <summary>
        ''' Assert whether the issue needs to be added or cleared
        ''' </summary>
        ''' <param name="Expression">If true, add the issue.  If false, remove it.</param>
        ''' <param name="BusinessObject">The business object to which the issue is attached</param>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            ' A Nothing business object is ignored for both raising and clearing.
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New CapacityOverrideIssue(BusinessObject))
                Else
                    ' Clearing goes through GetKey, so a change to the key format changes which
                    ' entry is removed.
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class
End Namespace
