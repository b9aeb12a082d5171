Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.API.ApplicationInfo

Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Business rules for a sales territory. They cover which changes are allowed to the type code
    ''' and subsystem, group level and parent requirements, and the commission rule taken from the
    ''' subsystem.
    ''' </summary>
    <Serializable()> _
    Public Class SalesForceAutomationSalesTerritory
        Inherits CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritory

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#Region "Type specific Property overrides"

        ''' <summary>
        ''' SalesTerritoryTypeCode property
        ''' </summary>
        ''' <value>ICode object if successful, otherwise Nothing</value>
        ''' <remarks>The property change is only performed when the sales territory type code may be changed.</remarks>
        Public Overrides Property SalesTerritoryTypeCode() As Core.ICode
            Get

                Return MyBase.SalesTerritoryTypeCode

            End Get
            Set(ByVal Value As Core.ICode)
                ' A rejected change keeps the old type code. The reason is left as a
                ' PropertyChangeInvalidIssue raised by the check.
                If IsSalesTerritoryTypeCodeChangeValid() Then
                    MyBase.SalesTerritoryTypeCode = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Subsystem property
        ''' </summary>
        ''' <value>ICode object if successful, otherwise Nothing</value>
        ''' <remarks>Sets the subsystem values for this Territory.</remarks>
        Public Overrides Property Subsystem() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.Subsystem
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' The subsystem is stored before SetSubsystemValues, because the commission lookup
                ' uses SubsystemString.
                If IsSubsystemChangeValid() Then
                    MyBase.Subsystem = Value
                    Me.SetSubsystemValues()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sales Territory Group Code property.
        ''' </summary>
        ''' <value>ICode object if successful, otherwise Nothing</value>
        ''' <remarks>Sets the Territory level number from the group code.</remarks>
        Public Overrides Property SalesTerritoryGroupCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.SalesTerritoryGroupCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.SalesTerritoryGroupCode = Value
                ' The level comes from Option1 of the SALES_TERRITORY_GROUP code. For example,
                ' Option1 "2" sets level 2, which makes a parent required. An unknown code or
                ' blank Option1 keeps the previous level. A non-numeric Option1 makes
                ' Integer.Parse throw.
                Dim groupCode As CALNENIX.API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("SFA", "SALES_TERRITORY_GROUP", SalesTerritoryGroupCodeString)
                If groupCode IsNot Nothing AndAlso groupCode.Option1.Length > 0 Then
                    SalesTerritoryGroupLevelNumber = Integer.Parse(groupCode.Option1)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sales Territory Group Level Number property.
        ''' </summary>
        ''' <value>Integer value</value>
        ''' <remarks>If level indicates an upper territory, 
        ''' Territory Position will be a Required field.</remarks>
        Public Overrides Property SalesTerritoryGroupLevelNumber() As Integer
            Get
                Return MyBase.SalesTerritoryGroupLevelNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.SalesTerritoryGroupLevelNumber = Value
                ' Level 1 is the top level. Only territories above level 1 take a parent, so the
                ' parent field is required and editable only there.
                If SalesTerritoryGroupLevelNumber > 1 Then
                    ' If territory level indicates an upper territory, 
                    ' then Territory Position will be a Required field.
                    Me.Required("CurrentParentSalesTerritory") = True
                    Me.ReadOnly("CurrentParentSalesTerritory") = False
                Else
                    Me.Required("CurrentParentSalesTerritory") = False
                    Me.ReadOnly("CurrentParentSalesTerritory") = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current Parent Sales Territory property.
        ''' </summary>
        ''' <value>String value</value>
        ''' <remarks>Sets the parent sales territory value.</remarks>
        Public Overrides Property CurrentParentSalesTerritory() As String
            Get
                Return MyBase.CurrentParentSalesTerritory
            End Get

            Set(ByVal Value As String)
                Dim CommonKey As String = String.Empty
                Dim originalParentSalesTerritory As String = String.Empty
                'Set the Common key, which includes object id, object name and issue name
                CommonKey = String.Empty

                'Fetch the validation issues key
                CommonKey = CurrentParentSalesTerritoryIssue.GetKey(Me)

                'If validation issues already contains a CurrentParentSalesTerritoryIssue issue for this object then reset it
                If Me.ValidationIssues.Contains(CommonKey) Then
                    ' Cleared when present, so the issue only stands if this assignment fails
                    ' again.
                    CurrentParentSalesTerritoryIssue.Assert(False, Me)
                End If

                ' Kept so a rejected parent can be restored. When the territory key is blank or
                ' the level is 1 or less, the value is ignored and nothing changes.
                originalParentSalesTerritory = CurrentParentSalesTerritory

                'Parent Sales Territory can be assigned only in case of level greater than 1 sales territory group. 
                'If the Sales Territory, itself is sales group 1, then Parent should be empty
                If Me.SalesTerritory.Length > 0 AndAlso Me.SalesTerritoryGroupLevelNumber > 1 Then

                    'Sales Territory cannot be a Parent of its own
                    If Value <> Me.SalesTerritory Then

                        ' Stored before the checks below and reverted if they fail. An empty value
                        ' clears the parent with no checks.
                        MyBase.CurrentParentSalesTerritory = Value

                        ' The parent must be ACTIVE and exactly one level number lower. For
                        ' example, a level 3 territory needs an active level 2 parent.
                        If Not String.IsNullOrEmpty(Value) Then
                            'Check whether the parent sales territory is active and the sales territory group level is 1 less than this value and
                            ' if not issue a new validation issue - CurrentParentSalesTerritoryIssue
                            If (Me.ParentSalesTerritoryInfo Is Nothing OrElse Not StringsEqual(Me.ParentSalesTerritoryInfo.SalesTerritoryStatusCodeString, "ACTIVE") OrElse Me.ParentSalesTerritoryInfo.SalesTerritoryGroupLevelNumber <> Me.SalesTerritoryGroupLevelNumber - 1) Then
                                CurrentParentSalesTerritoryIssue.Assert(True, Me)
                                MyBase.CurrentParentSalesTerritory = originalParentSalesTerritory
                            End If
                        End If
                    Else

                        'Reset the object state
                        PropertyChangeInvalidIssue.Assert(False, Me, "")

                        'Sales Territory cannot be a parent of itself.
                        PropertyChangeInvalidIssue.Assert(True, Me, "The current parent sales territory cannot be updated. Sales Territory cannot be a parent of itself.")

                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' SalesTerritoryStatusCode property
        ''' </summary>
        ''' <value>ICode object if successful, otherwise Nothing</value>
        ''' <remarks>Territory_Status_Date is set to the server date.</remarks>
        Public Overrides Property SalesTerritoryStatusCode() As Global.CALNENIX.API.Core.ICode
            Get
                Return MyBase.SalesTerritoryStatusCode
            End Get
            Set(ByVal Value As Global.CALNENIX.API.Core.ICode)
                ' The status date is moved to today on every assignment, even when the same status
                ' is set again.
                MyBase.SalesTerritoryStatusCode = Value
                'Territory_Status_Date set to server date
                SalesTerritoryStatusDate = App.ServerDateTime.Date
            End Set
        End Property

        ''' <summary>
        ''' BuildRow Method
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Organization and unit always come from the current business context, not from any
            ' parent object.
            Me.OrganizationId = Me.BusinessContext.OrgId
            Me.OrganizationUnitId = Me.BusinessContext.OrgUnitId
            ' by default the Current Parent Sales Territory is read only
            Me.ReadOnly("CurrentParentSalesTerritory") = True
        End Sub
        ''' <summary>
        ''' After filling the data object, we need to update the ReadOnly property of fields if Sales Territory has no parent.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Same rule as the group level setter, applied to loaded rows.
            If Me.SalesTerritoryGroupLevelNumber > 1 Then
                Me.Required("CurrentParentSalesTerritory") = True
                Me.ReadOnly("CurrentParentSalesTerritory") = False
            Else
                Me.Required("CurrentParentSalesTerritory") = False
                Me.ReadOnly("CurrentParentSalesTerritory") = True
            End If
        End Sub
        ''' <summary>
        ''' Validate Method
        ''' </summary>
        ''' <remarks></remarks>
        Public Overloads Overrides Sub Validate()
            ' Cleared first, so the issue only stands if this pass raises it again.
            InvalidPropertyValueIssue.Assert(False, Me, "")
            ' The SALES type is allowed only on territories without child territories.
            If StringsEqual(SalesTerritoryTypeCodeString, "SALES") AndAlso Me.ChildSalesTerritories.Count > 0 Then

                'the Sales Territory type code cannot be sales on a sales territory that has child sales territories
                InvalidPropertyValueIssue.Assert(True, Me, "The sales territory type code cannot be set to 'SALES'if this sales territory is a parent")
            End If
            MyBase.Validate()
        End Sub

