' Manages the issue and supplement rows of one subscription product as a collection. It creates
' single issues, supplements and whole volumes, deletes issues or supplements from a starting row
' onward, and renumbers sequences during validation. The creation methods require the parent
' object to be a subscription product, add new rows through that product's Issues collection, and
' report failures through ValidationIssues instead of throwing. Next dates and intervals are
' inferred from the day gap between the two latest issue dates, and GetIssueInterval and GetDate
' use the same day thresholds. Deletion asks for confirmation first, then removes matching rows
' from the end backwards, and stops and reloads the collection as soon as a row is fulfilled or
' still referenced by subscription articles.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.ProductInfo

Namespace SubscriptionInfo

    ''' <summary>
    ''' Adds issue-specific rules on top of the inherited collection behaviour; every item is
    ''' treated as an ISubscriptionIssue through casts and For Each loops.
    ''' </summary>
    <Serializable()> _
    Public Class SubscriptionIssues

        Inherits Generated.SubscriptionInfo.SubscriptionIssues
        ''' <summary>
        ''' Created on first read of VolumeFirstLastIssueDateTable, so callers of that property
        ''' never receive Nothing.
        ''' </summary>
        Private _VolumeFirstLastIssueDateTable As Hashtable
#Region "Constructor"

        ''' <summary>
        ''' Serialization constructor; it only passes the stored state to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#Region "Declarations"
        ''' <summary>
        ''' Set once GetUpdateCommand has built its commands; later calls on the same instance
        ''' return an empty request set.
        ''' </summary>
        Private IsCommandGenerated As Boolean
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Assigns IssueSeq or SupplementSeq even when the property is locked. It clears the
        ''' object-level ReadOnly flag and both schema flags (OnInsert and OnUpdate), writes the
        ''' value, and then restores all three flags to what they were. Any other property name only
        ''' toggles and restores the flags, with no assignment.
        ''' </summary>
        Private Sub UpdatePropertyValue(ByVal strPropertyName As String, _
                                        ByVal oIssue As ISubscriptionIssue, _
                                        ByVal lngNewValue As Long)

            ' All three flags are saved before any are cleared, so the restore at the end returns
            ' the exact prior combination.
            Dim blnCurrentReadOnlyFlagValue As Boolean = oIssue.ReadOnly(strPropertyName)
            Dim blnCurrentPreventInsertFlagValue As Boolean = oIssue.Schema.Item(strPropertyName).IsReadOnly.OnInsert
            Dim blnCurrentPreventUpdateFlagValue As Boolean = oIssue.Schema.Item(strPropertyName).IsReadOnly.OnUpdate
            oIssue.Schema.Item(strPropertyName).IsReadOnly.OnInsert = False
            oIssue.Schema.Item(strPropertyName).IsReadOnly.OnUpdate = False
            oIssue.ReadOnly(strPropertyName) = False

            Select Case strPropertyName
                Case "IssueSeq"
                    oIssue.IssueSeq = lngNewValue
                Case "SupplementSeq"
                    oIssue.SupplementSeq = lngNewValue
            End Select

            oIssue.Schema.Item(strPropertyName).IsReadOnly.OnInsert = blnCurrentPreventInsertFlagValue
            oIssue.Schema.Item(strPropertyName).IsReadOnly.OnUpdate = blnCurrentPreventUpdateFlagValue
            oIssue.ReadOnly(strPropertyName) = blnCurrentReadOnlyFlagValue
        End Sub

        ''' <summary>
        ''' Drops only InvalidVolumeIssue entries, so a volume error from an earlier validation run
        ''' does not linger when ValidateIssueData runs again. Other kinds of validation issues stay
        ''' in place.
        ''' </summary>
        Private Sub RemoveValidationIssues()
            Dim i As Integer
            Dim oValidationIssue As CALNENIX.API.Core.Validation.IIssue
            ' Walks backwards so that removing an entry does not shift the indexes of entries
            ' still to be visited.
            For i = Me.ValidationIssues.Count - 1 To 0 Step -1
                oValidationIssue = Me.ValidationIssues.Item(i)
                If oValidationIssue IsNot Nothing AndAlso TypeOf oValidationIssue Is InvalidVolumeIssue Then
                    Me.ValidationIssues.Remove(oValidationIssue)
                End If
            Next
        End Sub

        ''' <summary>
        '''     BL to adjust the issue and supplemet sequnce correctly
        ''' </summary>
        Private Sub ValidateIssueData()
            Dim oIssue As ISubscriptionIssue = Nothing
            Dim oPreviousMaxIssue As ISubscriptionIssue = Nothing

            Dim LastIssueDate As Date
            Dim PreviousIssueSeq As Integer
            Dim PreviousSupplementSeq As Integer
            Dim lastVolume As Integer
            Dim sMessage As String = ""

            Dim strPropertyName As String

            oIssue = Nothing
            ' Orders by date, then volume, issue and supplement, so that renumbering follows
            ' calendar order rather than the stored sequence numbers.
            Dim oIssueList As List(Of ISubscriptionIssue) = (From oSubIssue As ISubscriptionIssue In (From oSubsBob As Core.IBusinessObject In Me Select CType(oSubsBob, ISubscriptionIssue))
                                                             Order By oSubIssue.IssueDate, oSubIssue.Volume, oSubIssue.IssueSeq, oSubIssue.SupplementSeq).ToList


            ' Old volume errors are cleared before the scan so that only errors found in this pass
            ' remain.
            RemoveValidationIssues()

            Dim iIndex As Integer
            ' With zero or one issue there is nothing to compare, so no renumbering or volume
            ' check happens.
            If oIssueList IsNot Nothing AndAlso oIssueList.Count > 1 Then
                For iIndex = 0 To oIssueList.Count - 1
                    oIssue = oIssueList.Item(iIndex)
                    If Not oIssue Is Nothing Then
                        With oIssue
                            'Scan each Issue Record
                            If iIndex = 0 Then
                                ' The first row in date order is taken as correct and seeds the
                                ' running "previous" values; it is never renumbered.
                                LastIssueDate = .IssueDate
                                PreviousIssueSeq = .IssueSeq
                                PreviousSupplementSeq = .SupplementSeq
                                lastVolume = .Volume
                                oPreviousMaxIssue = oIssue
                                Continue For
                            End If


                            'check volume only for volume based product
                            If .Product.SubscriptionProduct.IsVolumeBased Then
                                ' A zero volume stops the whole scan, so rows after it keep their
                                ' current numbers.
                                If .Volume = 0 Then
                                    'issue you need to enter the volume??
                                    InvalidVolumeIssue.Assert(True, oIssue, "Volume can not be 0 for Volume Based subscriptions")
                                    Exit Sub
                                Else
                                    ' A volume lower than the one before it, in date order, means
                                    ' the dates and volumes disagree. The error is raised against
                                    ' whichever of the two rows is new, with the message naming
                                    ' that row's volume and date. If neither row is new, the scan
                                    ' ends quietly and no later rows are renumbered.
                                    If lastVolume > .Volume Then
                                        If CType(oIssue, BusinessObject).IsNewObjectFlag Then
                                            InvalidVolumeIssue.Assert(True, oIssue, String.Format("Volume {0} can not have issue date as {1}", oIssue.Volume, oIssue.IssueDate.ToShortDateString))
                                            Exit Sub
                                        ElseIf CType(oPreviousMaxIssue, BusinessObject).IsNewObjectFlag Then
                                            InvalidVolumeIssue.Assert(True, oIssue, String.Format("Volume {0} can not have issue date as {1}", oPreviousMaxIssue.Volume, oPreviousMaxIssue.IssueDate.ToShortDateString))
                                            Exit Sub
                                        Else
                                            'reorder not needed
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If

                            ' A SupplementSeq of 0 marks a main issue, which must follow the
                            ' previous row's IssueSeq by one. For example, previous IssueSeq 3 and
                            ' current 5 gives 4.
                            If .SupplementSeq = 0 Then
                                If Not .IssueSeq = PreviousIssueSeq + 1 Then
                                    strPropertyName = "IssueSeq"
                                    UpdatePropertyValue(strPropertyName, oIssue, PreviousIssueSeq + 1)
                                End If
                            Else
                                'Its a supplement
                                If .IssueSeq = PreviousIssueSeq Then
                                    'Supplement 
                                    If Not .SupplementSeq = PreviousSupplementSeq + 1 Then
                                        strPropertyName = "SupplementSeq"
                                        UpdatePropertyValue(strPropertyName, oIssue, PreviousSupplementSeq + 1)

                                    End If
                                ' The first supplement of the next issue is forced to 1. For
                                ' example, previous IssueSeq 4 with this row at 5/3 gives 5/1.
                                ElseIf .IssueSeq = PreviousIssueSeq + 1 AndAlso .SupplementSeq > 1 Then
                                    strPropertyName = "SupplementSeq"
                                    UpdatePropertyValue(strPropertyName, oIssue, 1)

                                ' A supplement whose issue number skips ahead is pulled back to
                                ' the next issue number and becomes its first supplement. For
                                ' example, previous 4 with this row at 7/2 gives 5/1. A supplement
                                ' with an IssueSeq lower than the previous one matches no branch
                                ' and is left as it is.
                                ElseIf .IssueSeq > PreviousIssueSeq + 1 Then
                                    strPropertyName = "IssueSeq"
                                    UpdatePropertyValue(strPropertyName, oIssue, PreviousIssueSeq + 1)
                                    UpdatePropertyValue("SupplementSeq", oIssue, 1)
                                End If
                            End If

                            ' The running values are read after any renumbering, so each row is
                            ' compared with the corrected numbers of the row before it.
                            LastIssueDate = .IssueDate
                            PreviousIssueSeq = .IssueSeq
                            PreviousSupplementSeq = .SupplementSeq
                            lastVolume = .Volume
                            oPreviousMaxIssue = oIssue
                        End With
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Counts rows sharing the given IssueSeq, including the main issue itself. The count
        ''' therefore equals the next free supplement number: a main issue with one existing
        ''' supplement returns 2.
        ''' </summary>
        Private Function GetSupplementNo(ByVal IssueNo As Integer) As Integer
            Dim iSupplements As Integer
            Dim oIssue As ISubscriptionIssue

            For Each oIssue In Me
                If oIssue.IssueSeq = IssueNo Then
                    iSupplements += 1
                End If
            Next

            Return iSupplements
        End Function
#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Only Dirty rows are queued, each through its own GetUpdateCommand. The flag means a
        ''' second call on this instance returns an empty request set.
        ''' </summary>
        Public Overrides Function GetUpdateCommand() As Interfaces.IRequestSet
            Dim oUpdateCommands As Interfaces.IRequestSet = New DataAccess.RequestSet
            Dim oIssue As ISubscriptionIssue = Nothing

            If Not IsCommandGenerated Then

                ' Descending order queues the latest issue (by date, volume, issue and supplement)
                ' first.
                Dim oIssueList As List(Of ISubscriptionIssue) = (From oSubIssue As ISubscriptionIssue In (From oSubsBob As Core.IBusinessObject In Me Select CType(oSubsBob, ISubscriptionIssue))
                                                                 Order By oSubIssue.IssueDate Descending, oSubIssue.Volume Descending, oSubIssue.IssueSeq Descending, oSubIssue.SupplementSeq Descending).ToList


                ' A single dirty issue is queued too.
                If oIssueList IsNot Nothing AndAlso oIssueList.Count > 0 Then
                    For i As Integer = 0 To oIssueList.Count - 1
                        oIssue = oIssueList.Item(i)

                        If oIssue IsNot Nothing AndAlso CType(oIssue, Core.IBusinessObject).ObjectState = CALNENIX.Enumerations.BusinessObjectState.Dirty Then
                            oUpdateCommands.Add(CType(oIssue, CALNENIX.API.Core.BusinessObject).GetUpdateCommand)
                        End If
                    Next
                End If

                ' Set even when no row was dirty, so the collection is not scanned again.
                IsCommandGenerated = True
            End If

            Return oUpdateCommands
        End Function

        Public Overrides ReadOnly Property VolumeFirstLastIssueDateTable() As Hashtable
            Get
                If _VolumeFirstLastIssueDateTable Is Nothing Then _VolumeFirstLastIssueDateTable = New Hashtable
                Return _VolumeFirstLastIssueDateTable
            End Get
        End Property

        ''' <summary>
        '''     Validate method
        ''' </summary>
        ''' <comments>
        ''' Overrides of the standard Object Validate method
        ''' </comments>
        Protected Overrides Function Validate() As Boolean
            'Base Validation
            ValidateIssueData()
            Return MyBase.Validate()
        End Function

        ''' <summary>
        '''     Auto creates a record for an Issue or a Supplement
        ''' </summary>
        Public Overrides Function CreateIssue() As ISubscriptionIssue
            ' Uses the projected next date, no issue number in the description ("Issue 0") and a
            ' mail offset of -1, so no MailDate is set.
            Return CreateIssue(GetIssueStartDate, 0, -1, "")
        End Function

        ''' <summary>
        ''' Returns a code for the spacing between the two latest issue dates: 24, 12, 6, 3, 2 or 1
        ''' for month-based spacing, and 15, 14, 7 or 25 for day-based spacing. Fewer than two
        ''' issues gives 1.
        ''' </summary>
        Public Overrides Function GetIssueInterval() As Integer
            Dim iVolAndIssueInterval As Integer
            Dim lngDateDifference As Long

            'date fields used to check the if the volume istart dates are passed in correctly 
            Dim dtLastIssueDate As DateTime = Date.MinValue
            Dim dtPreviousIssueDate As DateTime = Date.MinValue
            Dim iIndex As Integer

            If Me.Count <= 1 Then
                'interval can't be determined from a single volume so default
                Return 1
            End If

            ' The loop below relies on this ascending sort: the last index holds the latest date
            ' and the one before it holds the previous date.
            Me.Sort("IssueDate", ListSortDirection.Ascending)

            ' Runs at most two iterations. The first reads the last row and the second reads the
            ' row before it, then exits.
            For iIndex = Me.Count - 1 To 0 Step -1
                If iIndex = Me.Count - 1 Then
                    dtLastIssueDate = Me(iIndex).IssueDate
                Else
                    dtPreviousIssueDate = Me(iIndex).IssueDate
                    Exit For
                End If
            Next

            ' For example, 1 Jan and 1 Apr are 90 days apart; that is over 62 and at most 92, so
            ' the result is 3. A gap of exactly 7 gives weekly, and any gap under 7, including 0,
            ' falls to the daily code.
            lngDateDifference = Math.Abs(DateDiff(DateInterval.Day, dtLastIssueDate, dtPreviousIssueDate))

            Select Case lngDateDifference
                Case Is > 366
                    iVolAndIssueInterval = 24 'every 2 year
                Case Is > 184
                    iVolAndIssueInterval = 12 'every year
                Case Is > 92
                    iVolAndIssueInterval = 6 'every half year
                Case Is > 62
                    iVolAndIssueInterval = 3 'every quarter
                Case Is > 31
                    iVolAndIssueInterval = 2 'every 2 month
                Case Is > 16
                    iVolAndIssueInterval = 1 'every 1 month
                Case Is > 14
                    iVolAndIssueInterval = 15 'every 15 days
                Case Is > 7
                    iVolAndIssueInterval = 14 'every 14 days
                Case Is = 7
                    iVolAndIssueInterval = 7 'every week
                Case Else
                    iVolAndIssueInterval = 25 'daily, including saturday
            End Select

            'Sort back to original sort order user entered ...
            Me.SortProperties.Clear()
            Return iVolAndIssueInterval
        End Function

        ''' <summary>
        ''' Projects the date for the next issue. With no rows, or only one, it returns the server's
        ''' current date; otherwise it applies the gap between the two latest issue dates to the
        ''' latest one through GetDate.
        ''' </summary>
        Public Overrides Function GetIssueStartDate() As Date
            Dim sProduct As String = ""
            'date fields used to check the if the volume istart dates are passed in correctly 
            Dim dtLastIssueDate As Date = Date.MinValue
            Dim iIndex As Integer
            Dim dtStartDate As Date
            Dim dtPreviousIssueDate As Date = Date.MinValue

            ' A one-element sort list by IssueDate ascending, so the last index holds the latest
            ' date.
            Dim oSortList(0) As ISortPropertyInfo
            oSortList(0) = New SortPropertyInfo("IssueDate", SortDirection.Ascending)

            If Me.Count = 0 Then
                dtStartDate = App.ServerDateTime.Date
            Else
                Me.Sort(oSortList)
                For iIndex = Me.Count - 1 To 0 Step -1
                    If iIndex = Me.Count - 1 Then
                        'crude way of determining if is the first row of the collection but the sort does not garantee the issues date will be in the right order in the most cases it will be right.
                        dtLastIssueDate = Me(iIndex).IssueDate
                    Else
                        dtPreviousIssueDate = Me(iIndex).IssueDate
                        Exit For
                    End If
                Next
                ' Still MinValue when the loop saw only one row, so there is no gap to project
                ' from.
                If dtPreviousIssueDate = Date.MinValue Then
                    dtStartDate = App.ServerDateTime.Date
                Else
                    dtStartDate = GetDate(dtLastIssueDate, dtPreviousIssueDate)
                End If

                'Sort back to original sort order user entered ...
                Me.SortProperties.Clear()
            End If

            Return dtStartDate
        End Function

        ''' <summary>
        ''' Returns the highest IssueSeq plus one; an empty collection gives 1. Supplements share
        ''' their issue's IssueSeq, so they never raise the result.
        ''' </summary>
        Public Overrides Function GetNextSystemIssueId() As Long
            Dim lngIssueSequence As Long = 0

            For Each oIss As ISubscriptionIssue In Me
                If oIss.IssueSeq > lngIssueSequence Then lngIssueSequence = oIss.IssueSeq
            Next

            'need to increment the max issue number by one becuase that is thr number of the next issue.
            Return lngIssueSequence + 1
        End Function

        ''' <summary>
        ''' Adds to LastDate the period matching the absolute day gap, using the same thresholds as
        ''' GetIssueInterval. For example, a gap of 200 days adds one year, and a gap of 10 days
        ''' adds 14 days.
        ''' </summary>
        Private Function GetDate(ByVal LastDate As Date, ByVal PreviousDate As Date) As Date
            Dim dt As Date = Date.MinValue
            Dim iDate As Date = Date.MinValue
            Dim diffNoofDays As Long
            Dim noofDaysInterval As Integer

            diffNoofDays = Math.Abs(DateDiff(DateInterval.Day, LastDate, PreviousDate))

            Select Case diffNoofDays
                Case Is > 366
                    dt = DateAdd(DateInterval.Year, 2, LastDate) 'every 2 year
                Case Is > 184
                    dt = DateAdd(DateInterval.Year, 1, LastDate) 'every year
                Case Is > 92
                    dt = DateAdd(DateInterval.Month, 6, LastDate) 'every half year
                Case Is > 62
                    dt = DateAdd(DateInterval.Quarter, 1, LastDate) 'every quarter
                Case Is > 31
                    dt = DateAdd(DateInterval.Month, 2, LastDate) 'every 2 month
                Case Is > 16
                    dt = DateAdd(DateInterval.Month, 1, LastDate) 'every 1 month
                ' A gap of 15 or 16 days is treated as twice a month: the step is half of the days
                ' up to the same day next month. For example, from 1 Jan the month spans 31 days;
                ' day 1 is not over 15, so Fix(15.5) = 15 gives 16 Jan. From 20 Jan, day 20 is
                ' over 15, so Math.Round(15.5) rounds to even (16), giving 5 Feb.
                Case Is > 14
                    iDate = DateAdd(DateInterval.Month, 1, LastDate)
                    If Day(iDate) > 15 Then
                        noofDaysInterval = Math.Round(DateDiff(DateInterval.Day, LastDate, iDate) / 2)
                    Else
                        noofDaysInterval = Math.Round(Fix(DateDiff(DateInterval.Day, LastDate, iDate) / 2))
                    End If
                    dt = DateAdd(DateInterval.Day, noofDaysInterval, LastDate) 'every 15 days
                Case Is > 7
                    dt = DateAdd(DateInterval.Day, 14, LastDate) 'every 14 days
                Case Is = 7
                    dt = DateAdd(DateInterval.Day, 7, LastDate) 'every week
                Case Else
                    dt = DateAdd(DateInterval.Day, 1, LastDate) 'daily, including saturday
            End Select

            Return dt
        End Function

        ''' <summary>
        ''' Builds one main issue with the next free IssueSeq and adds it to the parent product's
        ''' Issues. StartIssue becomes both the Issue text and, when no description is given, the
        ''' "Issue n" description.
        ''' </summary>
        Public Overrides Function CreateIssue(ByVal IssueStartDate As Date, Optional ByVal StartIssue As Integer = 0, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal IssueDescription As String = "") As ISubscriptionIssue
            Dim lngIssueNo As Long
            Dim oProduct As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
            Dim oIssue As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue

            lngIssueNo = GetNextSystemIssueId()

            ' The new row can only be created through a parent subscription product; without one,
            ' the method returns Nothing.
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Then
                oProduct = CType(Me.ParentObject, CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)

                oIssue = oProduct.Issues.CreateNew()

                With oIssue
                    .IssueSeq = lngIssueNo
                    .IssueDate = IssueStartDate
                    ' The mail date lies the given number of days before the issue date. For
                    ' example, an offset of 3 on 10 Mar gives 7 Mar, and a negative offset leaves
                    ' MailDate unset.
                    If MailOffsetDays >= 0 Then .MailDate = IssueStartDate.AddDays(MailOffsetDays * -1)
                    If IssueDescription.Length = 0 Then
                        .Description = "Issue " & StartIssue
                    Else
                        .Description = IssueDescription
                    End If
                    .Issue = StartIssue.ToString()
                End With

                oProduct.Issues.Add(oIssue)
                Return oIssue
            Else
                'Handle MainApp Initiazled Properties
                Me.ValidationIssues.Add(New InvalidFunctionCallIssue("CreateIssue", "SubscriptionProduct"))
                Me.ValidationIssues.Remove(InvalidFunctionCallIssue.GetKey)
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Adds a supplement to an existing main issue, numbered after the supplements that issue
        ''' already has. It returns Nothing when there is no parent product, the issue does not
        ''' exist, or the date falls outside the issue's start and end dates.
        ''' </summary>
        Public Overrides Function CreateSupplement(ByVal SupplementForIssueNumber As Integer, ByVal SupplementIssuesDate As Date) As ISubscriptionIssue
            Dim oIssue As ISubscriptionIssue
            Dim oSupplement As ISubscriptionIssue
            Dim oSearchDict As Specialized.ListDictionary
            Dim oProduct As ISubscriptionProduct = Nothing
            Dim lSupplementSeq As Long = 0

            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Then
                oProduct = CType(Me.ParentObject, CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
                'Verify that the Issue Number passed is valid (exists in collection)
                oSearchDict = New Specialized.ListDictionary
                With oSearchDict
                    ' SupplementSeq 0 in the search restricts the match to the main issue row, not
                    ' to one of its supplements.
                    .Add("IssueSeq", CLng(SupplementForIssueNumber))
                    .Add("SupplementSeq", lSupplementSeq)
                End With
                oIssue = CType(Me.FindObject(oSearchDict), ISubscriptionIssue)
                If oIssue Is Nothing Then
                    Me.ValidationIssues.Add(New InvalidParameterIssue("SupplementForIssueNumber", "CreateSupplement"))
                    Me.ValidationIssues.Remove(InvalidParameterIssue.GetKey)
                    Return Nothing
                Else
                    '#391 validate Supplement Date
                    If oIssue.IssueDate > SupplementIssuesDate Then
                        Me.ValidationIssues.Add(New InvalidParameterIssue("SupplementIssuesDate", "CreateSupplement"))
                        Me.ValidationIssues.Remove(InvalidParameterIssue.GetKey)
                        Return Nothing
                    ElseIf oIssue.IssueEndDate <> Nothing AndAlso SupplementIssuesDate > oIssue.IssueEndDate Then
                        Me.ValidationIssues.Add(New InvalidParameterIssue("SupplementIssuesDate", "CreateSupplement"))
                        Me.ValidationIssues.Remove(InvalidParameterIssue.GetKey)
                        Return Nothing
                    Else
                        ' The flag is raised only around creating and adding the supplement and is
                        ' cleared before returning.
                        Me.IsAutoGeneratingIssues = True
                        oSupplement = oProduct.Issues.CreateNew
                        With oSupplement
                            .IssueSeq = SupplementForIssueNumber
                            ' Counted before the new row is added. For example, a main issue with
                            ' no supplements yet gives SupplementSeq 1.
                            .SupplementSeq = GetSupplementNo(SupplementForIssueNumber)
                            ' The supplement inherits the main issue's volume, and that volume
                            ' also decides which description format is used below.
                            .Volume = oIssue.Volume
                            .IssueDate = SupplementIssuesDate
                            If oIssue.Volume = 0 Then
                                .Description = "Supplement " & .SupplementSeq & " for Issue " & .IssueSeq
                            Else
                                .Description = oIssue.Description & " Supplement " & .SupplementSeq
                            End If
                            .Issue = SupplementForIssueNumber.ToString

                        End With
                        oProduct.Issues.Add(oSupplement)
                        Me.IsAutoGeneratingIssues = False
                        Return oSupplement
                    End If
                End If
            Else
                'Handle MainApp Initiazled Properties
                Me.ValidationIssues.Add(New InvalidFunctionCallIssue("CreateVolume", "SubscriptionProduct"))
                Me.ValidationIssues.Remove(InvalidFunctionCallIssue.GetKey)
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Generates NoOfVolumes consecutive volumes of IssuesPerVolume issues each, starting at
        ''' VolumeNumber and VolumeStartDate. The function is Boolean, so each Return Nothing
        ''' reaches the caller as False.
        ''' </summary>
        Public Overrides Function CreateVolume(ByVal VolumeNumber As Integer, ByVal IssuesPerVolume As Integer, ByVal IssueInterval As ProductInfoEnumerations.IssueInterval, ByVal VolumeStartDate As Date, ByVal NoOfVolumes As Integer, Optional ByVal MailOffsetDays As Integer = -1) As Boolean
            Dim i As Integer
            Dim j As Integer
            Dim oIssue As ISubscriptionIssue
            Dim oProduct As ISubscriptionProduct
            Dim iLastVolume As Integer
            Dim lngNextIssueNo As Integer = 1
            Dim dtNextIssueDate As Date = VolumeStartDate

            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Then
                oProduct = CType(Me.ParentObject, CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)

                ' Products with the ISSUE fulfillment type are rejected before any rows are
                ' created.
                If oProduct.FulfillmentTypeCodeString = "ISSUE" Then
                    Me.ValidationIssues.Add(New InvalidFulfillmentTypeIssue("Issue"))
                    Me.ValidationIssues.Remove(InvalidFulfillmentTypeIssue.GetKey)
                    Return Nothing
                End If

                ' Any existing row already in VolumeNumber rejects the call. Otherwise the last
                ' row in collection order sets the volume floor and the next IssueSeq, so that
                ' order matters here.
                For Each oItem As ISubscriptionIssue In Me
                    If oItem.Volume = VolumeNumber Then
                        Me.ValidationIssues.Add(New InvalidParameterIssue("VolumeNumber", "CreateVolume"))
                        Me.ValidationIssues.Remove(InvalidParameterIssue.GetKey)
                        Return Nothing
                    Else
                        iLastVolume = oItem.Volume
                        lngNextIssueNo = oItem.IssueSeq + 1
                    End If
                Next

                ' New volumes must come after the last existing one. An empty collection leaves
                ' the floor at 0, so any positive volume number passes.
                If VolumeNumber <= iLastVolume Then
                    Me.ValidationIssues.Add(New InvalidParameterIssue("VolumeNumber", "CreateVolume"))
                    Me.ValidationIssues.Remove(InvalidParameterIssue.GetKey)
                    Return Nothing
                End If

                ' IssueSeq and the date keep running across volumes, while Issue restarts at 1 in
                ' each volume. For example, starting at volume 5 after IssueSeq 8, with 2 volumes
                ' of 2 issues, gives IssueSeq 9 to 12 in volumes 5, 5, 6, 6, with Issue "1", "2",
                ' "1", "2".
                For i = 1 To NoOfVolumes
                    For j = 1 To IssuesPerVolume
                        oIssue = oProduct.Issues.CreateNew()
                        With oIssue
                            .IssueSeq = lngNextIssueNo
                            .Volume = VolumeNumber
                            .Issue = CStr(j)
                            .IssueDate = dtNextIssueDate
                            .Description = "Volume " & VolumeNumber & " Issue " & j
                            If MailOffsetDays >= 0 Then .MailDate = dtNextIssueDate.AddDays(MailOffsetDays * -1)
                            ' The IssueInterval value itself is used as the count: days for Daily,
                            ' Weekly and Semimonth, and months for every other interval.
                            If IssueInterval = ProductInfoEnumerations.IssueInterval.Daily OrElse _
                                IssueInterval = ProductInfoEnumerations.IssueInterval.Weekly OrElse _
                                IssueInterval = ProductInfoEnumerations.IssueInterval.Semimonth Then
                                dtNextIssueDate = dtNextIssueDate.AddDays(IssueInterval)
                            Else
                                dtNextIssueDate = dtNextIssueDate.AddMonths(IssueInterval)
                            End If

                        End With
                        oProduct.Issues.Add(oIssue)

                        lngNextIssueNo = lngNextIssueNo + 1
                    Next

                    VolumeNumber = VolumeNumber + 1
                Next
                Return True
            Else
                'Handle MainApp Initiazled Properties
                Me.ValidationIssues.Add(New InvalidFunctionCallIssue("CreateVolume", "SubscriptionProduct"))
                Me.ValidationIssues.Remove(InvalidFunctionCallIssue.GetKey)
                Return Nothing
            End If
        End Function

        Public Overrides Function DeleteIssues(ByVal StartingIssue As ISubscriptionIssue, ByVal ProductId As Integer) As Boolean
            ' StartingIssue is read before anything else, so it must not be Nothing. Nothing is
            ' deleted unless the confirmation prompt was answered Yes.
            If Not DeleteConfirmed("Issue", StartingIssue, StartingIssue.IssueSeq, StartingIssue.SupplementSeq, StartingIssue.Volume) Then Return False
            Return DoDelete("Issue", StartingIssue, ProductId)


        End Function

        Public Overrides Function DeleteSupplements(ByVal StartingSupplement As ISubscriptionIssue, ByVal ProductId As Integer) As Boolean
            ' Same pattern as DeleteIssues, but the removal is limited to supplements of one
            ' issue.
            If Not DeleteConfirmed("Supplement", StartingSupplement, StartingSupplement.IssueSeq, StartingSupplement.SupplementSeq, StartingSupplement.Volume) Then Return False
            Return DoDelete("Supplement", StartingSupplement, ProductId)


        End Function

        ''' <summary>
        ''' Issue mode removes every row of the same product whose IssueSeq is at or above the
        ''' start, supplements included. Supplement mode removes only the same issue's supplements
        ''' from the starting SupplementSeq on. The type string is matched case-insensitively.
        ''' </summary>
        Private Function DoDelete(ByVal sComfirmationType As String, ByVal oStartingBusinessObject As ISubscriptionIssue, ByVal iProductId As Integer) As Boolean
            Dim oObjectToRemove As ISubscriptionIssue
            Dim blnCanContinueRemovingIssues As Boolean = True
            Dim i As Integer

            Try
                If Me.Count > 0 Then
                    ' Walks from the end so that Me.Remove does not shift rows that have not been
                    ' visited yet.
                    For i = Me.Count - 1 To 0 Step -1
                        oObjectToRemove = Me(i)
                        If sComfirmationType.ToUpper = "ISSUE" Then
                            If oObjectToRemove.IssueSeq >= oStartingBusinessObject.IssueSeq AndAlso oObjectToRemove.ProductId = oStartingBusinessObject.ProductId Then
                                blnCanContinueRemovingIssues = RemoveSubscriptionIssueItem(sComfirmationType, oObjectToRemove, oStartingBusinessObject, iProductId)
                            End If
                        ElseIf sComfirmationType.ToUpper = "SUPPLEMENT" Then
                            If oObjectToRemove.IssueSeq = oStartingBusinessObject.IssueSeq AndAlso oObjectToRemove.ProductId = oStartingBusinessObject.ProductId AndAlso oObjectToRemove.SupplementSeq >= oStartingBusinessObject.SupplementSeq Then
                                blnCanContinueRemovingIssues = RemoveSubscriptionIssueItem(sComfirmationType, oObjectToRemove, oStartingBusinessObject, iProductId)
                            End If
                        End If

                        ' One blocked row ends the pass and makes DoDelete return False, even if
                        ' some rows were removed before it.
                        If Not blnCanContinueRemovingIssues Then
                            ' there are references, stop processing the remaining issues
                            Exit For
                        End If
                    Next
                End If
            Finally
                oObjectToRemove = Nothing
            End Try

            Return blnCanContinueRemovingIssues
        End Function

        ''' <summary>
        ''' Removes one row only when no subscription articles reference it and its FulfillDate is
        ''' still the default date value. Otherwise it raises and then clears the matching
        ''' validation issue, reloads the collection, and returns False so that DoDelete stops.
        ''' </summary>
        Private Function RemoveSubscriptionIssueItem(ByVal sComfirmationType As String, ByVal oSubcriptionIssueToDelete As ISubscriptionIssue, ByVal oStartingBusinessObject As ISubscriptionIssue, ByVal iProductId As Integer) As Boolean
            Dim blnCanContinueRemovingIssues As Boolean = True
            'Check if it is shipped or Subscription Article exists and raise the validation if has any error Validtion
            If HasReference(sComfirmationType, oSubcriptionIssueToDelete, oStartingBusinessObject, iProductId) = False Then
                If oSubcriptionIssueToDelete.FulfillDate = Nothing Then
                    Me.Remove(oSubcriptionIssueToDelete)
                Else
                    'Bug#405 throw an exception that no issues can be removed because some have been filfiled.
                    FulFillDateExisits.Assert(True, oStartingBusinessObject, sComfirmationType)
                    FulFillDateExisits.Assert(False, oStartingBusinessObject, sComfirmationType)
                    Me.ResetCollection(Nothing) 'To avoid Deleted object in collection being saved
                    Me.Refresh(True) 'this finally reverse the delete so the user can continue
                    blnCanContinueRemovingIssues = False
                End If
            Else
                'throw an exception that no issues can be removed because of reference.
                SubscriptionArticlesExisits.Assert(True, oStartingBusinessObject, sComfirmationType)
                SubscriptionArticlesExisits.Assert(False, oStartingBusinessObject, sComfirmationType)
                Me.ResetCollection(Nothing) 'To avoid Deleted object in collection being saved
                Me.Refresh(True) 'this finally reverse the delete so the user can continue
                blnCanContinueRemovingIssues = False
            End If
            Return blnCanContinueRemovingIssues
        End Function

        ''' <summary>
        ''' Raises a confirm-delete issue on the row, reads it back by its key to get the user's
        ''' response, and then removes it. A type other than ISSUE or SUPPLEMENT leaves oIssue as
        ''' Nothing and returns False.
        ''' </summary>
        Private Function DeleteConfirmed(ByVal sComfirmationType As String, ByVal oBusinessObject As ISubscriptionIssue, ByVal iIssueNumber As Integer, ByVal iSupplement As Integer, ByVal iVolume As Integer) As Boolean
            Dim oIssue As IIssue = Nothing

            If sComfirmationType.ToUpper = "ISSUE" Then
                ConfirmDeleteIssue.Assert(True, oBusinessObject, iIssueNumber, iVolume)
                oIssue = oBusinessObject.ValidationIssues.Item(ConfirmDeleteIssue.GetKey(oBusinessObject))
            ElseIf sComfirmationType.ToUpper = "SUPPLEMENT" Then
                ConfirmDeleteSuplement.Assert(True, oBusinessObject, iIssueNumber, iSupplement, iVolume)
                oIssue = oBusinessObject.ValidationIssues.Item(ConfirmDeleteSuplement.GetKey(oBusinessObject))
            End If

            ' This is True only when a response was selected and it equals the Yes entry. No
            ' answer, or any other answer, gives False.
            Dim bDelete = If(Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing AndAlso _
                                oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(StandardResponseEnum.Yes).Value, 1, 0)

            ' The prompt is removed whatever the answer, so a later delete asks again instead of
            ' reusing this answer.
            If Not oIssue Is Nothing Then oBusinessObject.ValidationIssues.Remove(oIssue)
            Return bDelete

        End Function

        ''' <summary>
        ''' Loads the subscription articles for the product and the row's IssueSeq and
        ''' SupplementSeq, and returns True when at least one matches. With no match, the function
        ''' returns the Boolean default, False.
        ''' </summary>
        Public Function HasReference(ByVal sComfirmationType As String, ByVal oSubcriptionIssue As ISubscriptionIssue, ByVal oBusinessObject As ISubscriptionIssue, ByVal iProductId As Integer) As Boolean
            Dim oSubscriptionArticlesList As ISubscriptionArticles
            Try
                oSubscriptionArticlesList = Nothing
                oSubscriptionArticlesList = Me.GetCollection(NamespaceEnum.SubscriptionInfo, "SubscriptionArticles")
                oSubscriptionArticlesList.Filter.Add("ProductId", QueryOperatorEnum.Equal, iProductId.ToString)
                oSubscriptionArticlesList.Filter.Add("IssueSeq", QueryOperatorEnum.Equal, oSubcriptionIssue.IssueSeq.ToString)
                oSubscriptionArticlesList.Filter.Add("SupplementSeq", QueryOperatorEnum.IsNull, oSubcriptionIssue.SupplementSeq.ToString)
                ' Fill queries the store with the filters added above, so each call fetches the
                ' articles afresh.
                oSubscriptionArticlesList.Fill()
                If oSubscriptionArticlesList.Count > 0 Then Return True

            Finally
                oSubscriptionArticlesList = Nothing

            End Try
        End Function
#End Region

    End Class
End Namespace
