' Represents one constituent role of a customer. DisplayOrder is derived from the role code
' through cached application codes and is kept read-only. For new records or changed dates, the
' active state is computed from BeginDate and EndDate. On defaults or after a fill, the role code
' list is filtered by the customer's record type. Defaults take BeginDate from the financial batch
' or the server date, and set PrimaryFlag only when no other role is primary.
Namespace CustomerInfo

<Serializable()>
Public Class CustomerConstituentRole : Inherits CALNENIX.API.Generated.CustomerInfo.CustomerConstituentRole

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "public properties"

    Public Overrides Property DisplayOrder() As Integer
        Get
            Return MyBase.DisplayOrder
        End Get
        Set(value As Integer)
            MyBase.DisplayOrder = value
        End Set
    End Property

    Public Overrides Property ConstituentRoleCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ConstituentRoleCode
        End Get
        Set(value As API.Core.ICode)
            ' The read-only lock is lifted only long enough to write the derived display order,
            ' then set again so users cannot edit it.
            MyBase.ConstituentRoleCode = value
            Me.[ReadOnly]("DisplayOrder") = False
            Me.DisplayOrder = Me.GetDisplayOrder(Me.ConstituentRoleCodeString)
            Me.[ReadOnly]("DisplayOrder") = True
        End Set
    End Property

    Public Overrides ReadOnly Property ActiveFlag As Boolean
        Get
            ' For new records or changed dates, the flag is computed instead of read. It is False
            ' when the role begins after today or has an end date before today; Date.MinValue
            ' means no end date. Example: a role that began last month and ended yesterday is
            ' inactive.
            If Me.IsNewObjectFlag OrElse Me.IsPropertyValueChanged("BeginDate") OrElse Me.IsPropertyValueChanged("EndDate") Then
                If Me.BeginDate > App.ServerDateTime.Date OrElse (Me.EndDate <> Date.MinValue AndAlso Me.EndDate < App.ServerDateTime.Date) Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return MyBase.ActiveFlag
            End If
        End Get
    End Property

#End Region

#Region "public methods"

    ''' <summary>
    ''' Loaded records get DisplayOrder and PrimaryFlag locked, and their role code list is
    ''' restricted to the customer's record type.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        Me.[ReadOnly]("DisplayOrder") = True
        Me.[ReadOnly]("PrimaryFlag") = True
        Me.SetConstituentRoleCodeFilter()
    End Sub

    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        Me.[ReadOnly]("DisplayOrder") = True
        Me.SetConstituentRoleCodeFilter()
        ' BeginDate defaults to the batch date when a financial batch exists for the organization
        ' and unit, and otherwise to the server date.
        If Not [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
            Me.BeginDate = App.ServerDateTime.Date
        Else
            Me.BeginDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
        End If
        ' PrimaryFlag is True only when no object in the container has it set yet, so the first
        ' role added becomes primary.
        Me.PrimaryFlag = (Me.GetPrimaryRoleCount("PrimaryFlag") = 0)
        Me.[ReadOnly]("PrimaryFlag") = True
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()
        Dim iValid As Integer
        ' iValid is 1 only when an end date exists and falls before the begin date, and that case
        ' raises the issue. Example: an end date two days before the begin date gives iValid 1.
        If Me.EndDate = Date.MinValue OrElse Me.EndDate >= Me.BeginDate Then
            iValid = 0
        Else
            iValid = 1
        End If
        InvalidConstituentRoleEndDateIssue.Assert(iValid <> 0, Me)
    End Sub

#End Region

#Region "private functions"

    Private Function GetDisplayOrder(ByVal strCode As String) As Integer
        ' Reads the display order of this code from the cached CUS/CONSTITUENT_ROLE application
        ' codes.
        Return CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CONSTITUENT_ROLE", strCode).DisplayOrder
    End Function

    ''' <summary>
    ''' Sets Filter for ConstituentRoleCode depending on the Customer record type
    ''' </summary>
    Private Sub SetConstituentRoleCodeFilter()
        If Not Me.CustomerInfo Is Nothing Then
            ' The record type is passed as the Option_1 parameter before the list is refilled;
            ' without CustomerInfo the list is left as it is.
            DirectCast(Me.Schema("ConstituentRoleCode"), CALNENIX.API.Core.CodePropertyInfo).Parameters("Option_1").Value = Me.CustomerInfo.RecordType
            ConstituentRoleCode.FillList()
        End If
    End Sub
    ''' <summary>
    ''' retrieves the primary role from customer roles
    ''' </summary>
    Private Function GetPrimaryRoleCount(ByVal oProperty As String) As Integer

        Dim aRoles() As CALNENIX.API.Core.IBusinessObject
        ' Counts the objects in the container whose named property is True; a Nothing result
        ' counts as 0.
        aRoles = Me.Container.FindAll(oProperty, True)

        If Not aRoles Is Nothing Then
            Return aRoles.Length
        End If
        Return 0

    End Function

#End Region

End Class

End Namespace
