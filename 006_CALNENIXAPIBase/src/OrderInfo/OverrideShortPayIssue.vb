' Asks whether a product's short pay restrictions may be overridden so the order line can be
' activated, with Yes as the default and No as the alternative. Assert adds a fresh question when
' Expression is true and removes the entry under the object's key when it is false. A Nothing
' object is ignored. The key carries no UniqueKey part, so every such question on one object
' shares it.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
    ''' <summary>
    ''' Asks whether the short pay restrictions of a product may be overridden.
    ''' </summary>
    <Serializable()>
    Public Class OverrideShortPayIssue : Inherits IssueBase

        ''' <summary>
        ''' Scratch holder while the responses are built; after construction, it points at the No
        ''' response.
        ''' </summary>
        Private _IssueResponse As IssueResponse

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Question
            ResponseRequired = True
            Caption = "Short pay restrictions override Issue"
            Message = "This product has short pay restrictions.  Do you want to override the short pay restriction?"

            If TypeOf (BusinessObject) Is IOrderDetail Then
                ' Only order details get a Reference, set to their order line number; other
                ' objects leave it to the base.
                Reference = CType(BusinessObject, IOrderDetail).OrderLineNumber
            End If

            '//Create the Possible Responses
            _IssueResponse = New IssueResponse(StandardResponseEnum.Yes, Nothing, "Yes. Activate the order line and ignore short pay restrictions.")
            Me.Responses.Add(_IssueResponse)
            ' Yes becomes the default response before No is added, so the default is to override
            ' the restriction.
            Me.Responses.DefaultResponse = _IssueResponse

            _IssueResponse = New IssueResponse(StandardResponseEnum.No, Nothing, "No. Do not override short pay restrictions.")
            Me.Responses.Add(_IssueResponse)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' Guid g gives "g:<full type name>:" with an empty last part.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OverrideShortPayIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            ' A Nothing object skips both adding and removing, since each branch reads it.
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New OverrideShortPayIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class
End Namespace
