' Warns with a moderate issue that an adjustment amount exceeds the space credit amount. Assert
' adds the issue when true, then removes it at once if the entry under its key is already marked
' Responded. When false, Assert removes the entry by key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo

    <System.Serializable()>
    Public Class SpaceCreditAdjExceedSpaceCreditAmt
        Inherits IssueBase
        Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Moderate, Nothing, False, "Adjustment Amount exceed Space Credit Amount")
        End Sub
        Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SpaceCreditAdjExceedSpaceCreditAmt).FullName)
            End If
            Return String.Empty
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean,
                                  ByVal BusinessObject As IBusinessObject)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New SpaceCreditAdjExceedSpaceCreditAmt(BusinessObject))

                    Dim sKey = SpaceCreditAdjExceedSpaceCreditAmt.GetKey(BusinessObject)
                    ' This lookup needs Add to have stored the issue under the string GetKey
                    ' returns; the key is computed once and reused for the removal.
                    If BusinessObject.ValidationIssues.Item(sKey).Responded Then

                        BusinessObject.ValidationIssues.Remove(sKey)

                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(SpaceCreditAdjExceedSpaceCreditAmt.GetKey(BusinessObject))
                End If
            End If

        End Sub
    End Class

End Namespace
