' Collection of membership dues schedule detail rows, each covering a basis range from BasisFrom
' to BasisTo, checked before the base validation runs. Validate calls ValidateValues, which walks
' the rows in collection order and stops at the first rule a row breaks, adding an
' InvalidScheduleBasisIssue for that row. Rows that pass have any stored issue under their key
' removed. IsValueValid tests a row's range for overlap with rows stored after it.
Imports CALNENIX.API.Base.MeetingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
<System.Serializable()> _
Public Class MembershipDuesScheduleDetails
    Inherits CALNENIX.API.Generated.MembershipInfo.MembershipDuesScheduleDetails

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                    ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
#End Region

    ''' <summary>
    ''' ValidateValues only records issues; the result returned is the base class's.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        ValidateValues()
        Return MyBase.Validate()
    End Function

#Region " Private Methods "
    ''' <summary>
    ''' Returns the zero-based index of the first row whose BasisFrom equals decBasisFrom, or -1 if
    ''' none matches. Example: sorted values 0, 100, 500 with 100 return 1.
    ''' </summary>
    Private Function GetRecordPositionInSortedDetail(ByVal oSortedList As System.Collections.Generic.List(Of CALNENIX.API.Core.IBusinessObject), ByVal decBasisFrom As Decimal) As Integer
        Dim intRecordPosition As Integer = -1
        For Each oSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail In oSortedList
            intRecordPosition += 1
            If oSchedule.BasisFrom = decBasisFrom Then
                Return intRecordPosition
            End If
        Next oSchedule
        Return -1
    End Function
    Private Sub ValidateValues()
        Dim oCumulativeSchedule As CALNENIX.API.Core.IBusinessObject = FindObject("CumulativeFlag", True)
        Dim oSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
        Dim sortedList As System.Collections.Generic.List(Of CALNENIX.API.Core.IBusinessObject) = GetSortedList("BasisFrom", System.ComponentModel.ListSortDirection.Ascending)
        ' True when FindObject returns some row for CumulativeFlag True.
        Dim bolCumulativeFlag As Boolean = (Not oCumulativeSchedule Is Nothing)
        Dim currentRecord As Integer
        Dim key As String
        For Each oSchedule In Me
            With oSchedule
                ' The first failing rule adds one issue and ends the whole check, so rows after it
                ' are neither checked nor cleared. Example: BasisFrom 0 with BasisTo 0 fails here.
                If .BasisTo = 0 AndAlso .BasisFrom = 0 Then
                    ValidationIssues.Add(New InvalidScheduleBasisIssue(oSchedule, InvalidScheduleBasisIssue.InvalidBasis.BasisFromAndBasisToCannotBeZero))
                    Exit Sub
                ' A BasisTo of 0 passes only when the collection has a single row; with two rows,
                ' 100..0 fails.
                ElseIf .BasisTo = 0 AndAlso .BasisFrom > 0 AndAlso Count > 1 Then
                    ValidationIssues.Add(New InvalidScheduleBasisIssue(oSchedule, InvalidScheduleBasisIssue.InvalidBasis.BasisToCannotBeZero))
                    Exit Sub
                ElseIf .BasisTo < .BasisFrom AndAlso .BasisTo <> 0 Then
                    ValidationIssues.Add(New InvalidScheduleBasisIssue(oSchedule, InvalidScheduleBasisIssue.InvalidBasis.BasisToCannotBeLessThanBasisFrom))
                    Exit Sub
                ElseIf Not IsValueValid(.UniqueKey, .BasisFrom, .BasisTo, IndexOfKey(.UniqueKey), True) Then
                    ' Reached when IsValueValid finds this row's range overlapping a row stored
                    ' later in the collection.
                    ValidationIssues.Add(New InvalidScheduleBasisIssue(oSchedule, InvalidScheduleBasisIssue.InvalidBasis.BasisDefinitionOverlapsAnotherDefinition))
                    Exit Sub
                ElseIf bolCumulativeFlag AndAlso Not .CumulativeFlag AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.Schedule.ScheduleApproachCodeString, "SCHEDULE") Then
                    ' Reached when some row is cumulative, this row is not, and its schedule
                    ' approach is not SCHEDULE; such a row must have the highest BasisFrom.
                    currentRecord = GetRecordPositionInSortedDetail(sortedList, .BasisFrom)
                    ' Example: with Count 3, positions 0 and 1 fail and position 2 passes; -1 from
                    ' an unmatched BasisFrom also fails.
                    If currentRecord < (Count - 1) Then
                        ValidationIssues.Add(New InvalidScheduleBasisIssue(oSchedule, InvalidScheduleBasisIssue.InvalidBasis.CumulativeFlagIsInvalid))
                        Exit Sub
                    End If
                End If
                ' Only a row that passes every rule gets here.
                key = InvalidScheduleBasisIssue.GetKey(oSchedule)
                If ValidationIssues.Contains(key) Then
                    ValidationIssues.Remove(key)
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Returns False when Low..High overlaps any other row whose index is above CurrentRecord, so
    ''' each pair is compared from the earlier row. The row with the same UniqueKey is skipped.
    ''' </summary>
    Private Function IsValueValid(ByVal UniqueKey As String, ByVal Low As Decimal, _
                                 ByVal High As Decimal, ByVal CurrentRecord As Integer, _
                                 ByVal IsBasisValue As Boolean) As Boolean
        For Each oSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail In Me
            Dim tempLow As Decimal
            Dim tempHigh As Decimal
            With oSchedule
                If CALNENIX.Common.Utilities.StringsEqual(.UniqueKey, UniqueKey) Then Continue For
                If IndexOfKey(.UniqueKey) > CurrentRecord Then
                    If IsBasisValue Then
                        tempLow = .BasisFrom : tempHigh = .BasisTo
                    Else
                        tempLow = .MaxAmount : tempHigh = .MinAmount
                    End If

                    ' Taken together, the four tests catch any overlap with inclusive bounds.
                    ' Example: 100..200 against 150..300 matches the second test, and 200..300
                    ' matches it too, but 201..300 matches none.
                    If tempLow >= Low AndAlso tempHigh <= High Then ' 	existing LOW >= Provided LOW AND existing HIGH <= Provided HIGH
                        Return False
                    ElseIf tempLow >= Low AndAlso tempLow <= High AndAlso tempHigh >= High Then 'existing LOW is between the provided LOW and High INCLUSIVE and existing HIGH >= Provided HIGH
                        Return False
                    ElseIf tempLow <= Low AndAlso tempHigh >= High Then 'existing LOW <= Provided LOW  and  existing HIGH >= Provided HIGH
                        Return False
                    ElseIf tempLow <= Low AndAlso tempHigh <= High AndAlso tempHigh >= Low Then 'existing 	HIGH >=Provided 	LOW  and  existing 	HIGH <= Provide HIGH value
                        Return False
                    End If
                End If
            End With
        Next
        Return True
    End Function

#End Region

End Class
End Namespace
