' Attaches a warning about an invalid premium product, with optional extra text appended to the
' message; the other issues here are errors. Assert adds it on a true condition and removes it by
' the Guid-and-type key on a false one.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.API.Core.Validation


Namespace FundRaisingInfo

''' <summary>
''' "Invalid Premium Product. @@@@" 
''' </summary> 
<Serializable()> _
Public Class InvalidPremiumProductIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ExtraMessage As [String])
        ' An extra message of "Out of stock" gives "Invalid Premium Product. Out of stock".
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, String.Format("Invalid Premium Product. {0}", ExtraMessage))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidPremiumProductIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPremiumProductIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal ExtraMessage As [String])
        If BusinessObject IsNot Nothing Then
            If Expression Then
                ' Nothing is turned into empty text here, so the constructor always receives a
                ' string and the message ends after the fixed sentence.
                If ExtraMessage Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New InvalidPremiumProductIssue(BusinessObject, String.Empty))
                Else
                    BusinessObject.ValidationIssues.Add(New InvalidPremiumProductIssue(BusinessObject, ExtraMessage))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
