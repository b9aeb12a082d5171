' Extends the generated inventory product detail with warehouse and bin-location validation,
' priority numbering for new rows, and organization-controlled editing of the stored quantity
' fields. Both the quantity setters and the read-only flags follow the organization's
' DirectInventoryUpdateFlag, read through OrganizationInfo from the application data cache. The
' setters also accept writes when CanSkipUpdateCheck is set. Validate runs the base checks first,
' then the warehouse checks, then either creates a missing bin in the warehouse or validates the
' bin. Changing WarehouseId or BinLocation resets the IsFilled flag of the matching child.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated.InventoriedProductInfo
Imports CALNENIX.API.Generated.ProductInfo
Namespace InventoriedProductInfo
    ''' <summary>
    ''' Pseudo-code to derive customizations to the base class.
    ''' <para>
    ''' The developer can place code anywhere in this class.
    ''' However, it is recommended that developers define their customizations and aliases
    ''' in this class before dealing with the base class.
    ''' </para>
    ''' <para>
    ''' It is the developer's responsibility to place this comment
    ''' in this class.
    ''' </para>
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class InventoryProductDetail
        Inherits CALNENIX.API.Generated.InventoriedProductInfo.InventoryProductDetail

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Only this constructor applies the read-only setup. Objects created from a row, a schema,
        ''' deserialization or the parameterless form keep whatever read-only state the base gives
        ''' them.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
            EnableDisableOnDirectUpdateFlag()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Sets the six stored quantity fields to read-only when the organization disallows direct
        ''' inventory updates, and to editable otherwise. The property setters check the same flag
        ''' again, so code that writes a quantity is still governed even where this method never
        ''' ran.
        ''' </summary>
        Private Sub EnableDisableOnDirectUpdateFlag()
            If Not OrganizationInfo.DirectInventoryUpdateFlag Then
                'Make the fields read only
                Me.ReadOnly("AvailableQuantity") = True
                Me.ReadOnly("BackorderedQuantity") = True
                Me.ReadOnly("CommittedQtyWithNoPackingSlip") = True
                Me.ReadOnly("CommittedQtyWithPackingSlip") = True
                Me.ReadOnly("OnBooksQuantity") = True
                Me.ReadOnly("OnShelfQuantity") = True
            Else
                'Enable the fields
                Me.ReadOnly("AvailableQuantity") = False
                Me.ReadOnly("BackorderedQuantity") = False
                Me.ReadOnly("CommittedQtyWithNoPackingSlip") = False
                Me.ReadOnly("CommittedQtyWithPackingSlip") = False
                Me.ReadOnly("OnBooksQuantity") = False
                Me.ReadOnly("OnShelfQuantity") = False

            End If
        End Sub

        Private Sub ValidateWarehouse()
            ' Deleted or cancelled rows exit before any assertion, so issues already recorded on
            ' them stay as they were.
            If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Deleted Or Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Cancelled Then Exit Sub

            ' First check: an empty WarehouseId, or one that resolves to a WarehouseInfo, is
            ' asserted false for InvalidWarehouseIssue. Only a non-empty code with no resolved
            ' info is asserted true.
            If Me.WarehouseId = "" OrElse Not Me.WarehouseInfo Is Nothing Then
                ValidationIssues.Assert(False, New InvalidWarehouseIssue(Me))
            Else
                ValidationIssues.Assert(True, New InvalidWarehouseIssue(Me))
            End If
            ' The second check reports through the same issue class, and therefore the same
            ' Guid-and-type key. It tests whether the code is present in WarehouseList, which is
            ' built on first read.
            If WarehouseList.Contains(WarehouseId) = False Then
                ValidationIssues.Assert(True, New InvalidWarehouseIssue(Me))
            Else
                ValidationIssues.Assert(False, New InvalidWarehouseIssue(Me))
            End If

            ' Inactive warehouses are flagged only on new rows, so existing detail rows that point
            ' at a warehouse deactivated later pass this check.
            InactiveWarehouseIssue.Assert(Me.IsNewObjectFlag AndAlso Not Me.WarehouseInfo Is Nothing AndAlso Not Me.WarehouseInfo.ActiveFlag, _
                                                    Me, "Inactive Warehouse cannot be added to Product.")

        End Sub

        Private Sub ValidateBinlocation()
            If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Deleted Or Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Cancelled Then Exit Sub

            ' Same rule as the first warehouse check: an empty or resolved bin code clears the
            ' issue, and a non-empty code with no BinLocationInfo raises it.
            If Me.BinLocation = "" OrElse Not Me.BinLocationInfo Is Nothing Then
                ValidationIssues.Assert(False, New InvalidBinLocationIssue(Me))
            Else
                ValidationIssues.Assert(True, New InvalidBinLocationIssue(Me))
            End If
        End Sub
        ''' <summary>
        ''' Finds the highest PrioritySeq among the rows in the container and returns one more. When
        ''' the container is missing, or holds at most one row, the result is 1.
        ''' </summary>
        Private Function GetNextPriority() As Int32
            Dim cols As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails = CType(Me.Container, CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails)
            Dim objInvProduct As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail
            Dim intMaxPri As Integer = 1
            Dim sortedList As List(Of CALNENIX.API.Core.IBusinessObject) = Nothing

            ' Zeroing this row first keeps any earlier value on it from becoming the maximum that
            ' it is numbered after.
            Me.PrioritySeq = 0

            If Not cols Is Nothing AndAlso cols.Count > 1 Then
                sortedList = cols.GetSortedList("PrioritySeq", System.ComponentModel.ListSortDirection.Descending)
                If Not sortedList Is Nothing Then
                    objInvProduct = CType(sortedList(0), CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail)
                    ' The descending sort puts the largest PrioritySeq first. For example, rows at
                    ' 1, 2 and 4 give 4 + 1 = 5.
                    intMaxPri = objInvProduct.PrioritySeq + 1
                End If
            End If
            Return intMaxPri
        End Function
        ''' <summary>
        ''' Adds a bin with the given codes to the warehouse's Bins collection. WarehouseInfo is
        ''' dereferenced directly, so callers must ensure it is not Nothing; Validate checks this
        ''' before calling.
        ''' </summary>
        Private Sub CreateBinLocation(ByVal Warehouse As String, ByVal BinLocation As String)
            With Me.WarehouseInfo.Bins.AddNew()
                .WarehouseId = Warehouse
                .BinLocation = BinLocation
            End With

        End Sub


        ''' <summary>
        ''' Order matters: base validation runs first, then the warehouse checks, then bin handling.
        ''' Bin handling is skipped entirely when BinLocation is empty.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            Call ValidateWarehouse()
            If Not String.IsNullOrEmpty(BinLocation) Then
                ' If the warehouse resolves, does not validate bins, and the bin code has no
                ' matching record, the bin is created in that warehouse instead of being flagged.
                ' Every other case with a bin code is validated, including an unresolved
                ' warehouse.
                If Not WarehouseInfo Is Nothing AndAlso WarehouseInfo.ValidateBinsFlag = False AndAlso BinLocationInfo Is Nothing Then
                    CreateBinLocation(WarehouseId, BinLocation)
                Else
                    Call ValidateBinlocation()
                End If
            End If

        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Runs after the base row is built, so every new row is numbered after the existing
            ' priorities of its container.
            Me.PrioritySeq = GetNextPriority()
        End Sub
        Public Overrides Property AvailableQuantity As Long
            Get
                Return MyBase.AvailableQuantity
            End Get
            Set(Value As Long)
                ' Each of the six stored-quantity setters follows this pattern. The value is
                ' written and the read-only notice removed only when direct updates are allowed or
                ' CanSkipUpdateCheck is true. Otherwise the value is not stored and the notice is
                ' added.
                If OrganizationInfo.DirectInventoryUpdateFlag OrElse Me.CanSkipUpdateCheck Then
                    MyBase.AvailableQuantity = Value
                    Me.ValidationIssues.Remove(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                Else
                    Me.ValidationIssues.Add(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                End If
            End Set
        End Property

        Public Overrides Property BackorderedQuantity As Long
            Get
                Return MyBase.BackorderedQuantity
            End Get
            Set(Value As Long)
                If OrganizationInfo.DirectInventoryUpdateFlag OrElse Me.CanSkipUpdateCheck Then
                    MyBase.BackorderedQuantity = Value
                    Me.ValidationIssues.Remove(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                Else
                    Me.ValidationIssues.Add(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property NetAvailableQuantity As Long
            Get
                ' Derived rather than stored: an available quantity of 10 with 3 backordered gives
                ' 7. The result goes negative when backorders exceed the available quantity.
                Return Me.AvailableQuantity - Me.BackorderedQuantity
            End Get
        End Property

        Public Overrides Property BinLocation As String
            Get
                Return MyBase.BinLocation
            End Get
            Set(Value As String)
                ' Only an actual change resets the BinLocationInfo child's IsFilled flag;
                ' assigning the same value leaves a loaded child as it is.
                If Me.BinLocation <> Value Then
                    If Me.Children("BinLocationInfo") IsNot Nothing Then
                        Me.Children("BinLocationInfo").IsFilled = False
                    End If
                End If

                MyBase.BinLocation = Value
            End Set
        End Property
        Private _CanSkipUpdateCheck As Boolean
        ''' <summary>
        ''' Kept in a private field instead of the base class's storage, so setting it affects only
        ''' this instance's quantity setters.
        ''' </summary>
        Public Overrides Property CanSkipUpdateCheck As Boolean
            Get
                Return _CanSkipUpdateCheck
            End Get
            Set(Value As Boolean)
                _CanSkipUpdateCheck = Value
            End Set
        End Property
        Public Overrides Property CommittedQtyWithNoPackingSlip As Long
            Get
                Return MyBase.CommittedQtyWithNoPackingSlip
            End Get
            Set(Value As Long)
                If OrganizationInfo.DirectInventoryUpdateFlag OrElse Me.CanSkipUpdateCheck Then
                    MyBase.CommittedQtyWithNoPackingSlip = Value
                    Me.ValidationIssues.Remove(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                Else
                    Me.ValidationIssues.Add(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                End If
            End Set
        End Property

        Public Overrides Property CommittedQtyWithPackingSlip As Long
            Get
                Return MyBase.CommittedQtyWithPackingSlip
            End Get
            Set(Value As Long)
                If OrganizationInfo.DirectInventoryUpdateFlag OrElse Me.CanSkipUpdateCheck Then
                    MyBase.CommittedQtyWithPackingSlip = Value
                    Me.ValidationIssues.Remove(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                Else
                    Me.ValidationIssues.Add(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property TotalCommitted As Long
            Get
                ' Sum of both committed quantities: 4 without a packing slip plus 6 with one gives
                ' 10.
                Return CommittedQtyWithNoPackingSlip + CommittedQtyWithPackingSlip
            End Get
        End Property

        Public Overrides Property OnBooksQuantity As Long
            Get
                Return MyBase.OnBooksQuantity
            End Get
            Set(Value As Long)
                If OrganizationInfo.DirectInventoryUpdateFlag OrElse Me.CanSkipUpdateCheck Then
                    MyBase.OnBooksQuantity = Value
                    Me.ValidationIssues.Remove(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                Else
                    Me.ValidationIssues.Add(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                End If

            End Set
        End Property

        Public Overrides Property OnShelfQuantity As Long
            Get
                Return MyBase.OnShelfQuantity
            End Get
            Set(Value As Long)
                If OrganizationInfo.DirectInventoryUpdateFlag OrElse Me.CanSkipUpdateCheck Then
                    MyBase.OnShelfQuantity = Value
                    Me.ValidationIssues.Remove(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                Else
                    Me.ValidationIssues.Add(New CALNENIX.API.Base.InventoriedProductInfo.ReadOnlyForDirectInventoryUpdateInfo(Me))
                End If
            End Set
        End Property

        Public Overrides Property WarehouseId As String
            Get
                Return MyBase.WarehouseId
            End Get
            Set(Value As String)
                ' As with BinLocation, only a changed code resets the WarehouseInfo child's
                ' IsFilled flag.
                If Me.WarehouseId <> Value Then
                    If Me.Children("WarehouseInfo") IsNot Nothing Then
                        Me.Children("WarehouseInfo").IsFilled = False
                    End If
                End If

                ' When WarehouseList contains the value and that entry's Code matches it according
                ' to StringsEqual, the entry's own Code is stored instead of the text passed in.
                ' An unknown code is stored unchanged and is caught later by ValidateWarehouse.
                If Me.WarehouseList.Contains(Value) _
                        AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.WarehouseList(Value).Code, Value, True) Then
                    MyBase.WarehouseId = Me.WarehouseList(Value).Code

                Else
                    MyBase.WarehouseId = Value
                End If
            End Set
        End Property

        Public Overrides Property WarehouseList As CALNENIX.API.Core.ICodeList
            Get
                ' The list is built on first read from a ProductWarehouseLookup over this row and
                ' cached in the base property. Setting the property to Nothing makes the next read
                ' build it again.
                If MyBase.WarehouseList Is Nothing Then
                    MyBase.WarehouseList = New CALNENIX.API.Core.ProductWarehouseLookup(Me.SourceRow,
                                                                                     "",
                                                                                     Me).List
                End If
                Return MyBase.WarehouseList
            End Get
            Set(Value As CALNENIX.API.Core.ICodeList)
                MyBase.WarehouseList = Value
            End Set
        End Property
        Public Overrides ReadOnly Property OrganizationInfo As API.ApplicationInfo.IApplicationOrganizationUnit
            Get
                ' Looked up in the application data cache on every read, keyed by this row's
                ' OrganizationId and OrganizationUnitId. Both the setters and
                ' EnableDisableOnDirectUpdateFlag read DirectInventoryUpdateFlag through this
                ' property.
                Return API.CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId)
            End Get
        End Property
    End Class
End Namespace
