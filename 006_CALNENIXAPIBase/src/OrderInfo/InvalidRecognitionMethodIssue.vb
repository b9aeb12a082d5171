Namespace OrderInfo
    ''' <summary>
    ''' IssueBase implementation of Invalid Recognition Method Issue.
    ''' </summary>
    <Serializable()> Public Class InvalidRecognitionMethodIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' Creates a Invalid Recognition Method Issue.
        ''' </summary>
        ''' <param name="BusinessObject">The business object.</param>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            ' Error raised when an order line has a credit balance while "Amount Paid" is the
            ' recognition method. The caller makes the check.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Because one or more order lines have a credit balance, ""Amount Paid"" cannot be used as the recognition method. Please choose a different recognition method.")
        End Sub
        ''' <summary>
        ''' Key is "{Guid}:{type full name}:" with a trailing colon.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidRecognitionMethodIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds and False removes by key. There is no Nothing check.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New InvalidRecognitionMethodIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
