' Holds the receipt-level data behind an order cancellation or return, and works out which rate
' structures a bill/ship customer pair qualifies for. ReceiptOrderDetail is mostly plain storage,
' with one side effect: assigning ActualRefundAmount forwards the new amount either to the return
' object or to the cancellation object. The constructor argument fixes which of the two is used.
' OrderDefaultStructure builds a query against a table-valued function and returns the distinct
' rate structure names in sort order. It also records the top-ranked rate structure and the
' qualification mode as read-only state.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports System.Text
Namespace OrderInfo

    ''' <summary>
    ''' Receipt row for an order line under cancellation or return. Callers must set OrderReturn in
    ''' return mode or CurrentCancellationObject in cancellation mode before assigning
    ''' ActualRefundAmount. Otherwise the forwarding call in that setter fails with a
    ''' NullReferenceException while the recompute flag is on.
    ''' </summary>
    <Global.System.Serializable(), Global.System.ComponentModel.Bindable(True), Global.System.ComponentModel.ListBindable(True), Global.System.ComponentModel.ToolboxItem(False)> Public Class ReceiptOrderDetail
        Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail, Global.System.ComponentModel.INotifyPropertyChanged

#Region "Constructors"

        ''' <summary>
        ''' Any nonzero argument selects return mode and zero selects cancellation mode. For
        ''' example, New ReceiptOrderDetail(1) forwards refund changes to OrderReturn, and New
        ''' ReceiptOrderDetail(0) forwards them to CurrentCancellationObject. The mode cannot change
        ''' afterwards.
        ''' </summary>
        Sub New(IsReturnMode As Integer)
            Me._IsReturnMode = (IsReturnMode <> 0)
        End Sub

        ''' <summary>
        ''' Being private, this constructor stops outside code from creating an instance without
        ''' choosing a mode; an instance made here keeps _IsReturnMode at False.
        ''' </summary>
        Private Sub New()
        End Sub

#End Region