#End Region

#Region " Private "


        ''' <summary>
        ''' Checks if the Sales Territory Type Code can be changed.
        ''' Sales Territory Type Code cannot be changed if it is the parent of another territory
        ''' Sales Territory Type Code cannot be changed if it is already been used in orders
        ''' </summary>
        ''' <remarks></remarks>
        Private Function IsSalesTerritoryTypeCodeChangeValid() As Boolean
            ' New territories skip both checks and always accept the change.
            Dim IsValid As Boolean = True
            'Only check existing sales territories
            If Me.ObjectState <> Enumerations.BusinessObjectState.[New] Then
                'Reset the state of the object
                PropertyChangeInvalidIssue.Assert(False, Me, "")

                'First check if the sales territory is the parent of another territory
                If Me.ChildSalesTerritories.Count > 0 Then
                    ' Order usage is checked only when there are no children, so at most one issue
                    ' message is raised.
                    PropertyChangeInvalidIssue.Assert(True, Me, "The sales territory type code cannot be updated. Sales territory is a current Parent of another territory")
                    IsValid = False
                End If

                'Now check whether the sales territory has already been used in orders
                If IsValid Then
                    ' A link from an order master bill territory, order master ship territory or
                    ' order detail ship territory each counts as use in an order.
                    If Me.OrderMasterBillSalesTerritory IsNot Nothing OrElse Me.OrderMasterShipSalesTerritory IsNot Nothing OrElse Me.OrderDetailShipSalesTerritory IsNot Nothing Then
                        ' The user cannot update the sales territory type code if the sales territory is already been assigned to an order.
                        PropertyChangeInvalidIssue.Assert(True, Me, "The sales territory type code cannot be updated. Sales territory is being used in an order")
                        IsValid = False
                    End If

                End If


            End If
            Return IsValid

        End Function

        ''' <summary>
        ''' Checks if the Sales Territory Subsystem can be changed.
        ''' Sales Territory Subsystem cannot be changed if sales Territory is assigned to a Sales Rep
        ''' </summary>
        ''' <remarks></remarks>
        Private Function IsSubsystemChangeValid() As Boolean
            Dim IsValid As Boolean = True
            ' With no sales reps assigned, the subsystem can always change.
            If Me.SalesReps.Count > 0 Then
                Dim index As Integer
                ' As Sales Territory is assigned to a Sales Rep, need to check for Subsystem change
                'Reset the state of the object
                PropertyChangeInvalidIssue.Assert(False, Me, "")
                ' Blocking needs all of these at once: the rep link is active today, the rep
                ' subsystem matches this territory's current subsystem, that rep subsystem row is
                ' active today, and the rep's status is ACTIVE. An end date of Date.MinValue means
                ' open ended.
                For index = 0 To Me.SalesReps.Count - 1
                    'sales Territory is assigned to a Sales Rep by checking with date
                    If Me.SalesReps.Item(index).BeginDate <= App.ServerDateTime.Date AndAlso (Me.SalesReps.Item(index).EndDate = Date.MinValue OrElse Me.SalesReps.Item(index).EndDate >= App.ServerDateTime.Date) Then
                        'The subsystem will be same if SFA Sales rep Object and SFA Sales Rep subsystem is same
                        If Me.SalesReps.Item(index).SalesRepSubsystem.SubsystemString = Me.SubsystemString Then
                            'Check whether the Sales Rep Subsystem is active
                            If Me.SalesReps.Item(index).SalesRepSubsystem.BeginDate <= App.ServerDateTime.Date AndAlso (Me.SalesReps.Item(index).SalesRepSubsystem.EndDate = Date.MinValue OrElse Me.SalesReps.Item(index).SalesRepSubsystem.EndDate >= App.ServerDateTime.Date) Then
                                'Check whether the Sales Rep status is "ACTIVE"
                                If Me.SalesReps.Item(index).SalesRepSubsystem.SalesForceAutomationSalesRepId > 0 AndAlso Me.SalesReps.Item(index).SalesRepSubsystem.SalesRep.SalesRepStatusCodeString = "ACTIVE" Then
                                    IsValid = False
                                    'Subsystem of Sales Territory can not be updated
                                    PropertyChangeInvalidIssue.Assert(True, Me, "The subsystem cannot be updated.")
                                    ' One blocking rep is enough, so the loop stops there.
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next

            End If
            Return IsValid
        End Function

        ''' <summary>
        ''' Set the SFA Sales Territory commission percent rule code based on the Subsystem.
        ''' The commission percent rule code is either rate code or sales rep percent. If the
        ''' commission percent rule code is set to rate code for the subsystem, then all
        ''' sales territories which use this sales territory subsystem will also set the
        ''' commission percent rule code to rate code.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetSubsystemValues()
            Dim commission As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission = Nothing

            commission = CType(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).SalesCommissions.FindObject("Subsystem", SubsystemString), CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission)

            If commission IsNot Nothing Then
                ' With no commission setting for the subsystem, the rule code keeps its earlier
                ' value.
                CommissionPercentRuleCode = commission.DefaultCommissionPercentRuleCode
            End If

        End Sub


#End Region


    End Class
End Namespace
