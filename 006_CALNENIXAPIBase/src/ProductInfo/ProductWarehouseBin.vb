' Blocks deletion of a warehouse bin while inventory product details still refer to it. CanDelete
' queries the database on each read and raises the bin-deletion issue before refusing.
Imports Milerel.DataServices.Common
Imports System.Data.SqlDbType
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation


Namespace ProductInfo


    <Serializable()> _
    Public Class ProductWarehouseBin
        Inherits Generated.ProductInfo.ProductWarehouseBin

#Region "Constructors"


        Public Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(Info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region
        ''' <summary>
        ''' Returns False and asserts the bin-deletion issue when details exist. Otherwise the base
        ''' class decides whether deletion is allowed.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                If IsDetailsExist() Then
                    BinDeletionIssue.Assert(True, Me)
                    Return False
                End If
                Return MyBase.CanDelete
            End Get
        End Property

        ''' <summary>
        ''' Matches INV_PRODUCT_DETAIL rows on organization, organization unit, warehouse and bin
        ''' location together. A row in another bin of the same warehouse therefore does not block
        ''' deletion.
        ''' </summary>
        Private Function IsDetailsExist() As Boolean
            Dim TableName As String = "INV_PRODUCT_DETAIL"
            Dim bReturn As Boolean = True
            Dim oRequest As SqlObjects.ExistsRequest = New SqlObjects.ExistsRequest(TableName)
            With oRequest
                .Tables.Add(TableName)
                .QueryParameters.Add(TableName, "ORG_ID", "ORG_ID", Me.OrganizationId)
                .QueryParameters.Add(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId)
                .QueryParameters.Add(TableName, "WAREHOUSE_ID", "WAREHOUSE_ID", Me.WarehouseId)
                .QueryParameters.Add(TableName, "BIN_LOCATION", "BIN_LOCATION", Me.BinLocation)
            End With
            Dim qr As SqlObjects.IQueryResult = Global.App.Execute(oRequest)
            ' If the query does not succeed, the result stays True, so deletion is refused rather
            ' than allowed.
            If qr.Success Then
                bReturn = qr.DataSet.Tables(0).Rows.Count > 0
            End If
            Return bReturn
        End Function
    End Class
End Namespace