#Region "Public Members"
        ''' <summary>
        ''' These fields back the interface properties. None of the setters in this class raises
        ''' PropertyChanged, so bound views are not notified when these values change.
        ''' </summary>
        Private _ReceiptNo As Long
        Private _OrderNumber As String
        Private _OrderLineNumber As Integer
        Private _InvoiceNumber As String
        Private _InvoiceDate As Date
        Private _BillMasterCustomerID As String
        Private _BillSubCustomerID As Integer
        Private _ShipMasterCustomerID As String
        Private _ShipSubCustomerID As Integer
        Private _CurrencyCode As String
        Private _ActualAmountAvailable As Decimal
        Private _ActualRefundAmount As Decimal
        Private _OrderCurrencyCode As String
        Private _OrderExchangeRate As Decimal
        Private _OrderExchangeRateDate As Date
        Private _ProductID As Long
        Private _Subsystem As String
        Private _ProductTypeCode As String
        Private _LineStatusCode As String
        Private _OrderDescription As String
        Public Overridable Property ReceiptNo As Long Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.ReceiptNo
            Get
                Return _ReceiptNo
            End Get
            Set(value As Long)
                _ReceiptNo = value
            End Set
        End Property

        Public Overridable Property OrderNumber As String Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.OrderNumber
            Get
                Return _OrderNumber
            End Get
            Set(value As String)
                _OrderNumber = value
            End Set
        End Property

        Public Overridable Property OrderLineNumber As Integer Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.OrderLineNumber
            Get
                Return _OrderLineNumber
            End Get
            Set(value As Integer)
                _OrderLineNumber = value
            End Set
        End Property

        Public Overridable Property BillMasterCustomerID As String Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.BillMasterCustomerID
            Get
                Return _BillMasterCustomerID
            End Get
            Set(value As String)
                _BillMasterCustomerID = value
            End Set
        End Property

        Public Overridable Property BillSubCustomerID As Integer Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.BillSubCustomerID
            Get
                Return _BillSubCustomerID
            End Get
            Set(value As Integer)
                _BillSubCustomerID = value
            End Set
        End Property

        Public Overridable Property ShipMasterCustomerID As String Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.ShipMasterCustomerID
            Get
                Return _ShipMasterCustomerID
            End Get
            Set(value As String)
                _ShipMasterCustomerID = value
            End Set
        End Property

        Public Overridable Property ShipSubCustomerID As Integer Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.ShipSubCustomerID
            Get
                Return _ShipSubCustomerID
            End Get
            Set(value As Integer)
                _ShipSubCustomerID = value
            End Set
        End Property

        Public Overridable Property InvoiceNumber As String Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.InvoiceNumber
            Get
                Return _InvoiceNumber
            End Get
            Set(value As String)
                If value Is Global.System.DBNull.Value Then
                    _InvoiceNumber = [String].Empty
                Else
                    _InvoiceNumber = value
                End If
            End Set
        End Property

        Public Overridable Property InvoiceDate As Date Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.InvoiceDate
            Get
                Return _InvoiceDate
            End Get
            Set(value As Date)
                _InvoiceDate = value
            End Set
        End Property

        Public Overridable Property CurrencyCode As String Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.CurrencyCode
            Get
                Return _CurrencyCode
            End Get
            Set(value As String)
                _CurrencyCode = value
            End Set
        End Property

        Public Overridable Property ActualAmountAvailable As Decimal Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.ActualAmountAvailable
            Get
                Return _ActualAmountAvailable
            End Get
            Set(value As Decimal)
                _ActualAmountAvailable = value
            End Set
        End Property

        ''' <summary>
        ''' Only this property's setter does more than store its value; reading it returns the
        ''' stored field unchanged.
        ''' </summary>
        Public Overridable Property ActualRefundAmount As Decimal Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.ActualRefundAmount
            Get
                Return _ActualRefundAmount
            End Get
            Set(value As Decimal)
                ' The field is assigned before forwarding, so the collaborator receives the same
                ' value that the getter now returns, even if it reads the property back.
                _ActualRefundAmount = value
                ' Turning IsRecomputeRefundAmount off lets a caller load amounts, for example from
                ' stored data, without pushing each one back into the return or cancellation
                ' calculations.
                If IsRecomputeRefundAmount = True Then
                    If _IsReturnMode Then
                        ' Do this check only for returns, for cancels, line will decide on updating the amounts. 
                        OrderReturn.UpdateRefundAmount(ReceiptNo, _ActualRefundAmount, False)
                    Else
                        ' In cancellation mode the order line number is passed along with the
                        ' receipt number, so the update is scoped to one line's receipt rather
                        ' than to the receipt alone.
                        CurrentCancellationObject.Cancellation.UpdateRefundAmountForLines(OrderLineNumber, ReceiptNo, _ActualRefundAmount, "")
                    End If

                End If
            End Set

        End Property

        Public Overridable Property OrderCurrencyCode As String Implements ICancellationOrderReceiptDetail.OrderCurrencyCode
            Get
                Return _OrderCurrencyCode
            End Get
            Set(Value As String)
                _OrderCurrencyCode = Value
            End Set
        End Property

        Public Overridable Property OrderExchangeRate As Decimal Implements ICancellationOrderReceiptDetail.OrderExchangeRate
            Get
                Return _OrderExchangeRate
            End Get
            Set(value As Decimal)
                _OrderExchangeRate = value
            End Set
        End Property

        Public Overridable Property OrderExchangeRateDate As Date Implements ICancellationOrderReceiptDetail.OrderExchangeRateDate
            Get
                Return _OrderExchangeRateDate
            End Get
            Set(value As Date)
                _OrderExchangeRateDate = value
            End Set
        End Property

        Public Overridable Property ProductID As Long Implements ICancellationOrderReceiptDetail.ProductID
            Get
                Return _ProductID
            End Get
            Set(value As Long)
                _ProductID = value
            End Set
        End Property

        Public Overridable Property ProductTypeCode As String Implements ICancellationOrderReceiptDetail.ProductTypeCode
            Get
                Return _ProductTypeCode
            End Get
            Set(value As String)
                _ProductTypeCode = value
            End Set
        End Property

        Public Overridable Property Subsystem As String Implements ICancellationOrderReceiptDetail.Subsystem
            Get
                Return _Subsystem
            End Get
            Set(value As String)
                _Subsystem = value
            End Set
        End Property

        Public Overridable Property LineStatusCode As String Implements ICancellationOrderReceiptDetail.LineStatusCode
            Get
                Return _LineStatusCode
            End Get
            Set(value As String)
                _LineStatusCode = value
            End Set
        End Property

        Public Overridable Property OrderDescription As String Implements CALNENIX.API.Core.ICancellationOrderReceiptDetail.OrderDescription
            Get
                Return _OrderDescription
            End Get
            Set(value As String)
                _OrderDescription = value
            End Set
        End Property


        ''' <summary>
        ''' Target of refund updates when the instance was constructed in cancellation mode; it is
        ''' not used in return mode.
        ''' </summary>
        Private _CurrentCancellationObject As ICancellationDetail
        Public Overridable Property CurrentCancellationObject As ICancellationDetail Implements ICancellationOrderReceiptDetail.CurrentCancellationObject
            Get
                Return _CurrentCancellationObject
            End Get
            Set(Value As ICancellationDetail)
                _CurrentCancellationObject = Value
            End Set
        End Property

        ''' <summary>
        ''' Starts True, so every ActualRefundAmount assignment is forwarded until a caller switches
        ''' the flag off.
        ''' </summary>
        Private _IsRecomputeRefundAmount As Boolean = True
        Public Overridable Property IsRecomputeRefundAmount As Boolean Implements ICancellationOrderReceiptDetail.IsRecomputeRefundAmount
            Get
                Return _IsRecomputeRefundAmount
            End Get
            Set(Value As Boolean)
                _IsRecomputeRefundAmount = Value
            End Set
        End Property

