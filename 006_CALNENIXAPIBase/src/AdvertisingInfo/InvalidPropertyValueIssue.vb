' Error-level issue for a property whose value does not fit the selected media type. Assert builds
' the message from the property name before adding the issue. The property name also forms the
' key's last segment, so several properties on one object can each carry their own issue.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidPropertyValueIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal Message As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , , Message)
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidPropertyValueIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            Dim Message As String = ""
            If Expression Then
                ' "Media Type" gets a fixed message; any other name is spliced in. For example,
                ' "Rate" gives "Invalid Rate for selected media type." The match is an exact
                ' string comparison.
                Select Case PropertyName
                    Case "Media Type"
                        Message = "Invalid media type selected."
                    Case Else
                        Message = "Invalid " & PropertyName & " for selected media type."
                End Select

                BusinessObject.ValidationIssues.Add(New InvalidPropertyValueIssue(BusinessObject, PropertyName, Message))
            Else
                ' Removal needs no message because the key depends only on the object and the
                ' property name.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
