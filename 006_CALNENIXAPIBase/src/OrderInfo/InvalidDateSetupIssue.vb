' Error for date definitions that conflict or overlap. One constructor uses a fixed caption and
' message; the other takes the message from the caller and captions it as overlapping dates. Each
' Assert overload matches one constructor, and both clear the same key, so a false expression
' removes whichever form was raised.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace OrderInfo

    <Serializable()> Public Class InvalidDateSetupIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid date set up issue"
            Message = "Date definitions are not properly set up, there could be conflicting/overlapping dates. Please correct the dates and save."

        End Sub
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Overlapping Date Issue"
            ' Me is required because the parameter Message hides the inherited property of the
            ' same name; without it the assignment would target the parameter.
            Me.Message = Message

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' No part of the key depends on the message, so issues from the two constructors share
            ' one key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDateSetupIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateSetupIssue(BusinessObject))
            Else
                Dim Key As String = GetKey(BusinessObject)
                ' Remove is called only when Contains confirms the key.
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Works like the first overload, except that the caller's message is shown under the
        ''' "Overlapping Date Issue" caption.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidDateSetupIssue(BusinessObject, Message))
            Else
                Dim Key As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(Key) Then
                    BusinessObject.ValidationIssues.Remove(Key)
                End If
            End If
        End Sub
    End Class

End Namespace
