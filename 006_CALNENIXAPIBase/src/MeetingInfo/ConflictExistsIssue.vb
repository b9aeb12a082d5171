' Error-severity issue recording room reservation conflicts on a whole business object collection
' rather than on one object. The caller supplies the message text. Assert adds the issue to the
' collection's ValidationIssues only when nothing is stored under the key, and removes it only
' when something is.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace MeetingInfo
<Serializable> _
Public Class ConflictExistsIssue
    Inherits IssueBase

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="BusinessObjectCollection">The business object collection</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal ErrorMessage As String)
        ' The issue belongs to no single business object, so Nothing is passed; the CType selects
        ' the IBusinessObject overload of the base constructor.
        MyBase.New(CType(Nothing, IBusinessObject))
        Severity = IssueSeverityEnum.Error
        Caption = "Conflict(s) found in Room Reservation"
        Message = ErrorMessage
    End Sub

    Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
        ' The collection argument is not used: the Guid part is empty, so the key text is the same
        ' for every collection.
        Return String.Format(":{0}:", GetType(ConflictExistsIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection, ByVal ErrorMessage As String)
        Dim key As String
        key = ConflictExistsIssue.GetKey(BusinessObjectCollection)

        If Expression Then
            If Not BusinessObjectCollection.ValidationIssues.Contains(key) Then
                BusinessObjectCollection.ValidationIssues.Add(New ConflictExistsIssue(BusinessObjectCollection, ErrorMessage))
            End If
        Else
            If BusinessObjectCollection.ValidationIssues.Contains(key) Then
                BusinessObjectCollection.ValidationIssues.Remove(key)
            End If
        End If
    End Sub

End Class
End Namespace
