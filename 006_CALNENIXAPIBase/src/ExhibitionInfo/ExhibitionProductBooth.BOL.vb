' Adds business rules to generated exhibition entities: a booth whose area follows its dimensions
' and that can list booths of related exhibitors, a facility location that guards edits, deletion
' and booth replication, and a space-reduction fee whose fields change only for XBT exhibition
' products. Rules are reported through the issue classes at the end. Each Assert adds its issue
' when the expression is true and, when it is false, removes the issue by a key made from the
' object's Guid and the issue type's full name. Overridden setters write through MyBase, which
' calls the generated implementation directly rather than these overrides. Validate overrides add
' their checks around the base validation.
Option Explicit On

Imports CALNENIX

Namespace ExhibitionInfo


    ''' <summary>
    ''' ExhibitionProductBooth class - Manual code and Business Rules implemented here
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class ExhibitionProductBooth
        Inherits Generated.ExhibitionInfo.ExhibitionProductBooth

#Region "Customization"

#Region "Constructors"

        ''' <summary>
        ''' Each constructor passes its arguments straight to the generated base class; the
        ''' serialization constructor is needed to rebuild the object from SerializationInfo because
        ''' the class is marked Serializable.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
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

#Region "Properties"

        ''' <summary>
        ''' Cache for ExhibitorCompetitors; Nothing means not loaded yet, and
        ''' ResetExhibitorCompetitors puts it back to Nothing so the next read queries again.
        ''' </summary>
        Private _ExhibitorCompetitors As API.ExhibitionInfo.IExhibitionProductBooths = Nothing
        Private _ExhibitorFriends As API.ExhibitionInfo.IExhibitionProductBooths = Nothing
        ''' <summary>
        ''' The relationship collections are filled only inside the ExhibitorCompetitors and
        ''' ExhibitorFriends getters, so the matching relationship properties return Nothing until
        ''' those lists have been read once.
        ''' </summary>
        Private _ExhibitorCompetitorRelationships As API.CustomerInfo.ICustomerRelationships = Nothing
        Private _ExhibitorFriendRelationships As API.CustomerInfo.ICustomerRelationships = Nothing

        ''' <summary>
        ''' Setting Length recomputes the stored area as Width times Length minus the adjustment.
        ''' </summary>
        Public Overrides Property Length As Decimal
            Get
                Return MyBase.Length
            End Get
            Set(value As Decimal)
                ' Assigning the same value does nothing, so the area is not recomputed and
                ' SquareUnits is not overwritten.
                If MyBase.Length <> value Then
                    MyBase.Length = value
                    ' For example, Width 10, Length 20 and adjustment 15 give 185.
                    ' MyBase.SquareUnits bypasses this class's SquareUnits override, so the
                    ' zero-size rule is not asserted on this path.
                    MyBase.SquareUnits = (MyBase.Width * MyBase.Length) - MyBase.AdjustmentSquareUnits
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same area formula as Length, applied when the width changes; the multiplication order
        ''' makes no difference to the result.
        ''' </summary>
        Public Overrides Property Width As Decimal
            Get
                Return MyBase.Width
            End Get
            Set(value As Decimal)
                If MyBase.Width <> value Then
                    MyBase.Width = value
                    MyBase.SquareUnits = (MyBase.Length * MyBase.Width) - MyBase.AdjustmentSquareUnits
                End If
            End Set
        End Property

        ''' <summary>
        ''' The adjustment is subtracted from the gross area. With 10 by 20 and an adjustment of 200
        ''' the area becomes 0, but the size issue is raised only when SquareUnits itself is
        ''' assigned.
        ''' </summary>
        Public Overrides Property AdjustmentSquareUnits As Decimal
            Get
                Return MyBase.AdjustmentSquareUnits
            End Get
            Set(value As Decimal)
                If MyBase.AdjustmentSquareUnits <> value Then
                    MyBase.AdjustmentSquareUnits = value
                    MyBase.SquareUnits = (MyBase.Width * MyBase.Length) - MyBase.AdjustmentSquareUnits
                End If
            End Set
        End Property

        ''' <summary>
        ''' A direct assignment stores the area exactly as given, without checking it against the
        ''' dimensions, and then asserts or clears the zero-size issue.
        ''' </summary>
        Public Overrides Property SquareUnits As Decimal
            Get
                Return MyBase.SquareUnits
            End Get
            Set(value As Decimal)
                ' The error is flagged whenever the value is zero or below.
                ' Assigning a positive value passes False, which removes any existing
                ' booth-size issue.
                Dim bHasBoothSizeError As Boolean = value <= 0
                ' We set the property FIRST because object validation may have already happened
                MyBase.SquareUnits = value
                ' Then we assert the rule
                BoothSizeCanNotBeZeroIssue.Assert(bHasBoothSizeError, Me)
            End Set
        End Property

        ''' <summary>
        ''' The id is read into a local so the comparison uses the value stored before the change.
        ''' </summary>
        Public Overrides Property BoothProductId As Long
            Get
                Return MyBase.BoothProductId
            End Get
            Set(value As Long)
                Dim iValue As Long = MyBase.BoothProductId
                If iValue <> value Then
                    MyBase.BoothProductId = value
                    ' Refresh is called only when the id really changes, so the collection behind
                    ' BoothProductInfo is reset to match the new booth product.
                    Me.BoothProductInfo.Container.Refresh(False) ' We reset the collection
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns an empty string rather than Nothing when no exhibitor customer is attached.
        ''' </summary>
        Public Overrides ReadOnly Property ExhibitorName As String
            Get
                Dim strExhibitorName As String = ""
                If Me.ExhibitorCustomer IsNot Nothing Then
                    strExhibitorName = ExhibitorCustomer.LabelName
                End If
                Return strExhibitorName
            End Get
        End Property

        ''' <summary>
        ''' On the first read, loads this exhibitor's Competitor relationships and turns them into a
        ''' list of booths for the same product. Later reads return the cached list until
        ''' ResetExhibitorCompetitors is called.
        ''' </summary>
        Public Overrides ReadOnly Property ExhibitorCompetitors As API.ExhibitionInfo.IExhibitionProductBooths
            Get
                If _ExhibitorCompetitors Is Nothing Then
                    ' Each load creates a new relationship collection and replaces the field, so
                    ' ExhibitorCompetitorRelationships always reflects the most recent load.
                    _ExhibitorCompetitorRelationships = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerRelationships")
                    With _ExhibitorCompetitorRelationships
                        With .Filter
                            .Add("MasterCustomerId", MasterCustomerId)
                            ' The filter receives the sub-customer id as a string, matching how
                            ' the other filters in this file pass numeric values.
                            .Add("SubCustomerId", CStr(SubCustomerId))
                            .Add("RelationshipCode", "Competitor")
                        End With
                        .Fill()
                        ' The relationships must be filled before this call, because
                        ' GetXBTProductBooths iterates over them.
                        _ExhibitorCompetitors = GetXBTProductBooths(_ExhibitorCompetitorRelationships)

                    End With

                End If
                Return _ExhibitorCompetitors
            End Get
        End Property

        ''' <summary>
        ''' Works like ExhibitorCompetitors, except that it filters on the relationship code Friend
        ''' and caches the result in its own fields.
        ''' </summary>
        Public Overrides ReadOnly Property ExhibitorFriends As API.ExhibitionInfo.IExhibitionProductBooths
            Get
                If _ExhibitorFriends Is Nothing Then
                    _ExhibitorFriendRelationships = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerRelationships")
                    With _ExhibitorFriendRelationships
                        With .Filter
                            .Add("MasterCustomerId", MasterCustomerId)
                            .Add("SubCustomerId", CStr(SubCustomerId))
                            .Add("RelationshipCode", "Friend")
                        End With
                        .Fill()
                        _ExhibitorFriends = GetXBTProductBooths(_ExhibitorFriendRelationships)
                    End With
                End If
                Return _ExhibitorFriends
            End Get
        End Property

        ''' <summary>
        ''' Returns only what the ExhibitorCompetitors getter loaded. It does not trigger a load
        ''' itself.
        ''' </summary>
        Public Overrides ReadOnly Property ExhibitorCompetitorRelationships As API.CustomerInfo.ICustomerRelationships
            Get
                Return _ExhibitorCompetitorRelationships

            End Get
        End Property

        Public Overrides ReadOnly Property ExhibitorFriendRelationships As API.CustomerInfo.ICustomerRelationships
            Get
                Return _ExhibitorFriendRelationships

            End Get
        End Property

