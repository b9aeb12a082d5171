' Defines an error-level issue reporting that a field value is duplicated on a business object.
' The message is built from the field name that the caller passes in. Assert removes any existing
' instance first and adds a fresh one only when the expression is true, so the stored message
' always reflects the most recent call.
Imports CALNENIX.API.Core.Validation

Namespace InventoriedProductInfo
    <Serializable()> Public Class DuplicateFieldNameCodeIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strFieldName As String)

            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                String.Format("{0} is Duplicate.", strFieldName))

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(DuplicateFieldNameCodeIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, _
                                ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, _
                                ByVal DuplicateFieldNameValue As String)

            ' Removing before the check lets the message change between calls: asserting true with
            ' "Code" and then with "Name" leaves one issue reading "Name is Duplicate.". Asserting
            ' false leaves none.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateFieldNameCodeIssue(BusinessObject, DuplicateFieldNameValue))

            End If

        End Sub
#End Region

    End Class

End Namespace
