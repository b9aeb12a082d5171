' Validates a collection of reviewer terms so that terms for the same master customer,
' sub-customer and approval code do not overlap in date. The terms are sorted so that each group
' sits together in begin-date order. Each term is then compared only with the one before it. A
' term with no end date that is followed by another open-ended term in its group is made to
' require an end date. When the collection has no IAbstractReviewer parent, every term is also
' sent to the database in one sp_executesql batch, and any row returned there is treated as an
' overlap.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports System.Runtime.Serialization
Imports System.Text
Imports Microsoft.VisualBasic
Imports CALNENIX.Common.Utilities

Namespace AbstractInfo

    <Serializable()> _
    Public Class AbstractReviewerTerms
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractReviewerTerms

#Region " Constructors "

        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Sub New()
            MyBase.new()
        End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

#End Region

        ''' <summary>
        ''' Base validation runs first and the date rules second, and the result is read from
        ''' IsValid, so issues raised by either step decide the outcome.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            MyBase.Validate()

            ValidateDates()

            Return Me.IsValid
        End Function

        ''' <summary>
        ''' Holds the previous term's keys and dates in the lPrevious and lSelf variables, so the
        ''' adjacent-pair check only works on the order SortCollection produces.
        ''' </summary>
        Private Sub ValidateDates()
            Dim oPreviousITM As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm = Nothing
            Dim lDateChecksRequired As Boolean = False

            Dim lPreviousApprovalCode As String
            Dim lSelfBeginDate As Date
            Dim lSelfEndDate As Date
            ' Index in lTablelist of the latest term without an end date, or -1 when there is none
            ' to track.
            Dim lplaceHolderIdx As Integer = -1
            Dim lOverLapDetected As Boolean = False

            Dim lPreviousMasterCustomerId As String = ""
            Dim lPreviousSubCustomerId As Integer = 0
            Dim lTablelist As List(Of IBusinessObject)
            lPreviousApprovalCode = ""
            lSelfBeginDate = Date.MinValue
            lSelfEndDate = Date.MinValue

            lTablelist = SortCollection()
            ' With fewer than two terms there is no pair to compare, so only the database check
            ' further down can run.
            If lTablelist.Count > 1 Then
                For lIndex As Integer = 0 To lTablelist.Count - 1
                    oPreviousITM = lTablelist.Item(lIndex)

                    If oPreviousITM IsNot Nothing Then
                        With DirectCast(oPreviousITM, CALNENIX.API.AbstractInfo.IAbstractReviewerTerm)

                            ' Here lDateChecksRequired still holds the result computed for the
                            ' previous term, so the placeholder is dropped when that term did not
                            ' continue a group.
                            If lDateChecksRequired = False Then
                                lplaceHolderIdx = -1
                            End If

                            ' A term continues the group only when its master customer,
                            ' sub-customer and approval code string all match the previous term's.
                            lDateChecksRequired =
                                                    (StringsEqual(lPreviousMasterCustomerId, .MasterCustomerId) AndAlso
                                                    (lPreviousSubCustomerId = .SubCustomerId) AndAlso
                                                    StringsEqual(lPreviousApprovalCode, .ReviewerApprovedForCodeString))

                            'ABS1.6.2.1
                            If (lDateChecksRequired AndAlso lplaceHolderIdx >= 0 AndAlso .EndDate = Nothing) Then
                                'There's overlapping missing end date.
                                lTablelist.Item(lplaceHolderIdx).Required("EndDate") = True
                                ' The earlier open-ended term now requires an end date and is
                                ' revalidated at once; clearing the placeholder means it is
                                ' flagged only for this one pairing.
                                lTablelist.Item(lplaceHolderIdx).Validate()
                                lplaceHolderIdx = -1

                            Else 'Not specified just yet, remove its temp value
                                ' In every other case the current term's end-date requirement is
                                ' lifted, so a lone open-ended term, or the last one in a group,
                                ' stays valid.
                                DirectCast(oPreviousITM, IBusinessObject).Required("EndDate") = False
                                DirectCast(oPreviousITM, IBusinessObject).Validate()
                            End If

                            ' used for validating missing end date
                            If (.EndDate = Nothing) Then
                                lplaceHolderIdx = lIndex
                            End If
                            'ABS1.6.2
                            If lDateChecksRequired Then
                                ' A previous end of Date.MinValue means that term was open-ended,
                                ' so any later term in the group overlaps it; otherwise both
                                ' bounds are inclusive, e.g. previous 1 Jan to 31 Mar, and a begin
                                ' of 31 Mar overlaps while 1 Apr does not.
                                If (lSelfEndDate.Date = Date.MinValue) OrElse
                                    (.BeginDate.Date >= lSelfBeginDate.Date AndAlso .BeginDate.Date <= lSelfEndDate.Date) Then
                                    lOverLapDetected = True
                                Else
                                    lOverLapDetected = False
                                End If
                            Else
                                lOverLapDetected = False
                            End If
                            ' Called for every term with that term's result, before the early exit
                            ' below.
                            ReviewerDatesOverlapIssue.Assert(lOverLapDetected, Me)

                            If lOverLapDetected Then
                                ' The first overlap ends the method, which also skips the database
                                ' check.
                                Exit Sub
                            End If

                            lPreviousMasterCustomerId = .MasterCustomerId
                            lPreviousSubCustomerId = .SubCustomerId
                            lPreviousApprovalCode = .ReviewerApprovedForCodeString
                            lSelfBeginDate = .BeginDate
                            lSelfEndDate = .EndDate

                        End With
                    End If
                Next
            End If

            ' The database check runs when there is no parent, or when the parent is not an
            ' IAbstractReviewer.
            If (Me.ParentObject Is Nothing) OrElse (TypeOf Me.ParentObject Is CALNENIX.API.AbstractInfo.IAbstractReviewer) = False Then
                'newly entered
                'check at db
                If lTablelist.Count > 0 Then
                    ' Every term in the collection is sent, not only changed ones.
                    Dim d As DataSet = CheckDBIfOverlapExists(lTablelist)
                    ' Any returned row counts as an overlap for the whole collection.
                    If d.Tables.Count > 0 AndAlso d.Tables(0).Rows.Count > 0 Then
                        ReviewerDatesOverlapIssue.Assert(True, Me)
                    End If

                End If
            End If
        End Sub

        ''' <summary>
        ''' Orders by organization, unit, master customer, sub-customer, approval code, begin date
        ''' and end date, so ValidateDates meets terms of one group next to each other and in
        ''' ascending begin-date order.
        ''' </summary>
        Private Function SortCollection() As List(Of IBusinessObject)
            Dim oSortList As ISortPropertyInfo() = New ISortPropertyInfo() {
                                                                            New SortPropertyInfo("OrganizationId", Enumerations.SortDirection.Ascending),
                                                                            New SortPropertyInfo("OrganizationUnitId", Enumerations.SortDirection.Ascending),
                                                                            New SortPropertyInfo("MasterCustomerId", Enumerations.SortDirection.Ascending),
                                                                            New SortPropertyInfo("SubCustomerId", Enumerations.SortDirection.Ascending),
                                                                            New SortPropertyInfo("ReviewerApprovedForCode", Enumerations.SortDirection.Ascending),
                                                                            New SortPropertyInfo("BeginDate", Enumerations.SortDirection.Ascending),
                                                                            New SortPropertyInfo("EndDate", Enumerations.SortDirection.Ascending)
                                                                           }
            Return MyBase.GetSortedList(oSortList)
        End Function

        ''' <summary>
        ''' Example: O'Neil becomes O''''Neil. The sp_executesql literal reduces that to O''Neil,
        ''' and the inner literal reduces it to O'Neil. A Nothing value comes back as Nothing, which
        ''' StringBuilder.Append adds as no text.
        ''' </summary>
        Private Shared Function EscapeSqlText(ByVal value As String) As String
            ' The value sits inside a literal nested in the sp_executesql literal
            If value Is Nothing Then Return value
            Return value.Replace("'", "''''")
        End Function

        ''' <summary>
        ''' Builds one batch that declares a table variable of type ABSReviewerTermTable, inserts
        ''' one row per term and selects from udf_Absreviewertermexist, then runs it and returns the
        ''' unpacked DataSet.
        ''' </summary>
        Private Function CheckDBIfOverlapExists(ReviewerList As List(Of IBusinessObject)) As DataSet
            Dim TheDataSet As DataSet
            Dim result As Interfaces.IResultSet = Nothing

            Dim lCheckReviewer As CALNENIX.API.AbstractInfo.IAbstractReviewerTerm = Nothing
            ' TIMSSDEV-342 Fix concatenation warning
            Dim oStringBuilder As StringBuilder = New StringBuilder()
            Dim lRequest As DataAccess.SimpleRequest

            result = Nothing
            With oStringBuilder
                'declare the table first 
                .Append("sp_executesql N'declare @DataTable ABSReviewerTermTable;")

                For lIndex As Integer = 0 To ReviewerList.Count - 1

                    lCheckReviewer = ReviewerList(lIndex)
                    .Append("insert into @DataTable values")
                    .Append("(")
                    ' The first column is a 1-based row number taken from the term's position in
                    ' the list.
                    .Append(lIndex + 1)
                    .Append(",''")
                    .Append(EscapeSqlText(lCheckReviewer.MasterCustomerId))
                    .Append("'',''")
                    .Append(lCheckReviewer.SubCustomerId)
                    .Append("'',''")
                    .Append(EscapeSqlText(lCheckReviewer.ReviewerApprovedForCode.Code))
                    .Append("'',''")
                    .Append(lCheckReviewer.BeginDate)
                    ' An open-ended term is inserted with a bare NULL end date rather than a
                    ' quoted value.
                    If (lCheckReviewer.EndDate = Nothing) Then
                        .Append("'',NULL)")
                    Else
                        .Append("'',''")
                        .Append(lCheckReviewer.EndDate)
                        .Append("'')")
                    End If
                Next
                ' The closing quote ends the sp_executesql literal that began with the declare.
                .Append(";select * from dbo.udf_Absreviewertermexist(@DataTable)'")

            End With

            ' The SQL text goes in as a single string with no separate parameters.
            lRequest = New DataAccess.SimpleRequest("CONFLICTINFO", oStringBuilder.ToString, Nothing)
            result = [Global].App.GetData(lRequest)
            TheDataSet = result.Unpack
            Return TheDataSet

        End Function
    End Class
End Namespace
