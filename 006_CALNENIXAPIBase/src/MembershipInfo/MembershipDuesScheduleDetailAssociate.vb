' Extends the generated associate class row of a dues schedule detail with checks against existing
' orders and against its product settings. An order count for this row's schedule, basis,
' organization and organization unit is read once through a RowCountRequest and cached in
' _OrderCount. Once orders exist, AssociatesAllowed cannot be changed on a row in edit state.
' CanDelete runs a narrower count that also matches the CAC product fields. CreateCACOrderLineFlag
' decides whether the CAC parent product and product code are required, and Validate checks
' associate totals against the parent detail and the chosen product against ProductInfo.
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.Enumerations
Imports Milerel.DataServices.Common
Imports CALNENIX.API.MembershipInfo
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest

Namespace MembershipInfo

    <Serializable()>
    Public Class MembershipDuesScheduleDetailAssociate
        Inherits Generated.MembershipInfo.MembershipDuesScheduleDetailAssociate
        ''' <summary>
        ''' Cached order count from IsOrderExists; it is also the fallback for CanDelete when its
        ''' own query returns nothing.
        ''' </summary>
        Private _OrderCount As Integer = 0
        ''' <summary>
        ''' Set once IsOrderExists has queried, even if the query failed, so the count is not
        ''' fetched again for this object.
        ''' </summary>
        Private _Filled As Boolean
#Region "Construct"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

#End Region

#Region "Business Property"
        Public Overrides Property AssociatesAllowed As Integer
            Get
                Return MyBase.AssociatesAllowed
            End Get
            Set(value As Integer)
                Dim nOldAssocciatesAllowed As Integer = MyBase.AssociatesAllowed
                ' The new value is stored first and put back afterwards if orders block it. For
                ' example, 2 changed to 4 with one order on record ends at 2 with the issue
                ' raised.
                MyBase.AssociatesAllowed = value
                ' Only rows in edit state are checked; rows in any other state accept any value.
                If ObjectState = BusinessObjectState.Edit AndAlso IsOrderExists() Then
                    OrdersExistsForScheduleIssue.Assert(True, Me)
                    MyBase.AssociatesAllowed = nOldAssocciatesAllowed
                End If
            End Set
        End Property

        Public Overrides Property CreateCACOrderLineFlag As Boolean
            Get
                Return MyBase.CreateCACOrderLineFlag
            End Get
            Set(value As Boolean)
                MyBase.CreateCACOrderLineFlag = value
                Me.SetFieldsReadonlyAndRequired()
                ' Switching the flag off blanks both CAC product fields and the rate structure
                ' code, which keeps CannotDefineProductIssue from applying in Validate.
                If Not value Then
                    Me.SetNull("CACParentProduct")
                    Me.SetNull("CACProductCode")
                    Me.CACRateStructure.Code = ""
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim nCount As Integer = _OrderCount
                ' This query also matches the CAC parent product and product code, and it runs on
                ' every read, independent of the cached count.
                Dim queryResults As IQueryResult = [Global].App.Execute(FormOrderDetailQuery(True))
                If queryResults.Success Then
                    If queryResults.DataSet.Tables(0).Rows.Count > 0 Then
                        nCount = queryResults.DataSet.Tables(0).Rows(0).Item(0)
                    End If
                End If
                ' Deletion is allowed only with no matching orders. A failed query or an empty
                ' result falls back to _OrderCount, which stays 0 until IsOrderExists has run.
                Return nCount <= 0
            End Get
        End Property
#End Region

#Region "Object methods"

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' New rows get their required fields from the flag's initial value.
            SetFieldsReadonlyAndRequired()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetFieldsReadonlyAndRequired()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' verify that AssociateClassAllowed of the Detail can equal or great sum AssociatesAllowed detail assoc
            InvalidAssociatesAllowedIssue.Assert(Not ParentDetail Is Nothing AndAlso ParentDetail.AssociatesAllowed < GetSumOfAssocAllowed(), Me)

            ' validate CreateCACOrderLineFlag -----------------------------------------------------------------------
            ' Can not define Product code and prallel product when CREATE_CAC_ORDER_LINE_FLAG is false value
            CannotDefineProductIssue.Assert(Not CreateCACOrderLineFlag AndAlso (CACParentProduct.Length > 0 OrElse CACProductCode.Length > 0 OrElse CACRateStructureString.Length > 0), Me)

            ' validate CACParentProduct and CACProductCode ---------------------------------------------------------
            ' check exists product CAC ----------------------------------------------------------------
            ' Product CAC1 exists when SUBSYSTEM is MBR, PRODUCT_TYPE_CODE of PRODUCT is 'CAC', PRODUCT.EXPIRATION_DATE > SysDate, PRODUCT_ASSOCIATION.ASSOCIATION_CLASS_CODE = ASSOCIATE_CLASS_CODE of the associate class 
            InvalidCACProductIssue.Assert(CreateCACOrderLineFlag AndAlso Not IsProductValid, Me)

        End Sub
