' Loads a read-only purchase summary for advertising insertion orders by running the
' usp_CalculatePurchaseAnalysis stored procedure once, while the object is being constructed. Each
' constructor stores the key values for one kind of lookup and passes a type word to
' FillProperties. FillProperties turns those keys into procedure parameters and executes the
' request. When the first result table holds exactly one row, it copies the columns into the
' backing fields through the AssignPropertyValue overloads. The public properties only expose
' those fields, so an instance is a snapshot that never refreshes, and a new object must be built
' to see newer data.
Imports System.Data.SqlClient
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Client.Implementation
Imports System.ComponentModel

Namespace AdvertisingInfo
    ''' <summary>
    ''' ToolboxItem(False) keeps the class out of the designer toolbox. Serializable, Bindable and
    ''' ListBindable mark it for serialization and for use as a data-binding item and list source.
    ''' </summary>
    <Serializable(),
    Bindable(True),
    ListBindable(True),
    ComponentModel.ToolboxItem(False)>
    Public Class PurchaseAnalysis
        Implements Core.IPurchaseAnalysis, ComponentModel.INotifyPropertyChanged


        ''' <summary>
        ''' The first-order fields keep these starting defaults (zero, DateTime.MinValue, empty
        ''' string) unless FillProperties receives exactly one result row. A zero or MinValue here
        ''' can therefore mean "no data" as well as a real value.
        ''' </summary>
        Private _FirstInsertionOrderBaseTotalAmount As Decimal = Decimal.Zero
        Public ReadOnly Property FirstInsertionOrderBaseTotalAmount() As Decimal Implements Core.IPurchaseAnalysis.FirstInsertionOrderBaseTotalAmount
            Get
                Return _FirstInsertionOrderBaseTotalAmount
            End Get
        End Property

        Private _FirstInsertionOrderOrderDate As DateTime = DateTime.MinValue
        Public ReadOnly Property FirstInsertionOrderOrderDate() As Date Implements Core.IPurchaseAnalysis.FirstInsertionOrderOrderDate
            Get
                Return _FirstInsertionOrderOrderDate
            End Get
        End Property

        Private _FirstInsertionOrderAdDate As DateTime = DateTime.MinValue
        Public ReadOnly Property FirstInsertionOrderAdDate() As Date Implements Core.IPurchaseAnalysis.FirstInsertionOrderAdDate
            Get
                Return _FirstInsertionOrderAdDate
            End Get
        End Property

        Private _FirstInsertionOrderAdvertisingMedia As String = String.Empty
        Public ReadOnly Property FirstInsertionOrderAdvertisingMedia() As String Implements Core.IPurchaseAnalysis.FirstInsertionOrderAdvertisingMedia
            Get
                Return _FirstInsertionOrderAdvertisingMedia
            End Get
        End Property

        Private _FirstInsertionOrderProductCode As String = String.Empty
        Public ReadOnly Property FirstInsertionOrderProductCode() As String Implements Core.IPurchaseAnalysis.FirstInsertionOrderProductCode
            Get
                Return _FirstInsertionOrderProductCode
            End Get
        End Property

        Private _FirstInsertionOrderCurrencyCode As String = String.Empty
        Public ReadOnly Property FirstInsertionOrderCurrencyCode() As String Implements Core.IPurchaseAnalysis.FirstInsertionOrderCurrencyCode
            Get
                Return _FirstInsertionOrderCurrencyCode
            End Get
        End Property

        ''' <summary>
        ''' The last-order group follows the same fill rule as the first-order group and is read
        ''' from the columns prefixed LastInsertionOrder.
        ''' </summary>
        Private _LastInsertionOrderBaseTotalAmount As Decimal = Decimal.Zero
        Public ReadOnly Property LastInsertionOrderBaseTotalAmount() As Decimal Implements Core.IPurchaseAnalysis.LastInsertionOrderBaseTotalAmount
            Get
                Return _LastInsertionOrderBaseTotalAmount
            End Get
        End Property

        Private _LastInsertionOrderOrderDate As DateTime = DateTime.MinValue
        Public ReadOnly Property LastInsertionOrderOrderDate() As Date Implements Core.IPurchaseAnalysis.LastInsertionOrderOrderDate
            Get
                Return _LastInsertionOrderOrderDate
            End Get
        End Property

        Private _LastInsertionOrderAdDate As DateTime = DateTime.MinValue
        Public ReadOnly Property LastInsertionOrderAdDate() As Date Implements Core.IPurchaseAnalysis.LastInsertionOrderAdDate
            Get
                Return _LastInsertionOrderAdDate
            End Get
        End Property

        Private _LastInsertionOrderAdvertisingMedia As String = String.Empty
        Public ReadOnly Property LastInsertionOrderAdvertisingMedia() As String Implements Core.IPurchaseAnalysis.LastInsertionOrderAdvertisingMedia
            Get
                Return _LastInsertionOrderAdvertisingMedia
            End Get
        End Property

        Private _LastInsertionOrderProductCode As String = String.Empty
        Public ReadOnly Property LastInsertionOrderProductCode() As String Implements Core.IPurchaseAnalysis.LastInsertionOrderProductCode
            Get
                Return _LastInsertionOrderProductCode
            End Get
        End Property

        Private _LastInsertionOrderCurrencyCode As String = String.Empty
        Public ReadOnly Property LastInsertionOrderCurrencyCode() As String Implements Core.IPurchaseAnalysis.LastInsertionOrderCurrencyCode
            Get
                Return _LastInsertionOrderCurrencyCode
            End Get
        End Property

        ''' <summary>
        ''' The largest-order group is filled the same way from the LargestInsertionOrder columns;
        ''' its amount column is named LargestInsertionOrderBaseTotal, without the Amount suffix.
        ''' </summary>
        Private _LargestInsertionOrderBaseTotalAmount As Decimal = Decimal.Zero
        Public ReadOnly Property LargestInsertionOrderBaseTotalAmount() As Decimal Implements Core.IPurchaseAnalysis.LargestInsertionOrderBaseTotalAmount
            Get
                Return _LargestInsertionOrderBaseTotalAmount
            End Get
        End Property

        Private _LargestInsertionOrderOrderDate As DateTime = DateTime.MinValue
        Public ReadOnly Property LargestInsertionOrderOrderDate() As Date Implements Core.IPurchaseAnalysis.LargestInsertionOrderOrderDate
            Get
                Return _LargestInsertionOrderOrderDate
            End Get
        End Property

        Private _LargestInsertionOrderAdDate As DateTime = DateTime.MinValue
        Public ReadOnly Property LargestInsertionOrderAdDate() As Date Implements Core.IPurchaseAnalysis.LargestInsertionOrderAdDate
            Get
                Return _LargestInsertionOrderAdDate
            End Get
        End Property

        Private _LargestInsertionOrderAdvertisingMedia As String = String.Empty
        Public ReadOnly Property LargestInsertionOrderAdvertisingMedia() As String Implements Core.IPurchaseAnalysis.LargestInsertionOrderAdvertisingMedia
            Get
                Return _LargestInsertionOrderAdvertisingMedia
            End Get
        End Property

        Private _LargestInsertionOrderProductCode As String = String.Empty
        Public ReadOnly Property LargestInsertionOrderProductCode() As String Implements Core.IPurchaseAnalysis.LargestInsertionOrderProductCode
            Get
                Return _LargestInsertionOrderProductCode
            End Get
        End Property

        Private _LargestInsertionOrderCurrencyCode As String = String.Empty
        Public ReadOnly Property LargestInsertionOrderCurrencyCode() As String Implements Core.IPurchaseAnalysis.LargestInsertionOrderCurrencyCode
            Get
                Return _LargestInsertionOrderCurrencyCode
            End Get
        End Property

        ''' <summary>
        ''' Year-to-date figures are stored exactly as the procedure returns them; this class adds,
        ''' checks or recomputes nothing between them.
        ''' </summary>
        Private _YearToDateSubtotalInsertionPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property YearToDateSubtotalInsertionPurchases() As Decimal Implements Core.IPurchaseAnalysis.YearToDateSubtotalInsertionPurchases
            Get
                Return _YearToDateSubtotalInsertionPurchases
            End Get
        End Property

        Private _YearToDateSubtotalSurchargeFees As Decimal = Decimal.Zero
        Public ReadOnly Property YearToDateSubtotalSurchargeFees() As Decimal Implements Core.IPurchaseAnalysis.YearToDateSubtotalSurchargeFees
            Get
                Return _YearToDateSubtotalSurchargeFees
            End Get
        End Property

        Private _YearToDateTotalAdvertisingPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property YearToDateTotalAdvertisingPurchases() As Decimal Implements Core.IPurchaseAnalysis.YearToDateTotalAdvertisingPurchases
            Get
                Return _YearToDateTotalAdvertisingPurchases
            End Get
        End Property

        ''' <summary>
        ''' Order counts are Integer fields, so FillProperties fills them through the Integer
        ''' overload of AssignPropertyValue rather than the Decimal one.
        ''' </summary>
        Private _YearToDateTotalNumberOfInsertionOrder As Integer = 0
        Public ReadOnly Property YearToDateTotalNumberOfInsertionOrder() As Integer Implements Core.IPurchaseAnalysis.YearToDateTotalNumberOfInsertionOrder
            Get
                Return _YearToDateTotalNumberOfInsertionOrder
            End Get
        End Property

        Private _YearToDateTotalEarnedPages As Decimal = Decimal.Zero
        Public ReadOnly Property YearToDateTotalEarnedPages() As Decimal Implements Core.IPurchaseAnalysis.YearToDateTotalEarnedPages
            Get
                Return _YearToDateTotalEarnedPages
            End Get
        End Property

        ''' <summary>
        ''' Lifetime figures mirror the year-to-date group, column for column, and keep zero
        ''' defaults when no single row is returned.
        ''' </summary>
        Private _LifetimeSubtotalInsertionPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property LifetimeSubtotalInsertionPurchases() As Decimal Implements Core.IPurchaseAnalysis.LifetimeSubtotalInsertionPurchases
            Get
                Return _LifetimeSubtotalInsertionPurchases
            End Get
        End Property

        Private _LifetimeSubtotalSurchargeFees As Decimal = Decimal.Zero
        Public ReadOnly Property LifetimeSubtotalSurchargeFees() As Decimal Implements Core.IPurchaseAnalysis.LifetimeSubtotalSurchargeFees
            Get
                Return _LifetimeSubtotalSurchargeFees
            End Get
        End Property

        Private _LifetimeTotalAdvertisingPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property LifetimeTotalAdvertisingPurchases() As Decimal Implements Core.IPurchaseAnalysis.LifetimeTotalAdvertisingPurchases
            Get
                Return _LifetimeTotalAdvertisingPurchases
            End Get
        End Property

        Private _LifetimeTotalNumberOfInsertionOrder As Integer = 0
        Public ReadOnly Property LifetimeTotalNumberOfInsertionOrder() As Integer Implements Core.IPurchaseAnalysis.LifetimeTotalNumberOfInsertionOrder
            Get
                Return _LifetimeTotalNumberOfInsertionOrder
            End Get
        End Property

        Private _LifetimeTotalEarnedPages As Decimal = Decimal.Zero
        Public ReadOnly Property LifetimeTotalEarnedPages() As Decimal Implements Core.IPurchaseAnalysis.LifetimeTotalEarnedPages
            Get
                Return _LifetimeTotalEarnedPages
            End Get
        End Property

        ''' <summary>
        ''' The per-category totals are independent columns of the same result row; nothing here
        ''' checks that they add up to any of the overall totals.
        ''' </summary>
        Private _TotalPrintDisplayAdPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property TotalPrintDisplayAdPurchases() As Decimal Implements Core.IPurchaseAnalysis.TotalPrintDisplayAdPurchases
            Get
                Return _TotalPrintDisplayAdPurchases
            End Get
        End Property

        Private _TotalClassifiedAdPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property TotalClassifiedAdPurchases() As Decimal Implements Core.IPurchaseAnalysis.TotalClassifiedAdPurchases
            Get
                Return _TotalClassifiedAdPurchases
            End Get
        End Property

        Private _TotalWebAdPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property TotalWebAdPurchases() As Decimal Implements Core.IPurchaseAnalysis.TotalWebAdPurchases
            Get
                Return _TotalWebAdPurchases
            End Get
        End Property

        Private _TotalSponsorshipPurchases As Decimal = Decimal.Zero
        Public ReadOnly Property TotalSponsorshipPurchases() As Decimal Implements Core.IPurchaseAnalysis.TotalSponsorshipPurchases
            Get
                Return _TotalSponsorshipPurchases
            End Get
        End Property

        ' Private Key Fields for Class
        Private _MasterCustomerID As String = String.Empty
        ''' <summary>
        ''' Each constructor sets only the keys its lookup needs. The rest keep these defaults and
        ''' are not sent, because FillProperties adds parameters only for the branch that matches
        ''' the type word.
        ''' </summary>
        Private _SubCustomerID As Integer = 0
        Private _ContractID As Long = 0
        Private _MediaCode As String = String.Empty
        Private _CycleBeginDate As DateTime = DateTime.MinValue
        Private _CycleEndDate As DateTime = DateTime.MinValue
        Private _IssueDate As DateTime = DateTime.MinValue
        Private _SupplementSeq As Long = 0

        ''' <summary>
        ''' Customer-based lookup, where Type decides which role the customer plays. FillProperties
        ''' recognises "CUS" (advertiser parameters) and "AGN" (agency parameters) regardless of
        ''' case, e.g. New("X", 0, "agn") sends AgencyMasterCustomerId = "X" and AgencySubCustomerId
        ''' = 0. An unrecognised word adds no parameters, but the procedure still runs. Type must
        ''' not be Nothing, since FillProperties calls ToUpper on it.
        ''' </summary>
        Public Sub New(ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer, ByVal Type As String)
            _MasterCustomerID = MasterCustomerID
            _SubCustomerID = SubCustomerID
            ' FillProperties must come after the key fields are assigned, because it reads them to
            ' build the parameters.
            FillProperties(Type)
        End Sub

        ''' <summary>
        ''' Contract lookup; ContractId is the only parameter sent.
        ''' </summary>
        Public Sub New(ByVal ContractID As Long)
            _ContractID = ContractID
            FillProperties("CONTRACT")
        End Sub

        ''' <summary>
        ''' Lookup for media that are neither issue-based nor term-based; MediaCode is the only
        ''' parameter sent.
        ''' </summary>
        Public Sub New(ByVal MediaCode As String)
            _MediaCode = MediaCode
            FillProperties("NONISSUEANDTERMBASEDMEDIA")
        End Sub

        ''' <summary>
        ''' Issue-based media. This overload differs from the term-based one only in its third
        ''' parameter: a Long selects this constructor and a DateTime selects the term-based one.
        ''' </summary>
        Public Sub New(ByVal MediaCode As String, ByVal IssueDate As DateTime, ByVal SupplementSeq As Long)
            _MediaCode = MediaCode
            _IssueDate = IssueDate
            _SupplementSeq = SupplementSeq
            FillProperties("ISSUEBASEDMEDIA")
        End Sub

        ''' <summary>
        ''' Term-based media, keyed by the code plus the cycle's begin and end dates. Nothing here
        ''' checks that CycleBeginDate precedes CycleEndDate; both are passed through unchanged.
        ''' </summary>
        Public Sub New(ByVal MediaCode As String, ByVal CycleBeginDate As DateTime, ByVal CycleEndDate As DateTime)
            _MediaCode = MediaCode
            _CycleBeginDate = CycleBeginDate
            _CycleEndDate = CycleEndDate
            FillProperties("TERMBASEDMEDIA")
        End Sub

#Region "IPurchaseAnalysis Properties"
        ''' <summary>
        ''' The setter is write-once. After _Container holds a list, later assignments, including
        ''' Nothing, are silently ignored, so an instance cannot be moved to another list. Assigning
        ''' Nothing while it is still empty leaves it empty, and a later real assignment still
        ''' succeeds.
        ''' </summary>
        Public Property Container() As Core.IPurchaseAnalysisList Implements Core.IPurchaseAnalysis.Container
            Get
                Return _Container
            End Get
            Set(value As Core.IPurchaseAnalysisList)
                If (_Container Is Nothing) Then
                    _Container = value
                End If
            End Set
        End Property
        Private _Container As Core.IPurchaseAnalysisList
#End Region

#Region "INotifyPropertyChanged"
        ''' <summary>
        ''' Declared for INotifyPropertyChanged so binding sources can subscribe; within this class
        ''' it is raised only through NotifyPropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged with the given name, and does nothing when there are no
        ''' subscribers. The bare Throw in the Catch keeps the original stack trace, so an exception
        ''' from a subscriber reaches the caller unchanged.
        ''' </summary>
        Public Sub NotifyPropertyChanged(ByVal propertyName As String) Implements Core.IPurchaseAnalysis.NotifyPropertyChanged
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Runs the purchase-analysis procedure for one lookup kind and loads its single result row
        ''' into the backing fields. It is called only from the constructors, so the fields are
        ''' written at most once per instance.
        ''' </summary>
        Private Sub FillProperties(ByVal AnalysisType As String)

            Dim DT As DataTable = Nothing

            ' The request is created before the type word is examined, so every path ends in
            ' exactly one execution, including a word that matches no branch.
            Dim spr As New CALNENIX.SqlObjects.StoredProcedureRequest("usp_CalculatePurchaseAnalysis")
            ' Every comparison upper-cases AnalysisType first, so "contract", "Contract" and
            ' "CONTRACT" all take this branch. The words the constructors pass are already
            ' upper-case.
            If (StringsEqual(AnalysisType.ToUpper, "CONTRACT")) Then
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ContractId", _ContractID, System.Data.ParameterDirection.Input))
            ElseIf StringsEqual(AnalysisType.ToUpper, "CUS") Then
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("AdvertiserMasterCustomerId", _MasterCustomerID, System.Data.ParameterDirection.Input))
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("AdvertiserSubCustomerId", _SubCustomerID, System.Data.ParameterDirection.Input))
            ElseIf StringsEqual(AnalysisType.ToUpper, "AGN") Then
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("AgencyMasterCustomerId", _MasterCustomerID, System.Data.ParameterDirection.Input))
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("AgencySubCustomerId", _SubCustomerID, System.Data.ParameterDirection.Input))
            ElseIf StringsEqual(AnalysisType.ToUpper, "NONISSUEANDTERMBASEDMEDIA") Then
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("MediaCode", _MediaCode, System.Data.ParameterDirection.Input))
            ElseIf StringsEqual(AnalysisType.ToUpper, "ISSUEBASEDMEDIA") Then
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("MediaCode", _MediaCode, System.Data.ParameterDirection.Input))
                ' IssueDate and SupplementSeq are sent as stored; only the issue-based constructor
                ' gives them values other than DateTime.MinValue and 0.
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("IssueDate", _IssueDate, System.Data.ParameterDirection.Input))
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("SupplementSeq", _SupplementSeq, System.Data.ParameterDirection.Input))
            ElseIf StringsEqual(AnalysisType.ToUpper, "TERMBASEDMEDIA") Then
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("MediaCode", _MediaCode, System.Data.ParameterDirection.Input))
                ' The cycle dates go to the procedure as a pair, and both come from the term-based
                ' constructor.
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("CycleBeginDate", _CycleBeginDate, System.Data.ParameterDirection.Input))
                spr.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("CycleEndDate", _CycleEndDate, System.Data.ParameterDirection.Input))
            End If
            ' spr was assigned a new request above and is not reassigned, so this block runs on
            ' every call.
            If Not spr Is Nothing Then

                Dim qr As New SqlObjects.QueryRequest(spr, Nothing)
                ' App.Execute returns a result whose DataSet is inspected next. Only the first
                ' table is used, and a missing DataSet or one with no tables leaves DT as Nothing.
                Dim qRes As CALNENIX.SqlObjects.IQueryResult = CALNENIX.[Global].App.Execute(qr)


                If Not qRes.DataSet Is Nothing AndAlso qRes.DataSet.Tables.Count > 0 Then
                    DT = qRes.DataSet.Tables(0)
                End If
            End If

            ' Fields are filled only when exactly one row comes back. Zero rows or two or more
            ' rows leave every field at its default. For example, a contract with no matching data
            ' yields 0 amounts, DateTime.MinValue dates and empty strings rather than an error.
            If Not DT Is Nothing AndAlso DT.Rows.Count = 1 Then
                Dim DR As DataRow = DT.Rows(0)

                ' Each call picks the AssignPropertyValue overload by the type of the ByRef field,
                ' so changing a field's type also changes its DBNull default and its conversion.
                ' The first argument is the procedure's column name, not the property name; here
                ' it lacks the Amount suffix.
                AssignPropertyValue("FirstInsertionOrderBaseTotal", _FirstInsertionOrderBaseTotalAmount, DT)
                AssignPropertyValue("FirstInsertionOrderOrderDate", _FirstInsertionOrderOrderDate, DT)
                AssignPropertyValue("FirstInsertionOrderAdDate", _FirstInsertionOrderAdDate, DT)
                AssignPropertyValue("FirstInsertionOrderAdvertisingMedia", _FirstInsertionOrderAdvertisingMedia, DT)
                AssignPropertyValue("FirstInsertionOrderProductCode", _FirstInsertionOrderProductCode, DT)
                AssignPropertyValue("FirstInsertionOrderCurrencyCode", _FirstInsertionOrderCurrencyCode, DT)

                AssignPropertyValue("LastInsertionOrderBaseTotal", _LastInsertionOrderBaseTotalAmount, DT)
                AssignPropertyValue("LastInsertionOrderOrderDate", _LastInsertionOrderOrderDate, DT)
                AssignPropertyValue("LastInsertionOrderAdDate", _LastInsertionOrderAdDate, DT)
                AssignPropertyValue("LastInsertionOrderAdvertisingMedia", _LastInsertionOrderAdvertisingMedia, DT)
                AssignPropertyValue("LastInsertionOrderProductCode", _LastInsertionOrderProductCode, DT)
                AssignPropertyValue("LastInsertionOrderCurrencyCode", _LastInsertionOrderCurrencyCode, DT)

                AssignPropertyValue("LargestInsertionOrderBaseTotal", _LargestInsertionOrderBaseTotalAmount, DT)
                AssignPropertyValue("LargestInsertionOrderOrderDate", _LargestInsertionOrderOrderDate, DT)
                AssignPropertyValue("LargestInsertionOrderAdDate", _LargestInsertionOrderAdDate, DT)
                AssignPropertyValue("LargestInsertionOrderAdvertisingMedia", _LargestInsertionOrderAdvertisingMedia, DT)
                AssignPropertyValue("LargestInsertionOrderProductCode", _LargestInsertionOrderProductCode, DT)
                AssignPropertyValue("LargestInsertionOrderCurrencyCode", _LargestInsertionOrderCurrencyCode, DT)

                AssignPropertyValue("YearToDateSubtotalInsertionPurchases", _YearToDateSubtotalInsertionPurchases, DT)
                AssignPropertyValue("YearToDateSubtotalSurchargeFees", _YearToDateSubtotalSurchargeFees, DT)
                AssignPropertyValue("YearToDateTotalAdvertisingPurchases", _YearToDateTotalAdvertisingPurchases, DT)
                ' The column name is plural (Orders) while the field name is singular; the lookup
                ' uses the column name exactly as written.
                AssignPropertyValue("YearToDateTotalNumberOfInsertionOrders", _YearToDateTotalNumberOfInsertionOrder, DT)
                AssignPropertyValue("YearToDateTotalEarnedPages", _YearToDateTotalEarnedPages, DT)

                AssignPropertyValue("LifetimeSubtotalInsertionPurchases", _LifetimeSubtotalInsertionPurchases, DT)
                AssignPropertyValue("LifetimeSubtotalSurchargeFees", _LifetimeSubtotalSurchargeFees, DT)
                AssignPropertyValue("LifetimeTotalAdvertisingPurchases", _LifetimeTotalAdvertisingPurchases, DT)
                AssignPropertyValue("LifetimeTotalNumberOfInsertionOrders", _LifetimeTotalNumberOfInsertionOrder, DT)
                AssignPropertyValue("LifetimeTotalEarnedPages", _LifetimeTotalEarnedPages, DT)

                AssignPropertyValue("TotalPrintDisplayAdPurchases", _TotalPrintDisplayAdPurchases, DT)
                AssignPropertyValue("TotalClassifiedAdPurchases", _TotalClassifiedAdPurchases, DT)
                AssignPropertyValue("TotalWebAdPurchases", _TotalWebAdPurchases, DT)
                ' The column name is spelled TotalSponsershipPurchases while the field is
                ' _TotalSponsorshipPurchases. The string must match the result set's column, so
                ' changing either side breaks this lookup.
                AssignPropertyValue("TotalSponsershipPurchases", _TotalSponsorshipPurchases, DT)

                DR = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Reads the named column of the first row. DBNull becomes Decimal.Zero, and any other
        ''' value is converted implicitly to Decimal, so a value that cannot be converted throws
        ''' InvalidCastException. A name absent from the table throws ArgumentException, which ends
        ''' the constructor. Every column name used in FillProperties must therefore exist in the
        ''' result set.
        ''' </summary>
        Private Sub AssignPropertyValue(ByVal ColName As String, ByRef var As Decimal, ByVal DT As DataTable)
            If IsDBNull(DT.Rows(0).Item(ColName)) Then
                var = Decimal.Zero
            Else
                var = DT.Rows(0).Item(ColName)
            End If
        End Sub

        ''' <summary>
        ''' DBNull becomes 0. A non-null value is converted to Integer by Visual Basic's implicit
        ''' conversion, which rounds half to even (2.5 becomes 2, 3.5 becomes 4) and throws
        ''' OverflowException outside the Integer range.
        ''' </summary>
        Private Sub AssignPropertyValue(ByVal ColName As String, ByRef var As Integer, ByVal DT As DataTable)
            If IsDBNull(DT.Rows(0).Item(ColName)) Then
                var = 0
            Else
                var = DT.Rows(0).Item(ColName)
            End If
        End Sub

        ''' <summary>
        ''' DBNull becomes an empty string, which matches the field's starting value. Other values
        ''' are converted to their string form, so a numeric column value 42 would arrive as "42".
        ''' </summary>
        Private Sub AssignPropertyValue(ByVal ColName As String, ByRef var As String, ByVal DT As DataTable)
            If IsDBNull(DT.Rows(0).Item(ColName)) Then
                var = ""
            Else
                var = DT.Rows(0).Item(ColName)
            End If
        End Sub

        ''' <summary>
        ''' DBNull becomes DateTime.MinValue, the same value the date fields start with. A caller
        ''' therefore cannot tell a null date in the row from a lookup that filled nothing.
        ''' </summary>
        Private Sub AssignPropertyValue(ByVal ColName As String, ByRef var As DateTime, ByVal DT As DataTable)
            If IsDBNull(DT.Rows(0).Item(ColName)) Then
                var = DateTime.MinValue
            Else
                var = DT.Rows(0).Item(ColName)
            End If
        End Sub

#End Region
    End Class

End Namespace
