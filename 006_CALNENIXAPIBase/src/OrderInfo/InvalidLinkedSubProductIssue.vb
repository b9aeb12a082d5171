' Holds an info message, needing no response, about a linked sub-product, with the caller's text.
' Assert adds the issue to the collection it is given when Expression is true. When Expression is
' false, it removes the entry under the object's key, and a Nothing object makes Assert do
' nothing.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo


    <Serializable>
    Public Class InvalidLinkedSubProductIssue : Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strMessage As String)
            ' The object's UniqueKey is passed to the base and is also the last part of the key
            ' GetKey returns.
            MyBase.New(BusinessObject, BusinessObject.UniqueKey)
            Severity = IssueSeverityEnum.Info
            ResponseRequired = False
            Caption = "Invalid Linked SubProduct Issue"
            Message = strMessage

        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            ' This has no null guard. The key ends with UniqueKey: an object with Guid g and
            ' UniqueKey k gives "g:CALNENIX.API.Base.OrderInfo.InvalidLinkedSubProductIssue:k".
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidLinkedSubProductIssue).FullName, BusinessObject.UniqueKey)
        End Function

        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject, strMessage As String)
            ' This check comes before GetKey is called, since GetKey reads the object unguarded.
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    ' The issue goes into the collection passed in rather than the object's own
                    ' ValidationIssues.
                    IssuesCollection.Add(New InvalidLinkedSubProductIssue(BusinessObject, strMessage))
                Else

                    IssuesCollection.Remove(GetKey(BusinessObject))

                End If
            End If
        End Sub

    End Class

End Namespace
