' Adds overlap checks and default values to generated sales force automation collections and
' objects. The three goal and rep collections override Validate. Before base validation runs, each
' changed item is compared with its siblings for overlapping begin and end dates. The territory
' mapping collection does the same for postal code ranges. Each check first removes the item's
' earlier issue by key and re-adds one only when it finds a conflict, so every pass reflects the
' current data. The sales rep stamps its status date and organization ids, and the rep goal
' derives its end date from a cached goal period code and takes a default begin date from the
' latest sibling goal.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.SubscriptionInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.CoreInfo
Imports Milerel.DataServices.Common
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports System.Web

Namespace SalesForceAutomationInfo
''' <summary>
''' Collection of territory goals whose validation flags any changed goal whose dates overlap any
''' other goal in the same collection, with no further grouping by territory or organization.
''' </summary>
<Serializable()> _
Public Class SalesForceAutomationSalesTerritoryGoals
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryGoals

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The overlap check runs first so the issues it attaches to items already exist when
    ''' MyBase.Validate runs; the base result is returned unchanged.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        ValidateBeginAndEndDates()
        Return MyBase.Validate()
    End Function

    ''' <summary>
    ''' Recomputes the overlap issue for every item: only Dirty or ValidationFailedDirty items can
    ''' gain a new issue, while unchanged items can only lose a stale one.
    ''' </summary>
    Private Sub ValidateBeginAndEndDates()
        Dim strKey As String = String.Empty
        Dim salesTerritoryGoal As ISalesForceAutomationSalesTerritoryGoal

        For Each salesTerritoryGoal In Me
            strKey = String.Empty
            ' The key is removed before rechecking so an overlap reported on an earlier pass does
            ' not linger once the dates have been corrected.
            strKey = BeginAndEndDateOverlapIssue.GetKey(salesTerritoryGoal)
            If salesTerritoryGoal.ValidationIssues.Contains(strKey) Then
                salesTerritoryGoal.ValidationIssues.Remove(strKey)
            End If

            With salesTerritoryGoal

                If .ObjectState = BusinessObjectState.Dirty OrElse
                   .ObjectState = BusinessObjectState.ValidationFailedDirty Then

                    ' The item's own id is passed so the search skips it; comparing a range with
                    ' itself would always report an overlap.
                    If Not IsBeginAndEndDateValid(.SalesTerritoryGoalId, .BeginDate, .EndDate) Then
                       ' For an open-ended goal the message shows Date.MinValue formatted as the
                       ' end date.
                       BeginAndEndDateOverlapIssue.Assert(True, salesTerritoryGoal, "There is a begin and end date overlap for " & .BeginDate.ToShortDateString & " - " & .EndDate.ToShortDateString)
                    End If

                End If

            End With

        Next
    End Sub

    ''' <summary>
    ''' Returns False at the first sibling whose range conflicts with the given one, and True when
    ''' none does. Every bound is compared inclusively, so two ranges that share a single day
    ''' conflict. Example: an existing goal spanning days 10 to 20 and a candidate of days 20 to 25
    ''' pass the first five tests and trip the sixth (begin inside the existing range), so the
    ''' result is False.
    ''' </summary>
    Private Function IsBeginAndEndDateValid(ByVal lngMappingId As Long, ByVal dtBeginDate As Date, ByVal dtEndDate As Date) As Boolean
        Dim blnIsValid As Boolean = True
        Dim salesTerritoryMapping As ISalesForceAutomationSalesTerritoryGoal

        For Each salesTerritoryMapping In Me
            With salesTerritoryMapping
                ' Only items with the same id are skipped; every other item, saved or not, is
                ' compared.
                If .SalesTerritoryGoalId <> lngMappingId Then   'We dont want to compare previous information. Only unsaved records.
                    ' An EndDate of Date.MinValue means the goal has no end. An open-ended goal
                    ' conflicts with any range that begins on or after its BeginDate, or that ends
                    ' on or after it.
                    If .EndDate = Date.MinValue AndAlso dtEndDate = Date.MinValue AndAlso dtBeginDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf .EndDate = Date.MinValue AndAlso dtBeginDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf .EndDate = Date.MinValue AndAlso dtEndDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate <= .BeginDate AndAlso (dtEndDate >= .EndDate OrElse dtEndDate = Date.MinValue) Then
                        ' Reached when the candidate starts on or before the existing goal and
                        ' ends on or after its end, or never ends, so it covers the whole existing
                        ' range.
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate >= .BeginDate AndAlso dtEndDate <= .EndDate Then
                        ' Reached when the candidate lies entirely within the existing range.
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate >= .BeginDate AndAlso dtBeginDate <= .EndDate Then
                        ' Reached when the candidate begins inside the existing range and ends
                        ' after it.
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate <= .BeginDate AndAlso dtEndDate >= .BeginDate AndAlso dtEndDate <= .EndDate Then
                        ' Reached when the candidate starts before the existing goal and ends
                        ' inside its range.
                        blnIsValid = False
                        Exit For
                    End If

                End If
            End With
        Next

        Return blnIsValid
    End Function

