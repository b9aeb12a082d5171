' Revenue and deferred account pair that copies each chosen account's company number into its
' companion field. It refuses deletion while products still distribute revenue to the pair.
' CanDelete relies on IsDetailExisting, a row-count query against product data, and raises
' RevenueAccountPairCannotDeleteIssue when deletion is blocked.
Namespace GeneralLedgerInfo
<Serializable()> Public Class GLRevenueAccountPair
    Inherits Generated.GeneralLedgerInfo.GLRevenueAccountPair

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Public Overrides Property DeferredAccount As Core.ICode
        Get
            Return MyBase.DeferredAccount
        End Get
        Set(ByVal value As Core.ICode)
            ' The company number is copied only when the new code resolves to account info;
            ' otherwise the previous DeferredCompanyAccount stays.
            MyBase.DeferredAccount = value
            If Not DeferredAccountInfo Is Nothing Then
                Me.DeferredCompanyAccount = DeferredAccountInfo.CompanyNumber
            End If
        End Set
    End Property

    Public Overrides Property RevenueAccount As Core.ICode
        Get
            Return MyBase.RevenueAccount
        End Get
        Set(ByVal value As Core.ICode)
            ' Same rule as DeferredAccount, applied to RevenueCompanyAccount.
            MyBase.RevenueAccount = value
            If Not RevenueAccountInfo Is Nothing Then
                Me.RevenueCompanyAccount = RevenueAccountInfo.CompanyNumber
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each read runs the database query. The issue is added when deletion is blocked and removed
    ''' when it is allowed.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Dim bValue As Boolean

            bValue = Not IsDetailExisting()
            RevenueAccountPairCannotDeleteIssue.Assert(Not bValue, Me)

            Return bValue
        End Get
    End Property


    ''' <summary>
    ''' Counts products joined to their revenue distribution rows on PRODUCT_ID that match this
    ''' pair's revenue and deferred accounts, subsystem, organization and organization unit.
    ''' </summary>
    Private Function IsDetailExisting() As Boolean
        ' Starts as True, so a failed query or an empty result counts as existing details and
        ' blocks deletion; only a returned count of 0 gives False.
        Dim bRetVal As Boolean = True
        Dim poRequest As New SqlObjects.RowCountRequest("CheckDetails")
        Dim loJoin As SqlObjects.ITableJoin
        Dim poResult As SqlObjects.IQueryResult

        poRequest.Tables.Add("PRODUCT", "PRODUCT")
        poRequest.Tables.Add("PRODUCT_REVENUE_DISTRIBUTION", "PRODUCT_REVENUE_DISTRIBUTION")

        'Create ON clause
        loJoin = New SqlObjects.TableJoin("P_PRD", "PRODUCT", "PRODUCT_REVENUE_DISTRIBUTION")
        CType(loJoin, SqlObjects.TableJoin).ColumnJoins.Add("PRODUCT_ID", "PRODUCT_ID", SqlObjects.QueryOperatorType.Equal)

        poRequest.TableJoins.Add(loJoin)

        'Create the Where Clause
        poRequest.QueryParameters.Add("PRODUCT_REVENUE_DISTRIBUTION", "REVENUE_ACCOUNT", "REVENUE_ACCOUNT", RevenueAccountString)
        poRequest.QueryParameters.Add("PRODUCT_REVENUE_DISTRIBUTION", "DEFERRED_ACCOUNT", "DEFERRED_ACCOUNT", DeferredAccountString)
        poRequest.QueryParameters.Add("PRODUCT", "SUBSYSTEM", "SUBSYSTEM", SubsystemString)
        poRequest.QueryParameters.Add("PRODUCT", "ORG_ID", "ORG_ID", OrganizationId)
        poRequest.QueryParameters.Add("PRODUCT", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)

        poResult = [Global].App.Execute(poRequest)
        If poResult.Success AndAlso poResult.DataSet.Tables(0).Rows.Count > 0 Then
            ' The first column of the first row holds the count.
            If poResult.DataSet.Tables(0).Rows(0)(0) = 0 Then
                bRetVal = False
            End If
        End If

        Return bRetVal

    End Function

End Class
End Namespace
