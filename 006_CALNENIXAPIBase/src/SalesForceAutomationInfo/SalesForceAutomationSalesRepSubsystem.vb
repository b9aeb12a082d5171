Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.Common.Utilities
Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Business rules for one sales rep's commission settings within a subsystem. Commission fields
    ''' follow the Earns Commission Flag and the split calculation code. The subsystem is locked
    ''' once this rep and subsystem pair appears on order commission lines.
    ''' </summary>
    <Serializable()>
    Public Class SalesForceAutomationSalesRepSubsystem
        Inherits CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesRepSubsystem

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property Subsystem() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.Subsystem
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Dim subsystemChanged As Boolean
                Dim salesRepAssignedInOrders As Boolean = False

                ' Assigning the code the row already holds changes nothing, so an entered
                ' commission percent is not reset by SetSubsystemValues.
                subsystemChanged = Not StringsEqual(SubsystemString, Value.Code)

                If subsystemChanged Then
                    ' Only fetched rows are checked against orders. A new row skips the query and
                    ' always accepts the change.
                    If Me.ObjectState = Enumerations.BusinessObjectState.Fetched Then
                        ' Check whether the Sales Rep subsystem record has already been assigned in orders.
                        SalesRepAssignedInOrdersForSubsystemIssue.Assert(False, Me)
                        salesRepAssignedInOrders = Me.IsSalesRepAssignedInOrders()

                        ' Asserting with the query result raises the issue when orders exist and
                        ' leaves it cleared when they do not, so a blocked attempt does not linger
                        ' after a permitted one.
                        SalesRepAssignedInOrdersForSubsystemIssue.Assert(salesRepAssignedInOrders, Me)
                    End If

                    ' don't actually change the Sales Rep Subsystem record if it has been assigned to orders
                    If salesRepAssignedInOrders = False Then
                        ' The subsystem must be stored first, because SetSubsystemValues looks up
                        ' the commission settings by SubsystemString.
                        MyBase.Subsystem = Value
                        Me.SetSubsystemValues()
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Earns Commission Flag
        ''' </summary>
        ''' <value>True/False</value>
        ''' <remarks></remarks>
        Public Overrides Property EarnsCommissionFlag() As Boolean
            Get
                Return MyBase.EarnsCommissionFlag
            End Get
            Set(ByVal Value As Boolean)
                ' Reapplies read-only and required states on every set. Setting False also zeroes
                ' the commission percent and split values.
                MyBase.EarnsCommissionFlag = Value
                Me.SetEarnsCommissionValues()
            End Set
        End Property

        ''' <summary>
        ''' Commission Split Calculation Code
        ''' </summary>
        ''' <value>ICode object if successful, otherwise Nothing</value>
        ''' <remarks></remarks>
        Public Overrides Property CommissionSplitCalcCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.CommissionSplitCalcCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.CommissionSplitCalcCode = Value

                ' An EVEN split gives the split percent no meaning, so it is zeroed along with the
                ' code change.
                If StringsEqual(CommissionSplitCalcCodeString, "EVEN") Then
                    CommissionSplitPercent = 0
                End If
            End Set
        End Property

        ''' <summary>
        ''' Commission Split Percent.
        ''' </summary>
        ''' <value>Decimal value</value>
        ''' <remarks></remarks>
        Public Overrides Property CommissionSplitPercent() As Decimal
            Get
                Return MyBase.CommissionSplitPercent
            End Get
            Set(ByVal Value As Decimal)
                ' Note that CommissionSplitPercent should be set to 0 when the commission is calculated Evenly
                If CommissionSplitCalcCodeString.Length > 0 AndAlso Not StringsEqual(CommissionSplitCalcCodeString, "EVEN") Then
                    ' Reached only when a split code other than EVEN is already set. The split
                    ' code must therefore be assigned before the percent. For example, setting 25
                    ' while the code is blank stores 0.
                    MyBase.CommissionSplitPercent = Value
                Else
                    MyBase.CommissionSplitPercent = 0
                End If
            End Set
        End Property
        ''' <summary>
        ''' Build Row Method
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Copies the owning rep's id so the new row is keyed to that rep. The id is left unset
            ' when the row is built without a sales rep parent.
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ISalesForceAutomationSalesRep Then
                Dim businessObject As ISalesForceAutomationSalesRep
                businessObject = CType(Me.ParentObject, ISalesForceAutomationSalesRep)
                Me.SalesForceAutomationSalesRepId = businessObject.SalesForceAutomationSalesRepId
                businessObject = Nothing
            End If

            ' Gives new rows the same read-only and required states as loaded rows. With the flag
            ' False it also zeroes the commission fields.
            Me.SetEarnsCommissionValues()
        End Sub
        Public Overrides Sub Validate()
            ' Order matters: dates and the active flag first, then commission rules that may reset
            ' values, then the duplicate check, so base validation sees the final values.
            Me.VerifyDateFieldsAndUpdateActiveFlag()
            Me.ValidateCommissionPercent()
            Me.ValidateDuplicateSubsystemForSalesRep()
            MyBase.Validate()
        End Sub
        ''' <summary>
        ''' After filling the data object, update the commission properties based on the Earns Commission Flag.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Reapplied after loading so fetched rows get the same commission defaults and field
            ' states as newly built rows.
            Me.SetEarnsCommissionValues()
        End Sub

