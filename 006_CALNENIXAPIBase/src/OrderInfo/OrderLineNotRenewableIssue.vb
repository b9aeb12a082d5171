' Collects, in one minor issue per business object that needs no response, the order lines that
' cannot be renewed and the reasons why. Add creates the issue for the first reported line or
' reuses the existing one. It then appends each reason to the message on a new line.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class OrderLineNotRenewableIssue
        Inherits IssueBase
        ''' <summary>
        ''' Backs OrderLineNotRenewableReason; Add writes the message directly and does not set this
        ''' field.
        ''' </summary>
        Private _OrderLineNotRenewableReason As String

        Sub New(ByVal BusinessObject As IBusinessObject, LineNumber As Integer)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Minor
            ResponseRequired = False
            Caption = "Order Line not renewable issue"
            ' A LineNumber of zero or less names no line and gives the general text instead.
            If LineNumber > 0 Then
                Message = "Order line number " & LineNumber & " cannot be renewed and will not be included in the renewed order"
            Else
                Message = "Order cannot be renewed."
            End If
        End Sub
        Public Property OrderLineNotRenewableReason As String
            Get
                Return _OrderLineNotRenewableReason
            End Get
            Set(value As String)
                _OrderLineNotRenewableReason = value
                ' Each set appends the value to the current message, so setting the property twice
                ' adds both texts.
                Message = Message & Environment.NewLine & _OrderLineNotRenewableReason
            End Set
        End Property
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderLineNotRenewableIssue).FullName)
            End If
            Return String.Empty
        End Function
        Public Shared Sub Add(oBusinessObject As IBusinessObject, OrderLineNumber As Integer, OrderLineNotRenewableReason As String)

            If oBusinessObject Is Nothing = False Then
                Dim boIssue As OrderLineNotRenewableIssue
                Dim bADDED As Boolean
                If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject)) Then
                    boIssue = DirectCast(oBusinessObject.ValidationIssues.Item(GetKey(oBusinessObject)), OrderLineNotRenewableIssue)
                    bADDED = True
                Else
                    boIssue = New OrderLineNotRenewableIssue(oBusinessObject, OrderLineNumber)
                End If
                ' An empty reason adds nothing, and a Nothing reason fails at Length.
                If OrderLineNotRenewableReason.Length > 0 Then
                    boIssue.Message = boIssue.Message & Environment.NewLine & OrderLineNotRenewableReason
                End If
                If bADDED = False Then
                    oBusinessObject.ValidationIssues.Add(boIssue)
                End If
            End If

        End Sub
    End Class
End Namespace
