' Reports an error when a product that has orders is about to be deleted. Assert toggles the issue
' in the object's ValidationIssues: true adds a new instance, and false removes the entry keyed by
' GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class DeleteSubProductOrdersIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
                       "", _
                      IssueSeverityEnum.Error, , , "This product has orders defined for it.")
        End Sub


        ''' <summary>
        ''' The key format is "{Guid}:{full type name}:", so an object whose Guid is G gets "G:"
        ''' followed by the type name and a trailing colon.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(DeleteSubProductOrdersIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteSubProductOrdersIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
