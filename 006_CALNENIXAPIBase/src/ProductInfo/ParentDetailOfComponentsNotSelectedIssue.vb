' Reports that the parent detail of components was not selected, as an Error on a business object
' with a fixed caption. Instead of Assert, Add first looks for an entry under GetKey's key,
' creates and adds a new issue only when none is there, and then drops the added issue again if
' the collection's entry under its key is already marked Responded.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces.ProductInfo
Imports Microsoft.VisualBasic.CompilerServices

Namespace ProductInfo
	<Serializable()>
	Public Class ParentDetailOfComponentsNotSelectedIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal UniqueKey As String, ByVal strMessage As String)
            MyBase.New(BusinessObject, UniqueKey)
            MyBase.Severity = IssueSeverityEnum.Error

            MyBase.ResponseRequired = False
            MyBase.Caption = "Parent Detail of Components not selected"
            ' An empty strMessage leaves whatever message the base constructor set in place.
            If (strMessage <> "") Then
                MyBase.Message = strMessage
            End If
        End Sub

        ''' <summary>
        ''' The last segment comes from BusinessObject.UniqueKey, not from the UniqueKey argument
        ''' that Add passes to the constructor.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' Format is
            ' "<Guid>:CALNENIX.API.Base.ProductInfo.ParentDetailOfComponentsNotSelectedIssue:<UniqueKey>",
            ' as in the issue's own key, whose UniqueKey callers pass.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ParentDetailOfComponentsNotSelectedIssue).FullName, BusinessObject.UniqueKey)
        End Function

        Public Shared Sub Add(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal UniqueKey As String, ByVal strMessage As String)

            Dim blnIssueExists As Boolean = False
            Dim oIssue As ParentDetailOfComponentsNotSelectedIssue

            ' An entry stored under the key from GetKey counts as already raised, so nothing new
            ' is added.
            If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject)) Then
                oIssue = DirectCast(oBusinessObject.ValidationIssues(GetKey(oBusinessObject)), ParentDetailOfComponentsNotSelectedIssue)
                blnIssueExists = True
            Else
                oIssue = New ParentDetailOfComponentsNotSelectedIssue(oBusinessObject, UniqueKey, strMessage)
            End If

            ' if we've already seen this issue, dont add again
            If Not blnIssueExists Then
                oBusinessObject.ValidationIssues.Add(oIssue)

                ' Removing a Responded entry right after adding means an issue the user has
                ' already answered does not stay in the list.
                If oBusinessObject.ValidationIssues.Contains(oIssue.Key) _
                    AndAlso oBusinessObject.ValidationIssues(oIssue.Key).Responded Then
                    oBusinessObject.ValidationIssues.Remove(oIssue.Key)
                End If
            End If
        End Sub
    End Class
End Namespace