End Class


''' <summary>
''' Collection of territory mappings whose validation flags postal-code mappings whose code range
''' overlaps another postal-code mapping in the collection; mappings at other address levels are
''' neither checked nor compared against.
''' </summary>
<Serializable()> _
Public Class SalesForceAutomationSalesTerritoryMappings
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryMappings

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The postal code check runs before base validation so its issues are attached before
    ''' MyBase.Validate runs.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
        ValidatePostalCodeRange()
        Return MyBase.Validate()
    End Function

    Private Sub ValidatePostalCodeRange()
        Dim strKey As String = String.Empty
        'Need to call this (InvalidPostalCodeIssue) as a new object so the Shared methods work properly!!
        Dim salesTerritoryMapping As ISalesForceAutomationSalesTerritoryMapping

        For Each salesTerritoryMapping In Me
            strKey = String.Empty
            ' As with the date checks, the previous issue is removed first so a corrected range no
            ' longer reports an overlap.
            strKey = ProductInfo.InvalidPostalCodeIssue.GetKey(salesTerritoryMapping)
            If salesTerritoryMapping.ValidationIssues.Contains(strKey) Then
                salesTerritoryMapping.ValidationIssues.Remove(strKey)
            End If

            With salesTerritoryMapping

                If .ObjectState = BusinessObjectState.Dirty OrElse
                   .ObjectState = BusinessObjectState.ValidationFailedDirty Then

                    ' Only mappings at the POSTAL_CODE address level carry a range to check; at
                    ' other levels the cleared issue stays cleared.
                    If Utilities.StringsEqual(salesTerritoryMapping.AddressLevelMappingCodeString, "POSTAL_CODE") Then
                        If Not IsPostalCodeValid(.SalesTerritoryMappingId, .BeginPostalCode, .EndPostalCode) Then
                            salesTerritoryMapping.ValidationIssues.Add(New ProductInfo.InvalidPostalCodeIssue(salesTerritoryMapping, "There is a postal code overlap for " & .BeginPostalCode & " - " & .EndPostalCode))

                        End If
                    End If
                End If

            End With

        Next


    End Sub


    ''' <summary>
    ''' Returns False at the first other postal-code mapping whose range meets the given bounds in
    ''' any of the four inclusive arrangements below. The caller passes BeginPostalCode as
    ''' PostalHigh and EndPostalCode as PostalLow. Codes are compared as strings, one character at a
    ''' time, so "9" sorts after "10000", while digit codes of equal length order as their numbers
    ''' do.
    ''' </summary>
    Private Function IsPostalCodeValid(ByVal lngMappingId As Long, ByVal PostalHigh As String, PostalLow As String) As Boolean
        Dim blnIsValid As Boolean = True
        Dim salesTerritoryMapping As ISalesForceAutomationSalesTerritoryMapping

        For Each salesTerritoryMapping In Me
            With salesTerritoryMapping
                ' Only the mapping with the same id is skipped; every other mapping, saved or not,
                ' is compared.
                If .SalesTerritoryMappingId <> lngMappingId Then  'We dont want to compare previous information. Only unsaved records.
                    ' Siblings at other address levels are ignored even if their postal fields
                    ' hold values.
                    If Utilities.StringsEqual(salesTerritoryMapping.AddressLevelMappingCodeString, "POSTAL_CODE") Then
                        If .BeginPostalCode >= PostalLow AndAlso .EndPostalCode <= PostalHigh Then
                            blnIsValid = False
                            Exit For
                        ElseIf .BeginPostalCode >= PostalLow AndAlso .BeginPostalCode <= PostalHigh AndAlso .EndPostalCode >= PostalHigh Then
                            blnIsValid = False
                            Exit For
                        ElseIf .BeginPostalCode <= PostalLow AndAlso .EndPostalCode >= PostalHigh Then
                            blnIsValid = False
                            Exit For
                        ElseIf .BeginPostalCode <= PostalLow AndAlso .EndPostalCode <= PostalHigh AndAlso .EndPostalCode >= PostalLow Then
                            blnIsValid = False
                            Exit For
                        End If
                    End If

                End If
            End With
        Next

        Return blnIsValid
    End Function

End Class


''' <summary>
''' Collection of territory sales rep goals; two goals conflict only when they share organization,
''' organization unit, territory and sales rep and their dates overlap.
''' </summary>
<Serializable()> _
Public Class SalesForceAutomationSalesTerritorySalesRepGoals
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritorySalesRepGoals

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Protected Overrides Function Validate() As Boolean
        ValidateBeginAndEndDates()
        Return MyBase.Validate()
    End Function

    Private Sub ValidateBeginAndEndDates()
        Dim strKey As String = String.Empty
        Dim salesTerritorySalesRepGoal As ISalesForceAutomationSalesTerritorySalesRepGoal

        ' Follows the same clear-then-recheck pattern as the territory goal collection.
        For Each salesTerritorySalesRepGoal In Me
            strKey = String.Empty
            strKey = BeginAndEndDateOverlapIssue.GetKey(salesTerritorySalesRepGoal)
            If salesTerritorySalesRepGoal.ValidationIssues.Contains(strKey) Then
                salesTerritorySalesRepGoal.ValidationIssues.Remove(strKey)
            End If

            With salesTerritorySalesRepGoal

                If .ObjectState = BusinessObjectState.Dirty OrElse
                   .ObjectState = BusinessObjectState.ValidationFailedDirty Then

                    ' The grouping fields are passed along so only goals with the same
                    ' organization, unit, territory and rep are compared.
                    If Not IsBeginAndEndDateValid(.SalesTerritorySalesRepGoalId, .BeginDate, _
                                              .EndDate, .OrganizationId, .OrganizationUnitId, _
                                             .SalesTerritory, .SalesRepId) Then
                        BeginAndEndDateOverlapIssue.Assert(True, salesTerritorySalesRepGoal, "There is a begin and end date overlap for " & .BeginDate.ToShortDateString & " - " & .EndDate.ToShortDateString)
                    End If

                End If

            End With

        Next
    End Sub

    ''' <summary>
    ''' Applies the same seven inclusive overlap tests as the territory goal collection, but only to
    ''' siblings that match all four grouping values. Both rep ids are Long and are converted to
    ''' strings before comparison, so 42 matches 42.
    ''' </summary>
    Private Function IsBeginAndEndDateValid(ByVal lngMappingId As Long, ByVal dtBeginDate As Date, ByVal dtEndDate As Date, _
                                          ByVal strOrgId As String, ByVal strOrgUnitId As String, ByVal strSalesTerr As String, ByVal strSalesRepId As Long) As Boolean
        Dim blnIsValid As Boolean = True
        Dim salesTerritorySalesRepGoal As ISalesForceAutomationSalesTerritorySalesRepGoal

        For Each salesTerritorySalesRepGoal In Me
            With salesTerritorySalesRepGoal
                ' A goal for a different organization, unit, territory or rep may freely share
                ' dates with this one.
                If .SalesTerritorySalesRepGoalId <> lngMappingId AndAlso _
                   Utilities.StringsEqual(.OrganizationId, strOrgId) AndAlso _
                   Utilities.StringsEqual(.OrganizationUnitId, strOrgUnitId) AndAlso _
                   Utilities.StringsEqual(.SalesTerritory, strSalesTerr) AndAlso _
                   Utilities.StringsEqual(CStr(.SalesRepId), CStr(strSalesRepId)) Then           'We dont want to compare previous information. Only unsaved records.
                    If .EndDate = Date.MinValue AndAlso dtEndDate = Date.MinValue AndAlso dtBeginDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf .EndDate = Date.MinValue AndAlso dtBeginDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf .EndDate = Date.MinValue AndAlso dtEndDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate <= .BeginDate AndAlso (dtEndDate >= .EndDate OrElse dtEndDate = Date.MinValue) Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate >= .BeginDate AndAlso dtEndDate <= .EndDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate >= .BeginDate AndAlso dtBeginDate <= .EndDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate <= .BeginDate AndAlso dtEndDate >= .BeginDate AndAlso dtEndDate <= .EndDate Then
                        blnIsValid = False
                        Exit For
                    End If

                End If
            End With
        Next

        Return blnIsValid
    End Function

