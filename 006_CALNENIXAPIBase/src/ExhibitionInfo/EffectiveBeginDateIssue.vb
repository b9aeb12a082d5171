' Holds the error raised when a begin date is later than the end date. The caller computes the
' comparison and passes it to Assert, which adds the issue when it is true and removes the one
' stored under the Guid-and-type key when it is false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
   <Serializable()> _
    Public Class EffectiveBeginDateIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
           "", _
           IssueSeverityEnum.Error, , , "Begin Date cannot be greater than End Date.")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                    BusinessObject.Guid, _
                    GetType(EffectiveBeginDateIssue).FullName)
        End Function

        ''' <summary>
        ''' Because a false expression removes the entry, calling Assert on every date change keeps
        ''' the issue in step with the current dates.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                  ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New EffectiveBeginDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