#End Region

#Region "Return Members"


        ''' <summary>
        ''' Target of refund updates when the instance was constructed in return mode.
        ''' </summary>
        Private _OrderReturn As IReturn

        ''' <summary>
        ''' Set only by the public constructor, and read only by the ActualRefundAmount setter to
        ''' choose the collaborator.
        ''' </summary>
        Private _IsReturnMode As Boolean
        Public Overridable Property OrderReturn As IReturn Implements ICancellationOrderReceiptDetail.OrderReturn
            Get
                Return _OrderReturn
            End Get
            Set(value As IReturn)
                _OrderReturn = value
            End Set
        End Property
#End Region


        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged for the given name. The Try/Catch rethrows the same exception, so
        ''' a handler's exception reaches the caller exactly as it would without the block. No
        ''' member of this class calls this method.
        ''' </summary>
        Public Sub NotifyPropertyChanged(ByVal propertyName As String)

            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try

        End Sub


    End Class

    ''' <summary>
    ''' RateStructure and CustomerQualificationMode are filled only by the full
    ''' GetRateStructuresForCustomer overload. When the query returns no rows, they keep whatever
    ''' values they held before.
    ''' </summary>
    <Global.System.Serializable()>
    Public Class OrderDefaultStructure
        Inherits CALNENIX.API.Core.BusinessObject

#Region "Private Members"


        Private _RateStructure As String
        Private _CustomerQualificationMode As String
#End Region

#Region "Public Properties"
        Public ReadOnly Property RateStructure As String
            Get
                Return Me._RateStructure
            End Get
        End Property
        Public ReadOnly Property CustomerQualificationMode As String
            Get
                Return Me._CustomerQualificationMode
            End Get
        End Property

#End Region

#Region "Public Functions"
        ''' <summary>
        ''' The overloads form a chain in which each shorter form supplies defaults to the next.
        ''' This one uses the server's current date as the effective date.
        ''' </summary>
        Public Function GetRateStructuresForCustomer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ShipMastCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal BillMastCustomerId As String, ByVal BillSubCustomerId As Integer) As ArrayList
            Return Me.GetRateStructuresForCustomer(OrgId, OrgUnitId, ShipMastCustomerId, ShipSubCustomerId, BillMastCustomerId, BillSubCustomerId, [Global].ServerDateTime.Date)
        End Function
        ''' <summary>
        ''' Passes Nothing for the current rate structure and both member product arguments. Without
        ''' a member product code, the current-structure override in the full overload can never
        ''' apply.
        ''' </summary>
        Public Function GetRateStructuresForCustomer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ShipMastCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal BillMastCustomerId As String, ByVal BillSubCustomerId As Integer, ByVal EffectiveDate As Date) As ArrayList
            Return Me.GetRateStructuresForCustomer(OrgId, OrgUnitId, ShipMastCustomerId, ShipSubCustomerId, BillMastCustomerId, BillSubCustomerId, EffectiveDate, Nothing, Nothing, Nothing)
        End Function
        Public Function GetRateStructuresForCustomer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ShipMastCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal BillMastCustomerId As String, ByVal BillSubCustomerId As Integer, ByVal EffectiveDate As Date, ByVal CurrentRateStrucure As String) As ArrayList
            Return Me.GetRateStructuresForCustomer(OrgId, OrgUnitId, ShipMastCustomerId, ShipSubCustomerId, BillMastCustomerId, BillSubCustomerId, EffectiveDate, CurrentRateStrucure, Nothing, Nothing)
        End Function
        Public Function GetRateStructuresForCustomer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ShipMastCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal BillMastCustomerId As String, ByVal BillSubCustomerId As Integer, ByVal EffectiveDate As Date, ByVal CurrentRateStrucure As String, ByVal MemberParentProduct As String) As ArrayList
            Return Me.GetRateStructuresForCustomer(OrgId, OrgUnitId, ShipMastCustomerId, ShipSubCustomerId, BillMastCustomerId, BillSubCustomerId, EffectiveDate, CurrentRateStrucure, MemberParentProduct, Nothing)
        End Function
        ''' <summary>
        ''' Builds the query text by concatenation and doubles every single quote in the string
        ''' arguments, so O'Neil becomes O''Neil inside the quoted literal. The integer sub-customer
        ''' IDs are appended without quotes. Returns the rate structure names in SORT_ORDER order
        ''' and updates RateStructure and CustomerQualificationMode as side effects.
        ''' </summary>
        Public Function GetRateStructuresForCustomer(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ShipMastCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal BillMastCustomerId As String, ByVal BillSubCustomerId As Integer, ByVal EffectiveDate As Date, ByVal CurrentRateStrucure As String, ByVal MemberParentProduct As String, ByVal MemberProductCode As String) As ArrayList
            Dim ds As DataSet = Nothing
            Dim requestSet As RequestSet
            Dim request As SimpleRequest
            Dim retval As ArrayList
            Dim qryString As New System.Text.StringBuilder
            Dim previousRS As String
            Dim tempSortOrder As Integer
            retval = New ArrayList
            qryString.Append("SELECT * FROM DBO.[udf_GetQualifiedRateStructures] ('")
            qryString.Append(Replace(OrgId, "'", "''"))
            qryString.Append("','")
            qryString.Append(Replace(OrgUnitId, "'", "''"))
            qryString.Append("','")
            qryString.Append(Replace(BillMastCustomerId, "'", "''"))
            qryString.Append("',")
            qryString.Append(BillSubCustomerId)
            qryString.Append(",'")
            qryString.Append(Replace(ShipMastCustomerId, "'", "''"))
            qryString.Append("',")
            qryString.Append(ShipSubCustomerId)
            qryString.Append(",'")
            ' Date.MinValue, the default for an unset Date, is treated as "no date given", and the
            ' server date is used instead.
            If EffectiveDate = Date.MinValue Then
                qryString.Append(Common.Functions.InvariantDateFormat([Global].ServerDateTime.Date))
            Else
                qryString.Append(Common.Functions.InvariantDateFormat(EffectiveDate))
            End If

            qryString.Append("','")
            ' A null or empty member parent product writes the text NULL between the surrounding
            ' quotes, so the function receives the string 'NULL' rather than a SQL NULL. The same
            ' applies to the member product code below.
            If String.IsNullOrEmpty(MemberParentProduct) Then
                qryString.Append("NULL")
            Else
                qryString.Append(Replace(MemberParentProduct, "'", "''"))
            End If
            qryString.Append("','")
            If String.IsNullOrEmpty(MemberProductCode) Then
                qryString.Append("NULL")
            Else
                qryString.Append(Replace(MemberProductCode, "'", "''"))
            End If

            ' The ORDER BY clause makes the first row the best-ranked one, which the default
            ' selection below relies on. It also determines which duplicate names end up adjacent
            ' for the collapse in the loop.
            qryString.Append("' ) ORDER BY SORT_ORDER")
            requestSet = New RequestSet
            ' The request is flagged as a user-defined-function request before being added to the
            ' set; the dataset's first table holds the function's rows.
            request = New SimpleRequest("QRS", qryString.ToString, Nothing)
            request.IsUdfRequest = True
            requestSet.Add(request)
            ds = [Global].GetDataSet(requestSet)
            ' With zero rows the method returns an empty list and leaves both properties
            ' untouched.
            If ds.Tables(0).Rows.Count > 0 Then
                previousRS = ""
                For Each row As DataRow In ds.Tables(0).Rows
                    ' Only consecutive duplicates are collapsed, and the comparison ignores case.
                    ' For example, rows A, a, B, A yield the list A, B, A.
                    If Not String.Equals(row.Item("RATE_STRUCTURE"), previousRS, StringComparison.InvariantCultureIgnoreCase) Then
                        previousRS = row.Item("RATE_STRUCTURE")
                        retval.Add(previousRS)
                    End If
                Next

                ' The top row supplies the default rate structure, its sort order, and the
                ' qualification mode.
                Me._RateStructure = ds.Tables(0).Rows(0).Item("RATE_STRUCTURE")
                tempSortOrder = ds.Tables(0).Rows(0).Item("SORT_ORDER")
                Me._CustomerQualificationMode = ds.Tables(0).Rows(0)("QUALIFICATION_MODE")
                ' When the two best-ranked rows name the same rate structure, the mode is forced
                ' to SHIP, whatever the first row reported.
                If ds.Tables(0).Rows.Count > 1 AndAlso ds.Tables(0).Rows(0)("RATE_STRUCTURE") = ds.Tables(0).Rows(1)("RATE_STRUCTURE") Then
                    'In case top two rows are having same rate structures
                    Me._CustomerQualificationMode = "SHIP"
                End If
                ' The caller's current rate structure is kept instead of the top one only when all
                ' of these hold: the top row's sort order is not 1; a member product code and a
                ' current structure were both given; the current structure differs from the top
                ' one, ignoring case; and the current structure's cached sort order is lower. For
                ' example, with a top sort order of 3 and a current order of 2, the current
                ' structure is kept. A current order of 5 loses to the top row.
                If (tempSortOrder <> 1) AndAlso (Not String.IsNullOrEmpty(MemberProductCode)) AndAlso (Not String.IsNullOrEmpty(CurrentRateStrucure)) AndAlso (Not String.Equals(CurrentRateStrucure, Me._RateStructure, StringComparison.InvariantCultureIgnoreCase)) AndAlso (Me.GetSortOrder(OrgId, OrgUnitId, CurrentRateStrucure) < tempSortOrder) Then
                    Me._RateStructure = CurrentRateStrucure
                End If

            End If
            Return retval
        End Function

        ''' <summary>
        ''' Looks up a rate structure by name in the cached list for the organization and unit, and
        ''' returns its SortOrder. An unknown name gets 99999, so it ranks after any cached
        ''' structure with a lower order and does not displace the top row in the check above unless
        ''' the top row's order exceeds 99999.
        ''' </summary>
        Private Function GetSortOrder(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal RateStructure As String) As Integer
            Dim allRateStructures As IRateStructures
            Dim foundRateStructure As IRateStructure

            allRateStructures = CachedApplicationData.ApplicationDataCache.RateStructures(OrgId, OrgUnitId)
            foundRateStructure = allRateStructures.FindObject("RateStructure", RateStructure)
            If foundRateStructure IsNot Nothing Then
                Return foundRateStructure.SortOrder
            Else
                Return 99999
            End If
        End Function
#End Region


#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Deserialization constructor; it hands the serialized data straight to BusinessObject's
        ''' matching constructor, because this class adds no serialized state of its own handling.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region


    End Class


End Namespace
