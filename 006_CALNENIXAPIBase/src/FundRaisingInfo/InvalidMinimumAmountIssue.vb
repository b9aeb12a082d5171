' Reports a recognition level whose minimum amount overlaps another level of the same recognition
' structure and customer type, naming all four values in an error message. Assert forwards those
' values to the constructor only when the caller's overlap check is true. Otherwise it removes the
' issue by a key built from the object's Guid and type name alone.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' Invalid Minimum Amount.
''' </summary> 
<Serializable()> _
Partial Public Class InvalidMinimumAmountIssue
    Inherits IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MinimumAmount As Decimal, ByVal RecognitionStructure As String, ByVal CustomerTypeCode As String, ByVal RecognitionLevelCode As String)
        ' With 500, "GOLD", "IND" and "L2", the message reads "Invalid minimum amount 500: it
        ' overlaps another level of recognition structure GOLD for customer type IND (level L2)."
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Invalid minimum amount {0}: it overlaps another level of recognition structure {1} for customer type {2} (level {3}).", MinimumAmount, RecognitionStructure, CustomerTypeCode, RecognitionLevelCode))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidMinimumAmountIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMinimumAmountIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MinimumAmount As [Decimal], ByVal RecognitionStructure As [String], ByVal CustomerTypeCode As [String], ByVal RecognitionLevelCode As [String])
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMinimumAmountIssue(BusinessObject, MinimumAmount, RecognitionStructure, CustomerTypeCode, RecognitionLevelCode))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
