' Raises or clears a validation error on a business object when a booth's size would drop to zero
' square units. Assert is the entry point: a true expression adds a new instance to the object's
' ValidationIssues, and a false one removes the entry found under GetKey, whose text joins the
' object's Guid and this class's full name with colons.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class BoothSizeCanNotBeZeroIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
                       "", _
                       IssueSeverityEnum.Error, , True, "Booth size cannot be reduced to 0 square units. Booth should be cancelled.")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' A missing object yields a key that starts with a bare colon, followed by the type
            ' name and a trailing colon.
            If BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", _
                                 String.Empty, _
                                 GetType(BoothSizeCanNotBeZeroIssue).FullName)
            Else
                Return String.Format("{0}:{1}:", _
                                     BusinessObject.Guid, _
                                     GetType(BoothSizeCanNotBeZeroIssue).FullName)
            End If
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New BoothSizeCanNotBeZeroIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