#Region " Private "
        '******************************************************************************
        ' Description:  Checks if the subsystem record can be changed.
        '               There shouldn't be any Sales Rep Orders assigned to this 
        '               Sales Force Automation Sales Rep Subsystem.
        ' Returns:  Boolean   
        Private Function IsSalesRepAssignedInOrders() As Boolean
            Dim sql As System.Text.StringBuilder
            Dim requests As DataAccess.RequestSet
            Dim request As DataAccess.SimpleRequest
            Dim results As DataSet
            Dim result As Boolean = False

            sql = New System.Text.StringBuilder()
            requests = New DataAccess.RequestSet()

            ' Any count above zero means this rep and subsystem pair is referenced by an order
            ' commission line.
            sql.Append("select count(*) from ORDER_DETAIL_COMMISSION ")
            sql.Append(" Where SFA_SALES_REP_ID = " + SalesForceAutomationSalesRepId.ToString())
            sql.Append(" And SFA_SALES_REP_SUBSYSTEM_ID = " + SalesForceAutomationSalesRepSubsystemId.ToString())

            request = New DataAccess.SimpleRequest("Order Detail Commission", sql.ToString, Nothing)
            requests.Add(request)
            results = GetDataSet(requests)

            ' A missing result, no table or no row counts as not assigned, which lets the change
            ' go through.
            If Not results Is Nothing AndAlso results.Tables.Count > 0 AndAlso results.Tables(0).Rows.Count > 0 AndAlso results.Tables(0).Rows(0)(0) > 0 Then
                result = True
            End If

            Return result

        End Function

        ''' <summary>
        ''' Set the SFA Rep Subsystem Commission Percent value based on the Subsystem.
        ''' Depending on the value of the subsystem's Default Commission Percent Rule Code,
        ''' either set the Commission Percent to the Subsystem's default value or set it
        ''' to zero, in which case the Commission Percent will be auto-updated when the
        ''' sales rep subsystem is added to an order.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetSubsystemValues()
            Dim commission As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission = Nothing

            commission = CType(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).SalesCommissions.FindObject("Subsystem", SubsystemString), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission)

            ' When the org unit has no commission setting for this subsystem, the commission
            ' percent keeps its current value.
            If commission IsNot Nothing Then
                ' Rule codes other than these two also leave the commission percent unchanged.
                If StringsEqual(commission.DefaultCommissionPercentRuleCodeString, "SALES_REP_PCT") Then
                    Me.CommissionPercent = commission.DefaultCommissionPercent
                ElseIf StringsEqual(commission.DefaultCommissionPercentRuleCodeString, "RATE_CODE") Then
                    Me.CommissionPercent = 0
                End If
            End If

        End Sub

        ''' <summary>
        ''' Set the values associated with the Earns Commission Flags based on the value
        ''' of the Earns Commission Flag for the sales rep subsystem. If the rep
        ''' earns commission, then enable the related properties and make them
        ''' required values. If the rep does not earn commission, then set the values
        ''' of the related properties to default values (usually blank), disable
        ''' the properties, and make them not required.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetEarnsCommissionValues()
            ' If a Sales Rep earns no commission, then Commission Percent and Commission Split Values
            ' are set to their default values, 0 or null, otherwise they are initialized as read/write,
            ' required properties. This applies when a new row is being build or when
            ' an existing or new row is being refreshed.

            If Not EarnsCommissionFlag Then
                Me.CommissionPercent = 0

                ' This goes through the overriding split code setter. The split percent is then
                ' zeroed explicitly, because the none code is not EVEN.
                Me.CommissionSplitCalcCode = Me.CommissionSplitCalcCode.List.Item(SharedCommissionInfo.CommissionSplitCalcNoneCode).ToCodeObject
                Me.CommissionSplitPercent = 0

                Me.ReadOnly("CommissionPercent") = True
                Me.Required("CommissionPercent") = False

                Me.ReadOnly("CommissionSplitCalcCode") = True
                Me.Required("CommissionSplitCalcCode") = False

                Me.ReadOnly("CommissionSplitPercent") = True
                Me.Required("CommissionSplitPercent") = False

            Else

                Me.ReadOnly("CommissionPercent") = False
                Me.Required("CommissionPercent") = True

                Me.ReadOnly("CommissionSplitCalcCode") = False
                Me.Required("CommissionSplitCalcCode") = True

                Me.ReadOnly("CommissionSplitPercent") = False
                Me.Required("CommissionSplitPercent") = True

            End If
        End Sub

        ''' <summary>
        ''' Validate the Commission Percent based on several criteria. If the Subsystem's
        ''' Commission Percent Rule Code value is Rate Code (meaning that the subsystem
        ''' commission rate is always determined by the Rate Code), then the Commission
        ''' Percent is reset to 0 so that this value has no effect. Any value entered is ignored.
        ''' 
        ''' If the Sales Rep does not earn commission, then Commission Percent will always 
        ''' be set to 0.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateCommissionPercent()
            Dim commission As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission = Nothing
            ' Cleared first, so the issue only stands if this pass raises it again.
            InvalidPropertyValueIssue.Assert(False, Me, "")

            If Me.SubsystemString.Length > 0 Then
                commission = CType(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).SalesCommissions.FindObject("Subsystem", SubsystemString), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission)

                If commission IsNot Nothing Then
                    ' Under RATE_CODE the rate comes from the rate code, so any stored percent is
                    ' forced back to 0 on every validation.
                    If StringsEqual(commission.DefaultCommissionPercentRuleCodeString, "RATE_CODE") Then
                        Me.CommissionPercent = 0
                    End If
                End If
            End If

            ' A rep who earns no commission always ends with a 0 percent, whatever the subsystem
            ' rule.
            If Not EarnsCommissionFlag Then
                Me.CommissionPercent = 0
            Else
                If StringsEqual(CommissionSplitCalcCodeString, "EVEN") Then
                    If CommissionSplitPercent > 0 Then
                        CommissionSplitPercent = 0
                    End If
                Else
                    ' An earning rep must use EVEN or give a positive split percent. Because the
                    ' setter stores 0 while the split code is blank, a blank code also raises this
                    ' issue.
                    If CommissionSplitPercent = 0 Then
                        InvalidPropertyValueIssue.Assert(True, Me, "CommissionSplitPercent must be greater than 0.")
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Verify that the begin and end dates are valid. End Dates may not be earlier than the
        ''' begin date. Then update the active flag based on the dates.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub VerifyDateFieldsAndUpdateActiveFlag()

            ' Reset the begin and end date issue, then assert it if the end date is before the begin date.
            BeginAndEndDateIssue.Assert(False, Me)

            ' Date.MinValue stands for no end date, so only a real end date is compared. An end
            ' date equal to the begin date passes.
            If Me.EndDate > Date.MinValue AndAlso Me.EndDate < Me.BeginDate Then
                BeginAndEndDateIssue.Assert(True, Me)
            End If

            ' Set the active flag to True if the begin date for this row is less than or equal
            ' to the Server Date and the row has no end date or has an end date greater or equal
            ' the Server Date. Otherwise set the active flag to False.
            If BeginDate <= App.ServerDateTime.Date AndAlso (EndDate = Date.MinValue OrElse EndDate >= App.ServerDateTime.Date) Then
                ' For example, a row beginning today with no end date is active, while a row that
                ' ended yesterday is not.
                ActiveFlag = True
            Else
                ActiveFlag = False
            End If
        End Sub
        ''' <summary>
        ''' Verify that a parent object does not have more than one of the same subsystem
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateDuplicateSubsystemForSalesRep()
            Dim CommonKey As String = String.Empty
            Dim businessObject As ISalesForceAutomationSalesRepSubsystem = Nothing

            'Fetch the validation issues key
            CommonKey = DuplicateSubsystemForSalesRepIssue.GetKey(Me)

            'If validation issues already contains a DuplicateSubsystemForSalesRepIssue issue for this object then reset it
            If Me.ValidationIssues.Contains(CommonKey) Then
                ' Cleared only when present, then raised again below if a live duplicate still
                ' exists.
                DuplicateSubsystemForSalesRepIssue.Assert(False, Me)
            End If

            ' A duplicate needs a sales rep parent and at least two rows in the same container.
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ISalesForceAutomationSalesRep AndAlso Not Me.Container Is Nothing AndAlso Me.Container.Count > 1 Then
                businessObject = CType(CType(Me.Container, ISalesForceAutomationSalesRepSubsystems).FindObject("Subsystem", Me.SubsystemString), ISalesForceAutomationSalesRepSubsystem)

                ' A match with an open end date, or one not yet past, counts as a live duplicate.
                ' A match that has already ended does not raise the issue.
                If Not businessObject Is Nothing AndAlso Not businessObject Is Me Then
                    'if the first object's (original object) end date, is MinValue or greater than or equal to server date
                    If businessObject.EndDate = Date.MinValue OrElse businessObject.EndDate >= App.ServerDateTime.Date Then
                        DuplicateSubsystemForSalesRepIssue.Assert(True, Me)
                    End If
                End If
            End If
        End Sub
#End Region

    End Class
End Namespace