End Class


''' <summary>
''' Collection of territory sales rep assignments, grouped like the rep goals but also by Subsystem
''' before dates are compared.
''' </summary>
<Serializable()> _
Public Class SalesForceAutomationSalesTerritorySalesReps
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritorySalesReps

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Protected Overrides Function Validate() As Boolean
        ValidateBeginAndEndDates()
        Return MyBase.Validate()
    End Function

    Private Sub ValidateBeginAndEndDates()
        Dim strKey As String = String.Empty
        Dim salesTerritorySalesRep As ISalesForceAutomationSalesTerritorySalesRep

        ' Follows the same clear-then-recheck pattern as the other collections.
        For Each salesTerritorySalesRep In Me
            strKey = String.Empty
            strKey = BeginAndEndDateOverlapIssue.GetKey(salesTerritorySalesRep)
            If salesTerritorySalesRep.ValidationIssues.Contains(strKey) Then
                salesTerritorySalesRep.ValidationIssues.Remove(strKey)
            End If

            With salesTerritorySalesRep

                If .ObjectState = BusinessObjectState.Dirty OrElse
                   .ObjectState = BusinessObjectState.ValidationFailedDirty Then

                    ' Subsystem is passed with the other grouping fields so only assignments in
                    ' the same subsystem are compared.
                    If Not IsBeginAndEndDateValid(.SalesTerritorySalesRepId, .BeginDate, _
                                   .EndDate, .OrganizationId, .OrganizationUnitId, _
                                   .SalesTerritory, .SalesRepId, .Subsystem) Then
                        BeginAndEndDateOverlapIssue.Assert(True, salesTerritorySalesRep, "There is a begin and end date overlap for " & .BeginDate.ToShortDateString & " - " & .EndDate.ToShortDateString)
                    End If

                End If

            End With

        Next
    End Sub

    ''' <summary>
    ''' Uses the same tests as the rep goal collection with Subsystem added to the grouping, so the
    ''' same rep in the same territory may hold overlapping ranges in different subsystems.
    ''' </summary>
    Private Function IsBeginAndEndDateValid(ByVal lngMappingId As Long, ByVal dtBeginDate As Date, ByVal dtEndDate As Date, _
                                          ByVal strOrgId As String, ByVal strOrgUnitId As String, ByVal strSalesTerr As String, 
                                           ByVal strSalesRepId As Long, ByVal strSubsystem As String) As Boolean
        Dim blnIsValid As Boolean = True
        Dim salesTerritorySalesRep As ISalesForceAutomationSalesTerritorySalesRep

        For Each salesTerritorySalesRep In Me
            With salesTerritorySalesRep
                If .SalesTerritorySalesRepId <> lngMappingId AndAlso _
                   Utilities.StringsEqual(.OrganizationId, strOrgId) AndAlso _
                   Utilities.StringsEqual(.OrganizationUnitId, strOrgUnitId) AndAlso _
                   Utilities.StringsEqual(.SalesTerritory, strSalesTerr) AndAlso _
                   Utilities.StringsEqual(CStr(.SalesRepId), CStr(strSalesRepId)) AndAlso
                   Utilities.StringsEqual(.Subsystem, strSubsystem) Then           'We dont want to compare previous information. Only unsaved records.
                    If .EndDate = Date.MinValue AndAlso dtEndDate = Date.MinValue AndAlso dtBeginDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf .EndDate = Date.MinValue AndAlso dtBeginDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf .EndDate = Date.MinValue AndAlso dtEndDate >= .BeginDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate <= .BeginDate AndAlso (dtEndDate >= .EndDate OrElse dtEndDate = Date.MinValue) Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate >= .BeginDate AndAlso dtEndDate <= .EndDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate >= .BeginDate AndAlso dtBeginDate <= .EndDate Then
                        blnIsValid = False
                        Exit For
                    ElseIf dtBeginDate <= .BeginDate AndAlso dtEndDate >= .BeginDate AndAlso dtEndDate <= .EndDate Then
                        blnIsValid = False
                        Exit For
                    End If

                End If
            End With
        Next

        Return blnIsValid
    End Function

