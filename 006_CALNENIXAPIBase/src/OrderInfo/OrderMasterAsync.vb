' Extends the generated async order master so that a change to either billing customer id copies
' the billing customer's label name onto each non-anonymous detail. After a load, it also locks
' all value properties if the database holds a detail row of this order flagged as processed to
' production. The constructors only forward to the generated base. The locking check runs one
' query per fill through the application's data access, keyed by OrderMasterAsyncId.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Interfaces

Namespace OrderInfo
  <Serializable()> _
Public Class OrderMasterAsync
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMasterAsync

#Region " Constructors "
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                   ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
#End Region

#Region " Properties "
    Public Overrides Property BillMasterCustomerId() As String
      Get
        Return MyBase.BillMasterCustomerId
      End Get
      Set(ByVal Value As String)
        MyBase.BillMasterCustomerId = Value
        ' Runs on every assignment, whether or not the value changed, and only after the base
        ' setter has stored the new id.
        SetListDonorAsForDetails()
      End Set
    End Property

    Public Overrides Property BillSubCustomerId() As Integer
      Get
        Return MyBase.BillSubCustomerId
      End Get
      Set(ByVal Value As Integer)
        MyBase.BillSubCustomerId = Value
        ' Same propagation as the master id setter, so a change to either billing id refreshes the
        ' details.
        SetListDonorAsForDetails()
      End Set
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' Once any detail of this async order has been processed to production, every value property
    ''' becomes read-only after loading.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' The base fill runs first; the check then sends a new database query on each fill, not a
        ' cached answer.
        If DetailProcessed() Then
            For Each valueProperty As CALNENIX.API.Core.PropertyInfo In Schema.ValueProperties
                ' Only ever set to True here; nothing in this class unlocks the properties again.
                MyBase.ReadOnly(valueProperty.Name) = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Anonymous lines keep their ListDonorAs value. Nothing changes while BillCustomerInfo is
    ''' Nothing.
    ''' </summary>
    Private Sub SetListDonorAsForDetails()
      If Not BillCustomerInfo Is Nothing Then
        For Each detail As IOrderDetailAsync In Details
          If Not detail.AnonymousFlag Then
            detail.ListDonorAs = BillCustomerInfo.LabelName
          End If
        Next

      End If
    End Sub

    ''' <summary>
    ''' Checks the stored detail rows of this async order for PROCESSED_TO_PRODUCTION_FLAG 'Y'.
    ''' </summary>
    Private Function DetailProcessed() As Boolean
      Dim sqlstatement As New System.Text.StringBuilder
      Dim resultSet As IResultSet
      Dim dsSchedules As DataSet
      With sqlstatement
        ' Any matching row is enough, since the selected constant is never read.
        .Append("SELECT 1 FROM ORDER_DETAIL_ASYNC (nolock) WHERE ORDER_MASTER_ASYNC_ID = ")
        .Append(OrderMasterAsyncId.ToString())
        .Append(" AND PROCESSED_TO_PRODUCTION_FLAG = 'Y'")
      End With
      resultSet = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sqlstatement.ToString(), Nothing))

      dsSchedules = resultSet.Unpack
      ' True only with exactly one table holding at least one row, so a Nothing dataset, no table,
      ' or two tables all give False.
      Return dsSchedules IsNot Nothing AndAlso dsSchedules.Tables.Count = 1 AndAlso dsSchedules.Tables(0).Rows.Count > 0
    End Function

#End Region
  End Class
End Namespace