#End Region

#Region "Public methods"

        ''' <summary>
        ''' Deletion is blocked only when the product enforces booth inventory. Otherwise the
        ''' property returns True.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim bReturn As Boolean = True

                If Me.ProductInfo IsNot Nothing AndAlso
                        Me.ProductInfo.ExhibitionProduct IsNot Nothing AndAlso
                        Me.ProductInfo.ExhibitionProduct.EnforceInventoryFlag = True Then
                    ' A booth that has both an order number and a booth number counts as sold and
                    ' cannot be deleted. Nothing and an empty string both count as missing.
                    If Not Me.OrderNumber Is Nothing AndAlso Not Me.OrderNumber = "" AndAlso Not Me.BoothNumber Is Nothing AndAlso Not Me.BoothNumber = "" Then
                        bReturn = False
                    Else
                        ' A booth that is not sold can still be blocked by pending booth requests.
                        ' For example, one request makes the property return False.
                        If Me.BoothRequests.Count > 0 Then
                            bReturn = False
                        End If
                    End If

                End If


                Return bReturn
            End Get
        End Property

#End Region

#Region "Private methods"

        ''' <summary>
        ''' For each related customer, collects that customer's booths on this booth's product. If
        ''' the customer has none, it adds a new unsaved booth carrying the related customer ids and
        ''' this booth's BoothProductId. An empty relationship collection yields an empty result.
        ''' </summary>
        Private Function GetXBTProductBooths(ByVal oCusRelationships As API.CustomerInfo.ICustomerRelationships) As API.ExhibitionInfo.IExhibitionProductBooths
            Dim oXBTProductBooths As API.ExhibitionInfo.IExhibitionProductBooths
            Dim oXBTProductBooth As API.ExhibitionInfo.IExhibitionProductBooth = Nothing
            Dim oProductBooths As API.ExhibitionInfo.IExhibitionProductBooths = Nothing
            ' The result collection is created once and shared across all relationships. Only the
            ' per-relationship query collection is recreated each time.
            oXBTProductBooths = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.ExhibitionInfo, "ExhibitionProductBooths")
            Dim bBoolExistingBooth As Boolean = False
            For Each oCusRelationship As API.CustomerInfo.ICustomerRelationship In oCusRelationships
                ' A new collection is created for each relationship so that filters from the
                ' previous iteration do not carry over.
                oProductBooths = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.ExhibitionInfo, "ExhibitionProductBooths")
                With oProductBooths
                    With .Filter
                        .Add("MasterCustomerId", oCusRelationship.RelatedMasterCustomerId)
                        .Add("SubCustomerId", CStr(oCusRelationship.RelatedSubCustomerId))
                        .Add("ProductId", CStr(Me.ProductId))
                    End With
                    .Fill()
                    ' For example, a related customer with two booths on this product adds both to
                    ' the result, while a customer with none gets one placeholder booth.
                    If .Count > 0 Then
                        bBoolExistingBooth = True
                    End If
                End With

                If bBoolExistingBooth = True Then
                    For i As Integer = 0 To oProductBooths.Count - 1
                        oXBTProductBooths.Add(oProductBooths.Item(i))
                    Next
                    oProductBooths = Nothing
                    ' The flag is reset here because it is declared outside the loop. Otherwise
                    ' the next relationship would be treated as having booths.
                    bBoolExistingBooth = False
                Else
                    oXBTProductBooth = Nothing
                    ' AddNew creates the booth inside the result collection. Only the customer ids
                    ' and BoothProductId are set, and the other fields keep their defaults.
                    oXBTProductBooth = oXBTProductBooths.AddNew
                    With oXBTProductBooth
                        .MasterCustomerId = oCusRelationship.RelatedMasterCustomerId
                        .SubCustomerId = oCusRelationship.RelatedSubCustomerId
                        .BoothProductId = Me.BoothProductId
                    End With
                End If
            Next
            Return oXBTProductBooths
        End Function


        ''' <summary>
        ''' Clears only the cached booth list and always returns True. The next read of
        ''' ExhibitorCompetitors creates a new relationship collection.
        ''' </summary>
        Public Overrides Function ResetExhibitorCompetitors() As Boolean
            _ExhibitorCompetitors = Nothing
            Return True
        End Function

        Public Overrides Function ResetExhibitorFriends() As Boolean
            _ExhibitorFriends = Nothing
            Return True
        End Function
        ''' <summary>
        ''' Checks free badge usage on the attached orders before running the base validation. With
        ''' no orders, only the base rules run.
        ''' </summary>
        Public Overrides Sub Validate()
            If Me.Orders IsNot Nothing Then
                Dim iTotalFreeBadge As Integer = Me.Orders.TotalFreeBadge
                Dim iTotalFreeBadgeUsed As Integer = Me.Orders.TotalFreeBadgeUsed

                ' For example, 2 free badges with 3 used asserts the issue, and the message
                ' includes both counts. 3 free badges with 3 used is allowed.
                If (iTotalFreeBadge < iTotalFreeBadgeUsed) Then
                    FreeBadgeIssue.Assert(True, Me, "The free badge count cannot be less than the used free badge count. " & _
                                                    "The current free badge count is " & iTotalFreeBadge.ToString & " and the current used free badge count is " & iTotalFreeBadgeUsed.ToString)
                Else
                    ' Asserting False removes any badge issue left over from an earlier failed
                    ' validation.
                    FreeBadgeIssue.Assert(False, Me, "")
                End If
            End If

            MyBase.Validate()
        End Sub

