' Error saying a file is not available as of the order date, with Assert adding or removing it by
' key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
    <Serializable()> Public Class FileNotAvailableAsOfOrderDateIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Severity, message and the remaining settings all go to the base constructor in one
            ' call instead of being assigned afterwards.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "File is not available as of order date.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FileNotAvailableAsOfOrderDateIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' A true expression builds a new issue each time, and no Nothing check is made.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New FileNotAvailableAsOfOrderDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
