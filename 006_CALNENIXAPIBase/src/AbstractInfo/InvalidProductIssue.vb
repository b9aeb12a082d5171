' Raises an error on a business object when an invalid product is selected. Assert adds the issue
' or clears it under a key built from the object's Guid and this type's full name.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
    ''' <summary>
    ''' Invalid Product selected.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidProductIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, "Invalid Product selected.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductIssue).FullName)
        End Function
        ''' <summary>
        ''' True adds a new issue object on each call. False removes whatever is stored under GetKey
        ''' for this object.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression = True Then
                BusinessObject.ValidationIssues.Add(New InvalidProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
