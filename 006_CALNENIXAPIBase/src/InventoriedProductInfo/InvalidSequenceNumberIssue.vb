' Defines an error-level issue whose message names the invalid sequence number supplied by the
' caller. Assert removes any existing instance for the object before optionally adding a new one.
' As a result, the object carries at most the latest number's issue after each call.
Namespace InventoriedProductInfo
    <Serializable()> Public Class InvalidSequenceNumberIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal intSeqNo As Integer)
            MyBase.New(BusinessObject, _
                "", _
                CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, _
                Nothing, _
                False, _
                String.Format("Sequence Number {0} is Invalid.", intSeqNo))

        End Sub

#Region "Shared Key"

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                BusinessObject.Guid, _
                GetType(InvalidSequenceNumberIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal intSeqNo As Integer)
            ' Clearing first means that asserting true for 3 and then for 5 leaves one issue
            ' reading "Sequence Number 5 is Invalid.". Asserting false after that leaves none.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

            If Expression Then

                BusinessObject.ValidationIssues.Add(New InvalidSequenceNumberIssue(BusinessObject, intSeqNo))

            End If

        End Sub

#End Region

    End Class

End Namespace
