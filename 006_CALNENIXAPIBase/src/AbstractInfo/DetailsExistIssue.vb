Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    <Serializable()> _
    Partial Public Class DetailsExistIssue
        Inherits YesNoIssue

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' One issue per object, keyed by Guid and type name.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DetailsExistIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' Adds without checking for an existing key.
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New DetailsExistIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
