' Raises an error, needing no response, when more named associates are entered than a membership
' or associate class allows, and clears it once they fit. Assert builds the issue and chooses its
' message from the class name and the allowed count. It then adds the issue and drops it again if
' the stored entry is already answered. When Expression is false, it removes the entry only if its
' key is present.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    <Serializable()>
    Public Class InvalidNoOfAssociatesIssue : Inherits IssueBase
        Public Sub New(BusinessObject As BusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            ' No message is set here; Assert fills it in after construction, so this constructor
            ' alone leaves Message to the base.
            Caption = "Invalid Number of Associates issue"
        End Sub
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, AssociatesAllowed As Integer, AssociateClass As String)
            Dim Issue As IIssue
            Dim Key As String
            ' GetKey gives an empty string for Nothing, so working out the key before the null
            ' check cannot throw.
            Key = GetKey(BusinessObject)
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    Issue = New InvalidNoOfAssociatesIssue(BusinessObject)
                    ' AssociateClass must not be Nothing, since its Length is read. Class "GOLD"
                    ' with 5 allowed gives the class wording ending "restrict the associates to
                    ' 5.", while an empty class name gives the membership-wide wording.
                    If AssociateClass.Length > 0 Then
                        Issue.Message = "Named Associates you have entered for '" & AssociateClass & "' exceeds the maximum defined for this class. Please remove exceeding number of associates to restrict the associates to " & AssociatesAllowed & "."
                    Else
                        Issue.Message = "Named Associates you have entered for this Membership exceeds the maximum allowed. Restrict the associates to " & AssociatesAllowed & "."
                    End If
                    BusinessObject.ValidationIssues.Add(Issue)
                    ' The entry just added is read back under Key and removed at once if it
                    ' reports Responded.
                    If BusinessObject.ValidationIssues(Key).Responded Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                Else
                    If BusinessObject.ValidationIssues.Contains(Key) Then
                        BusinessObject.ValidationIssues.Remove(Key)
                    End If
                End If
            End If
        End Sub
        Public Shared Function GetKey(BusinessObject As BusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' Guid g gives "g:<full type name>:", so every instance for one object shares this
                ' key.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidNoOfAssociatesIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