#End Region

#Region "Private methods"

        Private Sub SetFieldsReadonlyAndRequired()
            Dim isDefineProduct As Boolean = CreateCACOrderLineFlag
            ' Both product fields become required exactly when CAC order lines are to be created.
            Me.required(NameOf(Me.CACParentProduct)) = isDefineProduct
            Me.required(NameOf(Me.CACProductCode)) = isDefineProduct
        End Sub

        Private Function GetSumOfAssocAllowed() As Integer
            Dim nSumAssocAllowed As Integer = 0
            ' Requires ParentDetail to be set; Validate calls this only after checking it.
            For Each item As IMembershipDuesScheduleDetailAssociate In ParentDetail.AssociateClassProducts
                nSumAssocAllowed = nSumAssocAllowed + item.AssociatesAllowed
            Next
            Return nSumAssocAllowed
        End Function

        Private Function IsOrderExists() As Boolean
            If Not _Filled Then
                Dim verificationResult As IQueryResult = [Global].App.Execute(FormOrderDetailQuery(False))
                If verificationResult.Success Then
                    If verificationResult.DataSet.Tables(0).Rows.Count > 0 Then
                        _OrderCount = verificationResult.DataSet.Tables(0).Rows(0).Item(0)
                    End If
                End If
                _Filled = True
            End If
            Return _OrderCount > 0
        End Function

        Private Function FormOrderDetailQuery(ByVal boolForCanDelete As Boolean) As RowCountRequest
            ' Callers read the count from the first cell of the first row of the result.
            Dim request As RowCountRequest = New RowCountRequest("OrdersCount")
            request.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            request.QueryParameters.Add("ORDER_DETAIL", "Dues_Schedule_ID", "Dues_Schedule_ID", Me.ScheduleId)
            request.QueryParameters.Add("ORDER_DETAIL", "DUES_SCHEDULE_BASIS_FROM", "DUES_SCHEDULE_BASIS_FROM", Me.BasisFrom)
            request.QueryParameters.Add("ORDER_DETAIL", "Org_Id", "Org_Id", Me.OrganizationId)
            request.QueryParameters.Add("ORDER_DETAIL", "Org_Unit_Id", "Org_Unit_Id", Me.OrganizationUnitId)
            ' The product filters narrow the count for CanDelete, while the AssociatesAllowed
            ' check uses the wider count over the whole basis band.
            If boolForCanDelete Then
                request.QueryParameters.Add("ORDER_DETAIL", "Parent_Product", "Parent_Product", Me.CACParentProduct)
                request.QueryParameters.Add("ORDER_DETAIL", "Product_Code", "Product_Code", Me.CACProductCode)
            End If
            Return request
        End Function

        Private ReadOnly Property IsProductValid As Boolean
            Get
                ' No product information means invalid, so the flag cannot pass validation without
                ' a resolved product.
                If ProductInfo Is Nothing Then
                    Return False
                End If
                With ProductInfo
                    If Not Utilities.StringsEqual(.SubsystemString.ToUpper, "MBR") Then
                        Return False
                    End If
                    If Not Utilities.StringsEqual(.ProductTypeCodeString.ToUpper, "CAC") Then
                        Return False
                    End If
                    ' The default date value (#12:00:00 AM#) means no expiry. A product expiring
                    ' today still passes because only earlier dates fail.
                    If Not .ExpirationDate = #12:00:00 AM# AndAlso .ExpirationDate < [Global].App.ServerDateTime.Date Then
                        Return False
                    End If
                    ' Codes are upper-cased before comparing, so differences in case do not fail
                    ' the match.
                    If Not Utilities.StringsEqual(.MembershipProduct.AssociateClassCodeString.ToUpper, Me.AssociateClassCodeString.ToUpper) Then
                        Return False
                    End If
                    Return True
                End With
            End Get
        End Property
#End Region

    End Class

End Namespace