End Class

''' <summary>
''' Sales rep object that records when its status changes and takes its organization from the
''' business context when its row is built.
''' </summary>
<Serializable()> _
Public Class SalesForceAutomationSalesRep
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRep

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Every assignment, even of the same code, stamps SalesRepStatusDate with the date part of the
    ''' server clock.
    ''' </summary>
    Public Overrides Property SalesRepStatusCode As Core.ICode
        Get
            Return MyBase.SalesRepStatusCode
        End Get
        Set(value As Core.ICode)
            MyBase.SalesRepStatusCode = value
            Me.SalesRepStatusDate = [Global].App.ServerDateTime.Date
        End Set
    End Property


    'BuildRow will be executed when a new SalesFoceAutomationSalesRep object is cre4ated and added to an
    'enumerabel of the same object type - read Base.Salesperson.AddRep function as an example
    Protected Overrides Sub BuildRow()
        ' The base row is built first so the organization ids below are set after it.
        MyBase.BuildRow()

        ' The new rep takes the organization and unit of the current business context.
        Me.OrganizationId = BusinessContext.OrgId
        Me.OrganizationUnitId = BusinessContext.OrgUnitId

    End Sub


End Class

''' <summary>
''' Rep goal whose end date follows its begin date and goal period code, and whose begin date
''' defaults to the day after the latest sibling goal ends.
''' </summary>
<Serializable()> _
Public Class SalesForceAutomationSalesRepGoal
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepGoal

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Assigning a period code recomputes EndDate from the current BeginDate.
    ''' </summary>
    Public Overrides Property GoalPeriodCode As Core.ICode
        Get
            Return MyBase.GoalPeriodCode
        End Get
        Set(value As Core.ICode)
            MyBase.GoalPeriodCode = value
            'When setting the goalperiodcode, automatically set the enddate
            SetEndDate()
        End Set
    End Property

    ''' <summary>
    ''' Changing BeginDate also recomputes EndDate. An EndDate set by hand is overwritten whenever
    ''' the begin date or period code is assigned later and the period resolves to YEAR or MONTH.
    ''' </summary>
    Public Overrides Property BeginDate As Date
        Get
            Return MyBase.BeginDate
        End Get
        Set(value As Date)
            MyBase.BeginDate = value
            SetEndDate()
        End Set
    End Property


    ''' <summary>
    ''' Setting BeginDate here also triggers SetEndDate through the property setter. The goal is
    ''' then linked to its parent when the parent is a sales rep.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        'Automatically set the BeginDate a day after most recent salesreptarget EndDate
        Me.BeginDate = GetDefaultBeginDate()

        ' Without a sales rep parent, SalesForceAutomationSalesRepId keeps its default value.
        If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is ISalesForceAutomationSalesRep Then
            Dim salesrep As ISalesForceAutomationSalesRep
            salesrep = CType(Me.ParentObject, ISalesForceAutomationSalesRep)
            Me.SalesForceAutomationSalesRepId = salesrep.SalesForceAutomationSalesRepId
        End If

    End Sub

    ''' <summary>
    ''' Date order is checked before base validation runs.
    ''' </summary>
    Public Overrides Sub Validate()
        VerifyDateFields()
        MyBase.Validate()
    End Sub

    ''' <summary>
    ''' Looks up the period code under SFA and GOAL_PERIOD in the application cache. Option1 selects
    ''' the unit and Option2 holds the count, parsed with Double.Parse, which throws if Option2 is
    ''' not numeric. The end is the begin plus that many units, minus one day. Example: MONTH with
    ''' Option2 "3" and a begin of 1 April gives 1 July, then 30 June. An empty code, a code missing
    ''' from the cache or any other Option1 value leaves EndDate unchanged.
    ''' </summary>
    Public Sub SetEndDate()
        Dim goalperiodCode As IApplicationCode = Nothing

        If Me.GoalPeriodCodeString.Length > 0 Then
            goalperiodCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("SFA", "GOAL_PERIOD", Me.GoalPeriodCodeString)

            If goalperiodCode IsNot Nothing Then
                Select Case goalperiodCode.Option1
                    Case "YEAR"
                        ' With YEAR and Option2 "1", a begin of 15 May ends on 14 May of the
                        ' following year.
                        Me.EndDate = DateAdd(DateInterval.Year, Double.Parse(goalperiodCode.Option2), Me.BeginDate)
                        Me.EndDate = DateAdd(DateInterval.Day, -1, Me.EndDate)
                    Case "MONTH"
                        Me.EndDate = DateAdd(DateInterval.Month, Double.Parse(goalperiodCode.Option2), Me.BeginDate)
                        Me.EndDate = DateAdd(DateInterval.Day, -1, Me.EndDate)
                End Select


            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the server's current date, without its time, unless the parent is a sales rep and
    ''' the container holds more than one goal; a container of one goal or none keeps that date.
    ''' Example: a latest goal ending 31 March gives 1 April.
    ''' </summary>
    Public Function GetDefaultBeginDate() As Date
        Dim OBJlist As List(Of IBusinessObject)
        Dim salesrepgoal As ISalesForceAutomationSalesRepGoal = Nothing


        Dim defaultBeginDate As Date = [Global].App.ServerDateTime.Date

        If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is ISalesForceAutomationSalesRep AndAlso _
           Not Me.Container Is Nothing AndAlso Me.Container.Count > 1 Then
            ' Ascending order puts the goal with the latest BeginDate last, which is the one read
            ' below.
            OBJlist = Me.Container.GetSortedList("BeginDate", System.ComponentModel.ListSortDirection.Ascending)
            If OBJlist.Count > 0 Then
                ' The goal with the latest BeginDate is taken, and the new goal starts the day
                ' after its EndDate. If that goal has no end date, today's server date is
                ' kept.
                salesrepgoal = CType(OBJlist(OBJlist.Count - 1), ISalesForceAutomationSalesRepGoal)
                If salesrepgoal.EndDate > Date.MinValue Then
                    defaultBeginDate = DateAdd(DateInterval.Day, Double.Parse("1"), salesrepgoal.EndDate)
                End If
            End If
        End If

        Return defaultBeginDate

    End Function

    ''' <summary>
    ''' The issue is first asserted as absent and is then raised only when an EndDate is set and
    ''' falls before BeginDate. An open EndDate of Date.MinValue passes, and equal begin and end
    ''' dates pass.
    ''' </summary>
    Private Sub VerifyDateFields()
        'also validate date values
        BeginAndEndDateIssue.Assert(False, Me)

        If EndDate > Date.MinValue Then
            If EndDate < Me.BeginDate Then
                BeginAndEndDateIssue.Assert(True, Me)
            End If
        End If


    End Sub


End Class

End Namespace
