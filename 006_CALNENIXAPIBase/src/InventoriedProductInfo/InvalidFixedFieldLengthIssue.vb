' Defines an error-level issue stating that a fixed field length must be greater than 0. GetKey
' ties the issue to one business object through its Guid and this class's full name. Assert is the
' toggle callers use: a true expression adds a new instance, and a false one removes whatever is
' stored under that key. Only the message differs from the sibling field-length issue.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.Generated.InventoriedProductInfo


Namespace InventoriedProductInfo
    <Serializable()> Public Class InvalidFixedFieldLengthIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                "Fixed Field Length must be greater than 0")

        End Sub
#Region "Shared Key"

        ''' <summary>
        ''' Key uses the full type name, as its sibling issues do.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' Because the type name is part of the key, this issue and InvalidFieldLengthIssue can
            ' sit on the same object without one removal clearing the other.
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(InvalidFixedFieldLengthIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)

            If Expression Then
                ' A true expression always adds a new instance; there is no Item lookup
                ' beforehand.
                BusinessObject.ValidationIssues.Add(New InvalidFixedFieldLengthIssue(BusinessObject))

            Else
                ' A false expression removes by key.
                BusinessObject.ValidationIssues.Remove(InvalidFixedFieldLengthIssue.GetKey(BusinessObject))

            End If

        End Sub

#End Region

    End Class

End Namespace
