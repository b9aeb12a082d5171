' Extends the generated customer product business object with validation and a guard on deletion.
' Validate runs the base checks, then asserts the customer through CustomerValidator. CanDelete
' calls IsDetailExists, which looks for ORDER_XBT_BOOTH_PRODUCT rows with this product's
' CUS_PRODUCT_ID, running the query through the global App executor. The constructors only pass
' their arguments on to the generated base.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo

    <Serializable()>
    Public Class CustomerProduct
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerProduct

#Region "Constructor"
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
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

#End Region

#Region "Common Validations for class"

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Runs after the base validation so both sets of checks apply, naming MasterCustomerId
            ' and SubCustomerId as the customer id properties.
            Call CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
        End Sub


        ''' <summary>
        ''' A new object is always deletable because AndAlso skips the query; a saved one is
        ''' deletable only when no booth order exists, e.g. saved with one row gives Not (True And
        ''' True) = False.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                ' Make sure details do not exist.
                Dim bCanDelete As Boolean = Not (Not Me.IsNewObjectFlag AndAlso IsDetailExists())

                ' Raises the cannot-delete issue only when a booth order still refers to this
                ' product.
                CustomerProductCannotDeleteIssue.Assert(Not bCanDelete, Me)

                CustomerProductCannotDeleteIssue.Assert(False, Me)

                Return bCanDelete
            End Get
        End Property

        ''' <summary>
        ''' True only when the query succeeds and returns at least one row; a null or failed
        ''' response counts as no booth order, which allows the delete.
        ''' </summary>
        Private Function IsDetailExists() As Boolean
            Dim bExists As Boolean

            ' The request is filled through its SelectRequest view, with one table and an equality
            ' filter on this object's CustomerProductId.
            Dim oExistsRequest As New SqlObjects.ExistsRequest("ORDER_XBT_BOOTH_PRODUCT")
            Dim lst As SqlObjects.SelectRequest = oExistsRequest
            lst.Tables.Add("ORDER_XBT_BOOTH_PRODUCT")
            lst.QueryParameters.Add("ORDER_XBT_BOOTH_PRODUCT", "CUS_PRODUCT_ID", "CUS_PRODUCT_ID", CustomerProductId, System.Data.ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal)

            Dim oResponse As SqlObjects.IQueryResult = [Global].App.Execute(oExistsRequest)
            If oResponse IsNot Nothing Then
                If oResponse.Success Then
                    ' Only the first result table is inspected.
                    bExists = oResponse.DataSet.Tables(0).Rows.Count > 0
                End If
            End If

            Return bExists
        End Function
#End Region

    End Class
End Namespace
