' Serializable collection of committee structures that keeps their end dates chained and finds the
' structure in force for a committee. Validate first recomputes every END_DATE from the begin
' dates and only then runs the base validation. GetCurrentCommitteeStructure loads a separate,
' filtered collection rather than searching this instance. It returns either the structure flagged
' current or the one whose begin and end dates span a given date, or Nothing when none qualifies.
Imports CALNENIX.API.CommitteeInfo
Namespace CommitteeInfo
<Serializable()>
Public Class CommitteeStructureMasters
    Inherits Generated.CommitteeInfo.CommitteeStructureMasters

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Private Methods "

    Private Sub UpdateEffectiveEndDate()
        ' Deterministic date will always be assigned to the structures
        ' regardless of updates or insert
        Dim bIsFirstRecord As Boolean = True
        Dim dtPreviousBeginDate As Date

        ' Sorting newest first lets each structure take its end date from the begin date of the
        ' structure seen just before it.
        Dim sortprops(0) As ISortPropertyInfo
        sortprops(0) = New SortPropertyInfo
        sortprops(0).PropertyName = "BeginDate"
        sortprops(0).SortDirection = Enumerations.SortDirection.Descending

        Dim oCommitteeStructureMasterList As System.Collections.Generic.List(Of Core.IBusinessObject) _
        = GetSortedList(sortprops)

        For Each oCommitteeStructureMaster As ICommitteeStructureMaster In oCommitteeStructureMasterList
            With oCommitteeStructureMaster
                ' Deleted rows are skipped, so they neither receive an end date nor cut short an
                ' earlier structure.
                If oCommitteeStructureMaster.SourceRow.RowState <> DataRowState.Deleted Then
                    If bIsFirstRecord Then
                        dtPreviousBeginDate = CType(Nothing, Date)
                        bIsFirstRecord = False
                    End If

                    ' The newest structure gets a null END_DATE, leaving it open-ended; for
                    ' example, begin days 100 and 40 give the first a null and the second day 99.
                    ' A default begin date on a later structure also leaves the next one
                    ' open-ended.
                    If dtPreviousBeginDate = CType(Nothing, Date) OrElse dtPreviousBeginDate = System.DateTime.MinValue Then
                        oCommitteeStructureMaster.SourceRow("END_DATE") = DBNull.Value
                    Else
                        oCommitteeStructureMaster.SourceRow("END_DATE") = dtPreviousBeginDate.AddDays(-1)
                    End If

                    dtPreviousBeginDate = oCommitteeStructureMaster.BeginDate
                End If
            End With
        Next
    End Sub


#End Region

#Region " Base Class Method Overrides "

    Public Overrides Sub Fill()
        MyBase.Fill(True)
    End Sub

    Public Overrides Function GetCurrentCommitteeStructure(CommitteeMasterCustomer As String, CommitteeSubCustomer As Integer) As ICommitteeStructureMaster
        ' Date.MinValue equals the default Date, so this overload always takes the
        ' IsStructureCurrent branch below.
        Return GetCurrentCommitteeStructure(CommitteeMasterCustomer, CommitteeSubCustomer, Date.MinValue)
    End Function

    Public Overrides Function GetCurrentCommitteeStructure(CommitteeMasterCustomer As String, CommitteeSubCustomer As Integer, BeginDate As Date) As ICommitteeStructureMaster
        ' Caller should check for null return value
        Dim oCommitteeStructureMasters As ICommitteeStructureMasters _
            = CType(GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeStructureMasters"), ICommitteeStructureMasters)

        ' The filter takes string values, so CommitteeSubCustomer is converted with CStr.
        oCommitteeStructureMasters.FillMode = Enumerations.CollectionFillModeEnum.CurrentData
        oCommitteeStructureMasters.Filter.Add("CommitteeMasterCustomer", CommitteeMasterCustomer)
        oCommitteeStructureMasters.Filter.Add("CommitteeSubCustomer", CStr(CommitteeSubCustomer))
        oCommitteeStructureMasters.Fill()

        Dim SurveyDate As Date = App.ServerDateTime.Date

        If oCommitteeStructureMasters.Count = 0 Then
            Return Nothing
        End If

        Dim iIndex As Integer
        For iIndex = 0 To oCommitteeStructureMasters.Count - 1
            ' Both keys are checked again on each row, and the first row in fill order that passes
            ' wins.
            If oCommitteeStructureMasters(iIndex).CommitteeMasterCustomer = CommitteeMasterCustomer AndAlso _
                oCommitteeStructureMasters(iIndex).CommitteeSubCustomer = CommitteeSubCustomer Then
                If BeginDate = CType(Nothing, Date) Then
                    ' Return current structure
                    If oCommitteeStructureMasters(iIndex).IsStructureCurrent Then
                        Return oCommitteeStructureMasters(iIndex)
                    End If
                Else
                    ' Return structure based on the date passed
                    If oCommitteeStructureMasters(iIndex).BeginDate <= BeginDate Then
                        ' A default EndDate counts as open-ended. For example, a structure
                        ' spanning days 40 to 99 matches day 70 but not day 120.
                        If oCommitteeStructureMasters(iIndex).EndDate >= BeginDate OrElse oCommitteeStructureMasters(iIndex).EndDate = CType(Nothing, Date) Then
                            Return oCommitteeStructureMasters(iIndex)
                        End If
                    End If

                End If
            End If
        Next iIndex
        ' Return nothing when the date does not match any structure
        Return Nothing
    End Function

    Protected Overrides Function Validate() As Boolean
        ' End dates are rewritten before base validation so that it sees the recomputed chain.
        UpdateEffectiveEndDate()
        Return MyBase.Validate()

    End Function

#End Region


End Class
End Namespace
