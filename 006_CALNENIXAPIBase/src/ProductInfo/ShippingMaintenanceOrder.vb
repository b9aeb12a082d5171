' Represents one order line as a bindable row for shipping maintenance. Loading code fills it
' through the Set methods, and the UI edits only selection, address status, ship date, ship via,
' tracking number and quantity shipped. Lowering QuantityShipped raises a confirmation issue on
' the container's product warehouse. Only a Yes response leads SplitOrderLine to load the order,
' split the matching detail and save it. The ship via choices are copied from a cached code list
' when each row is constructed.
Imports System.ComponentModel

Namespace ProductInfo

    <Serializable(), ToolboxItem(False), Bindable(True), ListBindable(True)> _
    Public Class ShippingMaintenanceOrder
        Implements Core.IShippingMaintenanceOrder

        Private _IsSelected As Boolean
        Private _OrderNumber As String
        Private _LineNumber As Integer
        Private _ProductCode As String
        Private _ParentProductCode As String
        Private _ProductDescription As String
        Private _BinLocation As String
        Private _QuantityOrdered As Decimal
        Private _QuantityShipped As Decimal
        Private _TrackingNumber As String
        ''' <summary>
        ''' Defaults to the date part of the server time at construction, so a new row shows today
        ''' as its ship date until loading code or the user changes it.
        ''' </summary>
        Private _ShipDate As DateTime = App.ServerDateTime.Date
        Private _ShipVia As Core.ICode
        Private _QuantityRequested As Decimal
        Private _AddressStatusCode As String
        Private _Container As Core.IShippingMaintenanceOrders
        ''' <summary>
        ''' Loaded lazily by the first split and then reused, so later splits on this row work
        ''' against the same loaded order rather than fetching it again.
        ''' </summary>
        Private _OrderMasters As API.OrderInfo.IOrderMasters = Nothing

        ''' <summary>
        ''' Container is assigned before FillShipVia runs, and the QuantityShipped setter and
        ''' SplitOrderLine both reach through it, so the container passed here must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal ShippingMaintenanceOrders As Core.IShippingMaintenanceOrders)
            MyBase.New()
            Container = ShippingMaintenanceOrders
            FillShipVia()
        End Sub

        Public Overridable Property Container As Core.IShippingMaintenanceOrders Implements Core.IShippingMaintenanceOrder.Container
            Get
                Return _Container
            End Get
            Set(value As Core.IShippingMaintenanceOrders)
                ' Write-once: a value is accepted only while the field is still Nothing, so after
                ' the constructor sets it, later assignments are silently ignored.
                If IsNothing(_Container) Then
                    _Container = value
                End If
            End Set
        End Property

        Public Property AddressStatusCode As String Implements Core.IShippingMaintenanceOrder.AddressStatusCode
            Get
                Return _AddressStatusCode
            End Get
            Set(value As String)
                _AddressStatusCode = value
            End Set
        End Property

        Public ReadOnly Property BinLocation As String Implements Core.IShippingMaintenanceOrder.BinLocation
            Get
                Return _BinLocation
            End Get
        End Property

        Public Property IsSelected As Boolean Implements Core.IShippingMaintenanceOrder.IsSelected
            Get
                Return _IsSelected
            End Get
            Set(value As Boolean)
                _IsSelected = value
            End Set
        End Property

        Public ReadOnly Property LineNumber As Integer Implements Core.IShippingMaintenanceOrder.LineNumber
            Get
                Return _LineNumber
            End Get
        End Property

        Public ReadOnly Property OrderNumber As String Implements Core.IShippingMaintenanceOrder.OrderNumber
            Get
                Return _OrderNumber
            End Get
        End Property

        Public ReadOnly Property ParentProductCode As String Implements Core.IShippingMaintenanceOrder.ParentProductCode
            Get
                Return _ParentProductCode
            End Get
        End Property

        Public ReadOnly Property ProductCode As String Implements Core.IShippingMaintenanceOrder.ProductCode
            Get
                Return _ProductCode
            End Get
        End Property

        Public ReadOnly Property ProductDescription As String Implements Core.IShippingMaintenanceOrder.ProductDescription
            Get
                Return _ProductDescription
            End Get
        End Property

        Public ReadOnly Property Product As String Implements Core.IShippingMaintenanceOrder.Product
            Get
                ' Joins code and description for display, e.g. code "A100" and description
                ' "Widget" give "A100 / Widget".
                Return _ProductCode + " / " + _ProductDescription
            End Get
        End Property

        Public ReadOnly Property QuantityRequested As Decimal Implements Core.IShippingMaintenanceOrder.QuantityRequested
            Get
                Return _QuantityRequested
            End Get
        End Property

        Public ReadOnly Property QuantityOrdered As Decimal Implements Core.IShippingMaintenanceOrder.QuantityOrdered
            Get
                Return _QuantityOrdered
            End Get
        End Property

        Public Property QuantityShipped As Decimal Implements Core.IShippingMaintenanceOrder.QuantityShipped
            Get
                Return _QuantityShipped
            End Get
            Set(value As Decimal)
                ' Only a decrease to a positive amount is handled, e.g. 10 to 6. Zero, negatives,
                ' the same value or an increase fall through and leave the stored quantity
                ' unchanged.
                If value > 0 AndAlso
                   value < QuantityShipped Then
                    ' The issue is asserted only when its key is absent, so repeated edits reuse
                    ' the pending issue instead of adding a duplicate. The lookup below uses the
                    ' same key.
                    If Not Container.ProductWarehouse.ValidationIssues.Contains(OrderQuantityChangedIssue.GetKey(Container.ProductWarehouse)) Then
                        OrderQuantityChangedIssue.Assert(True, Container.ProductWarehouse)
                    End If
                    Dim issue As Core.Validation.IIssue = Container.ProductWarehouse.ValidationIssues(OrderQuantityChangedIssue.GetKey(Container.ProductWarehouse))
                    ' The new quantity is kept only when the issue was answered Yes and the split
                    ' and save succeeded. Otherwise the old quantity stays.
                    If Not IsNothing(issue) AndAlso issue.Responded AndAlso issue.Response.StandardResponseValue = Core.Validation.StandardResponseEnum.Yes Then
                        ' Convert.ToInt32 rounds a fractional decimal to the nearest integer with
                        ' ties to even, e.g. 2.5 becomes 2, so the split uses a whole quantity.
                        If SplitOrderLine(Convert.ToInt32(value)) Then
                            _QuantityShipped = value
                        End If
                    End If
                    ' Cleared after every handled decrease, whatever the outcome, so the next
                    ' decrease prompts again.
                    OrderQuantityChangedIssue.Assert(False, Container.ProductWarehouse)
                End If
            End Set
        End Property

        Public Property ShipDate As Date Implements Core.IShippingMaintenanceOrder.ShipDate
            Get
                Return _ShipDate
            End Get
            Set(value As Date)
                _ShipDate = value
            End Set
        End Property

        Public Property ShipVia As Core.ICode Implements Core.IShippingMaintenanceOrder.ShipVia
            Get
                Return _ShipVia
            End Get
            Set(value As Core.ICode)
                _ShipVia = value
            End Set
        End Property

        Public Property TrackingNumber As String Implements Core.IShippingMaintenanceOrder.TrackingNumber
            Get
                Return _TrackingNumber
            End Get
            Set(value As String)
                _TrackingNumber = value
            End Set
        End Property

        Private Sub FillShipVia()
            ' The list comes from the application code cache under "ORD-SHIP_VIA". It is rebuilt
            ' from the cached application codes and stored back only when empty, so later rows
            ' reuse it.
            Dim shipViaCodeList As Core.ICodeList = App.CodeCache.Fetch("ORD-SHIP_VIA")
            If IsNothing(shipViaCodeList) OrElse
                    shipViaCodeList.Count = 0 Then
                Dim appCodes As API.ApplicationInfo.IApplicationCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("ORD", "SHIP_VIA")
                For Each appCode As API.ApplicationInfo.IApplicationCode In appCodes
                    shipViaCodeList.Add(appCode.Code, appCode.Description)
                Next
                App.CodeCache.Store("ORD-SHIP_VIA", shipViaCodeList)
            End If
            ' Each row gets its own Code object whose list is copied entry by entry. Changing one
            ' row's options does not affect another's.
            _ShipVia = New Core.Code()
            For Each codeEntry As Core.ICodeEntry In shipViaCodeList
                _ShipVia.List.Add(codeEntry.Code, codeEntry.Description)
            Next
        End Sub

        ''' <summary>
        ''' These Set methods let loading code fill values that are read-only or validated through
        ''' the properties. None of them triggers validation or splitting.
        ''' </summary>
        Public Sub SetBinLocation(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetBinLocation
            _BinLocation = value
        End Sub

        Public Sub SetLineNumber(ByVal value As Integer) Implements Core.IShippingMaintenanceOrder.SetLineNumber
            _LineNumber = value
        End Sub

        Public Sub SetOrderNumber(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetOrderNumber
            _OrderNumber = value
        End Sub

        Public Sub SetParentProductCode(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetParentProductCode
            _ParentProductCode = value
        End Sub

        Public Sub SetProductCode(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetProductCode
            _ProductCode = value
        End Sub

        Public Sub SetProductDescription(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetProductDescription
            _ProductDescription = value
        End Sub

        Public Sub SetQuantityRequested(ByVal value As Decimal) Implements Core.IShippingMaintenanceOrder.SetQuantityRequested
            _QuantityRequested = value
        End Sub

        Public Sub SetQuantityOrdered(ByVal value As Decimal) Implements Core.IShippingMaintenanceOrder.SetQuantityOrdered
            _QuantityOrdered = value
        End Sub

        ''' <summary>
        ''' Writes the quantity directly, bypassing the decrease check and the split that the
        ''' QuantityShipped setter performs.
        ''' </summary>
        Public Sub SetQuantityShipped(ByVal value As Decimal) Implements Core.IShippingMaintenanceOrder.SetQuantityShipped
            _QuantityShipped = value
        End Sub

        Public Sub SetShipDate(ByVal value As Date) Implements Core.IShippingMaintenanceOrder.SetShipDate
            _ShipDate = value
        End Sub

        Public Sub SetShipVia(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetShipVia
            ' Replaces the current code with the entry found by code value in the list FillShipVia
            ' built, so the value must be one of the loaded ship via codes.
            _ShipVia = _ShipVia.List(value).ToCodeObject
        End Sub

        Public Sub SetTrackingNumber(ByVal value As String) Implements Core.IShippingMaintenanceOrder.SetTrackingNumber
            _TrackingNumber = value
        End Sub

        Private Function SplitOrderLine(ByVal QuantityShipped As Integer) As Boolean
            Dim errorMessage As String
            Dim targetOrderDetail As API.OrderInfo.IOrderDetail = Nothing
            ' The order is fetched and filled by this row's OrderNumber only on the first split.
            ' Later calls reuse the loaded collection.
            If IsNothing(_OrderMasters) Then
                _OrderMasters = GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, Global.CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMasters")
                _OrderMasters.Fill(OrderNumber)
            End If

            ' The first loaded master is taken as this row's order, and its detail is matched by
            ' OrderLineNumber against this row's LineNumber.
            targetOrderDetail = _OrderMasters(0).Details.FindObject("OrderLineNumber", LineNumber)
            ' The detail is split at the shipped quantity with the "B" argument. Nothing is
            ' persisted until the save below.
            targetOrderDetail.SplitCurrentOrderDetail(QuantityShipped, "B")
            ' When the save fails, every validation message from the order collection is joined,
            ' each followed by a line break, into one error text.
            If Not _OrderMasters.Save() Then
                errorMessage = "Error in Backorder Process: "
                For Each issue As Core.Validation.IIssue In _OrderMasters.ValidationIssues
                    errorMessage += issue.Message + Environment.NewLine
                Next
                ' The error is added to the warehouse issues under "BACKORDERERROR" and removed
                ' again by that key, so it does not remain in the list. Returning False makes the
                ' setter keep the previous quantity.
                Container.ProductWarehouse.ValidationIssues.Add(New StoredProcedureExecutionError("BACKORDERERROR", errorMessage))
                Container.ProductWarehouse.ValidationIssues.Remove("BACKORDERERROR")
                Return False
            End If
            Return True
        End Function

    End Class

End Namespace