#End Region

#End Region

    End Class

    ''' <summary>
    ''' ExhibitionProductLocation class
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class ExhibitionProductLocation
        Inherits Generated.ExhibitionInfo.ExhibitionProductLocation

#Region "Customization"

#Region "Constructors"

        ''' <summary>
        ''' These constructors only forward to the generated location base class, like those of the
        ''' booth class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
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

#Region "Properties"

        ''' <summary>
        ''' The facility fields accept a new value only when the product is an exhibition of
        ''' subsystem XBT. In any other case the assignment is silently ignored and the old value
        ''' remains.
        ''' </summary>
        Public Overrides Property FacilityMasterCustomer As String
            Get
                Return MyBase.FacilityMasterCustomer
            End Get
            Set(value As String)
                If IsXBTParentProduct() = True Then
                    MyBase.FacilityMasterCustomer = value
                End If

            End Set
        End Property
        Public Overrides Property FacilitySubCustomer As Integer
            Get
                Return MyBase.FacilitySubCustomer
            End Get
            Set(value As Integer)
                If IsXBTParentProduct() = True Then
                    MyBase.FacilitySubCustomer = value
                End If
            End Set
        End Property

        Public Overrides Property Location As String
            Get
                Return MyBase.Location
            End Get
            Set(value As String)
                If IsXBTParentProduct() = True Then
                    MyBase.Location = value
                End If
            End Set
        End Property
        Private _boolIsBoothHistoryExisting As Boolean

        ''' <summary>
        ''' A stored True is returned without a query. Otherwise every read runs
        ''' GetBoothHistoryCount against the database.
        ''' </summary>
        Public Overrides ReadOnly Property IsBoothHistoryExisting As Boolean
            Get
                If _boolIsBoothHistoryExisting = True Then
                    Return _boolIsBoothHistoryExisting
                Else
                    If GetBoothHistoryCount() > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If

            End Get
        End Property

        ''' <summary>
        ''' Returns an empty string when no facility customer is linked.
        ''' </summary>
        Public Overrides ReadOnly Property FacilityName As String
            Get
                If MyBase.CustomerInfo Is Nothing Then
                    Return ""
                End If
                Return MyBase.CustomerInfo.LabelName
            End Get
        End Property

#End Region

#Region "Public methods"

        ''' <summary>
        ''' Runs the base rules first, then the parent-product check, and finally the
        ''' active-customer check.
        ''' </summary>
        Public Overrides Sub Validate()

            MyBase.Validate()
            ValidateProduct()

            ' An inactive facility customer raises the issue. A missing customer, or an active
            ' one, removes it.
            XBTProductLocationIssues.Assert(Not Me.CustomerInfo Is Nothing AndAlso Not Me.CustomerInfo.IsCustomerActive, Me, "Facility Customer must be active")
        End Sub

        ''' <summary>
        ''' Replicates the specified number of booths within the range generating the names of the booths.
        ''' </summary>
        ''' <param name="oBoothToReplicate">Booth Information to replicate</param>
        ''' <param name="FromBoothNumber">From Booth</param>
        ''' <param name="ToBoothNumber">To Booth</param>
        ''' <param name="Interval">Interval in which the names should be generated</param>
        ''' <param name="Prefix">Prefix for the booth Number</param>
        ''' <param name="Suffix">Suffix for the booth Number</param>
        ''' <returns>True if the booth has been replicated successfully</returns>
        ''' <remarks>November 08, 2010 - One-Touch Consolidation</remarks>
        Public Overrides Function ReplicateBooth(ByVal oBoothToReplicate As API.ExhibitionInfo.IExhibitionProductBooth, ByVal FromBoothNumber As Integer, ByVal ToBoothNumber As Integer, ByVal Interval As Integer, ByVal Prefix As String, ByVal Suffix As String) As Boolean
            ' From must be strictly below To. Equal values, such as 5 to 5, are also rejected with
            ' ReplicateBoothIssue.
            If FromBoothNumber >= ToBoothNumber Then
                ReplicateBoothIssue.Assert(True, Me)
                ' Nothing converts to False for a Boolean return value, so the caller receives
                ' False with the issue attached.
                Return Nothing
            End If

            Dim oNewBooth As API.ExhibitionInfo.IExhibitionProductBooth

            ' An interval of zero returns False without raising an issue. The check is needed
            ' because a For loop with Step 0 would never end.
            If Interval = 0 Then
                Return False
            End If

            ' For example, From 101, To 110, Interval 3, Prefix A and an empty Suffix create A101,
            ' A104, A107 and A110. A negative interval creates no booths, because From is already
            ' known to be below To.
            For iBoothCount As Integer = FromBoothNumber To ToBoothNumber Step Interval
                oNewBooth = Me.Booths.AddNew()
                With oNewBooth
                    .ProductId = oBoothToReplicate.ProductId
                    .BoothProductId = oBoothToReplicate.BoothProductId
                    .Location = oBoothToReplicate.Location
                    .Length = oBoothToReplicate.Length
                    .Width = oBoothToReplicate.Width
                    .AdjustmentSquareUnits = oBoothToReplicate.AdjustmentSquareUnits
                    ' SquareUnits is copied after the dimensions, so the copied value replaces
                    ' whatever the Length, Width and adjustment setters computed.
                    .SquareUnits = oBoothToReplicate.SquareUnits
                    .BoothNumber = Prefix & iBoothCount.ToString & Suffix
                    .BoothTypeCode = oBoothToReplicate.BoothTypeCode
                End With
            Next

            ' The new booths stay in Booths even when a duplicate is found. The method then
            ' returns False and attaches DuplicateBoothIssue.
            If IsBoothDuplicate() Then
                DuplicateBoothIssue.Assert(True, Me)
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Copies this location's facility customer and location to the exhibition product when the
        ''' product type is EXHIBITION. It returns True even when nothing is copied.
        ''' </summary>
        Public Overrides Function SetPrimaryLocation() As Boolean
            With Me.ProductInfo
                If CALNENIX.Common.Utilities.StringsEqual(.ProductTypeCodeString.ToUpper, "EXHIBITION") Then
                    .ExhibitionProduct.FacilityMasterCustomer = MyBase.FacilityMasterCustomer
                    .ExhibitionProduct.FacilitySubCustomer = MyBase.FacilitySubCustomer
                    .ExhibitionProduct.Location = MyBase.Location
                End If
            End With
            Return True
        End Function

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Applies only to objects that are neither newly added nor already deleted. Unsaved
        ''' locations can always be removed.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim bReturn As Boolean = True

                If Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Added AndAlso _
                   Me.ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Deleted Then
                    ' Any booth, booth request or booth history tied to this location raises a
                    ' warning and blocks deletion.
                    If Me.Booths.Count > 0 OrElse _
                        Me.BoothRequests.Count > 0 OrElse _
                        Me.IsBoothHistoryExisting = True Then
                        DeleteExistingBoothFacilityIssue.Assert(True, Me)
                        bReturn = False
                    End If

                    ' The primary-location check runs only if the first check passed. The match is
                    ' made against the Location that SetPrimaryLocation copies to the exhibition
                    ' product.
                    If bReturn = True AndAlso _
                       Me.ProductInfo IsNot Nothing AndAlso _
                       Me.ProductInfo.ExhibitionProduct IsNot Nothing AndAlso _
                       CALNENIX.Common.Utilities.StringsEqual(Me.Location, Me.ProductInfo.ExhibitionProduct.Location) = True Then
                        DeletePrimaryLocationIssue.Assert(True, Me)
                        bReturn = False
                    End If
                End If

                Return bReturn
            End Get
        End Property


        ''' <summary>
        ''' The type code is uppercased before the comparison, but the subsystem string is passed as
        ''' it is.
        ''' </summary>
        Private Function IsXBTParentProduct() As Boolean
            With Me.ProductInfo
                If CALNENIX.Common.Utilities.StringsEqual(.ProductTypeCodeString.ToUpper, "EXHIBITION") AndAlso _
                    CALNENIX.Common.Utilities.StringsEqual(.SubsystemString, "XBT") Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        ''' <summary>
        ''' Raises NotAParentXBTProductIssue, with the product code in its message, when the
        ''' product's ParentProduct differs from its own ProductCode after both are uppercased.
        ''' Matching codes clear the issue.
        ''' </summary>
        Private Sub ValidateProduct()

            Dim oProduct As API.ProductInfo.IProduct = Me.ProductInfo

            If Me.ProductInfo IsNot Nothing Then
                NotAParentXBTProductIssue.Assert(Not CALNENIX.Common.Utilities.StringsEqual(oProduct.ParentProduct.ToUpper, oProduct.ProductCode.ToUpper), Me, oProduct.ProductCode)
            End If

        End Sub


        ''' <summary>
        ''' Generic method to return a DataSet built from a SelectRequest
        ''' </summary>
        ''' <param name="pSelectRequest">The select request</param>
        ''' <returns>A dataset (or nothing)</returns>
        ''' <remarks></remarks>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As DataSet
            ' Returns the query result as a DataSet. If the query fails, it returns Nothing and
            ' records the exception message as an SQL validation issue on this object.
            Dim oResultSet As CALNENIX.Interfaces.IResultSet = Nothing
            Dim oRequestSet As CALNENIX.DataAccess.RequestSet = Nothing
            ReturnDataTableQuery = Nothing

            Try
                ' Build RequestSet
                oRequestSet = New CALNENIX.DataAccess.RequestSet
                oResultSet = Global.App.GetData(pSelectRequest)
                'Convert to dataset
                ReturnDataTableQuery = oResultSet.Unpack()
            Catch ex As Exception
                ' The issue text adds the method name and the runtime type so the source of the
                ' failure can be found.
                Me.ValidationIssues.Add(New Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType().ToString))
            Finally
                If oRequestSet IsNot Nothing Then
                    oRequestSet.Clear()
                    oRequestSet = Nothing
                End If
            End Try
        End Function

        ''' <summary>
        ''' Counts the order lines for this product that have booth history, by joining ORDER_DETAIL
        ''' to ORDER_XBT_BOOTH_HISTORY on both the order number and the order line number.
        ''' </summary>
        Private Function GetBoothHistoryCount() As Integer
            Dim oRowCountRequest As New CALNENIX.SqlObjects.RowCountRequest("TotalBoothHistoryCount")
            oRowCountRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            oRowCountRequest.Tables.Add("ORDER_XBT_BOOTH_HISTORY", "ORDER_XBT_BOOTH_HISTORY")

            ' Joining on both columns matches history rows to the exact order line, not just to
            ' any line of the same order.
            Dim oTableJoin As New CALNENIX.SqlObjects.TableJoin("OD_OXBH", "ORDER_DETAIL", "ORDER_XBT_BOOTH_HISTORY")

            oTableJoin.ColumnJoins.Add("ORDER_NO", "ORDER_NO", CALNENIX.SqlObjects.QueryOperatorType.Equals)
            oTableJoin.ColumnJoins.Add("ORDER_LINE_NO", "ORDER_LINE_NO", CALNENIX.SqlObjects.QueryOperatorType.Equals)

            oRowCountRequest.TableJoins.Add(oTableJoin)
            ' The product id is passed as a string parameter on ORDER_DETAIL.PRODUCT_ID.
            oRowCountRequest.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId.ToString())

            Dim oResultSet As CALNENIX.SqlObjects.IQueryResult
            oResultSet = Global.App.Execute(oRowCountRequest)

            ' When the request fails or returns no rows, the function ends without a Return, so it
            ' yields the Integer default of 0.
            If oResultSet.Success AndAlso _
                oResultSet.DataSet.Tables(0).Rows.Count > 0 Then
                Return CInt(oResultSet.DataSet.Tables(0).Rows(0).Item(0))
            End If
        End Function

        ''' <summary>
        ''' Only newly added booths are checked, but each one is compared against every booth in the
        ''' collection. An added A101 alongside an already loaded A101 therefore counts as a
        ''' duplicate.
        ''' </summary>
        Private Function IsBoothDuplicate() As Boolean
            For Each oBooth As API.ExhibitionInfo.IExhibitionProductBooth In Me.Booths
                If oBooth.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added Then
                    ' More than one match is needed, because FindAll always includes the booth
                    ' being checked.
                    Dim oBoothList As Core.IBusinessObject() = Me.Booths.FindAll("BoothNumber", oBooth.BoothNumber)
                    If oBoothList.Length > 1 Then
                        Return True
                    End If
                End If
            Next
            Return False
        End Function


#End Region

#End Region

    End Class

    ''' <summary>
    ''' ExhibitionSpaceReductionFee class
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class ExhibitionSpaceReductionFee
        Inherits Generated.ExhibitionInfo.ExhibitionSpaceReductionFee

#Region "Customization"

#Region "Constructors"

        ''' <summary>
        ''' These constructors only forward to the generated fee base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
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

#Region "Properties"

        ''' <summary>
        ''' The penalty percentage is stored only for XBT exhibition products. In any other case the
        ''' new value is ignored.
        ''' </summary>
        Public Overrides Property PenaltyPercentage As Decimal
            Get
                Return MyBase.PenaltyPercentage
            End Get
            Set(value As Decimal)
                If IsXBTParentProduct() = True Then
                    MyBase.PenaltyPercentage = value
                End If

            End Set
        End Property

        ''' <summary>
        ''' The begin date changes only for XBT exhibition products, and it may not be later than a
        ''' set end date.
        ''' </summary>
        Public Overrides Property EffectiveBeginDate As Date
            Get
                Return MyBase.EffectiveBeginDate
            End Get
            Set(value As Date)
                Dim dtTemp As DateTime
                If IsXBTParentProduct() = True Then
                    ' dtTemp is never assigned, so it holds the default Date value. An unset end
                    ' date therefore skips the comparison, and a begin date equal to the end date
                    ' is accepted.
                    If dtTemp <> MyBase.EffectiveEndDate AndAlso value > MyBase.EffectiveEndDate Then
                        EffectiveBeginDateIssue.Assert(True, Me)
                    Else
                        MyBase.EffectiveBeginDate = value

                    End If
                End If

            End Set
        End Property


        ''' <summary>
        ''' Same product test as in ExhibitionProductLocation: the type code must be EXHIBITION and
        ''' the subsystem must be XBT.
        ''' </summary>
        Private Function IsXBTParentProduct() As Boolean
            With Me.ProductInfo
                If CALNENIX.Common.Utilities.StringsEqual(.ProductTypeCodeString.ToUpper, "EXHIBITION") AndAlso _
                    CALNENIX.Common.Utilities.StringsEqual(.SubsystemString, "XBT") Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

#End Region

#End Region

    End Class

#Region "Validation"
    ''' <summary>
    ''' Generic Validation for XBT Product Location
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class XBTProductLocationIssues
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' An error issue whose text is supplied by the caller, so one issue type can carry
        ''' different location messages.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' The key combines the object's Guid with this type's full name. Removing by this key
        ''' affects only this issue type on this object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(XBTProductLocationIssues).FullName)
        End Function

        ''' <summary>
        ''' Adding on True and removing on False lets callers pass the rule's result straight in
        ''' without branching.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New XBTProductLocationIssues(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' An error issue whose message names the product code that failed the parent-product check.
    ''' </summary>
    <Serializable()> Public Class NotAParentXBTProductIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal ProductCode As String)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, ProductCode & " is not a parent meeting product.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NotAParentXBTProductIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal ProductCode As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NotAParentXBTProductIssue(BusinessObject, ProductCode))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Raised with Warning severity, not Error, when a location that is the exhibition's primary
    ''' location is about to be deleted.
    ''' </summary>
    <Serializable()> Public Class DeletePrimaryLocationIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "The facility location you are attempting to delete is the primary facility location for this exhibition.  Please choose a new primary facility location first.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeletePrimaryLocationIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeletePrimaryLocationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' A warning used by the location's CanDelete when booths, booth requests or booth history
    ''' point to the location.
    ''' </summary>
    <Serializable()> Public Class DeleteExistingBoothFacilityIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Warning, Nothing, False, "The selected facility location cannot be deleted, because booths have been assigned to that location.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteExistingBoothFacilityIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteExistingBoothFacilityIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' An error raised by ReplicateBooth when the From number is not below the To number.
    ''' </summary>
    <Serializable()> Public Class ReplicateBoothIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The Booth To should be greater than Booth From")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReplicateBoothIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReplicateBoothIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' An error raised by ReplicateBooth when an added booth shares its booth number with another
    ''' booth.
    ''' </summary>
    <Serializable()> Public Class DuplicateBoothIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Duplicate Booth Found.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateBoothIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateBoothIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' An error stating that a booth product cannot be deleted while details exist for it. It uses
    ''' the same add-or-remove pattern as the other issues.
    ''' </summary>
    <Serializable()> Public Class DeleteBoothProductIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Details for booth product exists. Cannot delete the product.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DeleteBoothProductIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteBoothProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    <Serializable()> Partial Public Class EnforceInventoryIssue
        Inherits Core.Validation.YesNoIssue
        ''' <summary>
        ''' A yes/no issue that asks whether to stop enforcing booth inventory while booths exist.
        ''' The message is set after the base constructor runs.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "Booths are defined for this product. Do you want to stop enforcing booth inventory?"
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EnforceInventoryIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New EnforceInventoryIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' An error requiring the enforce inventory flag to be checked. It uses the same Guid and
    ''' type-name key as the other issue classes.
    ''' </summary>
    <Serializable()> Public Class EnforceInventoryNotCheckedIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Enforce Inventory Flag must be checked.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EnforceInventoryNotCheckedIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New EnforceInventoryNotCheckedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace
