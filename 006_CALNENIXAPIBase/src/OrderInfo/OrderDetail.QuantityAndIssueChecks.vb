' Validation rules for an order line: lazily finding its owning order master, deciding whether a
' better rate structure is available, checking that the subscription's issue definitions can cover
' the line, and deciding whether a quantity change is allowed. A failed check records an issue
' object in ValidationIssues under a key tied to this detail. If that issue already reports a
' response, it is removed again. A passing check removes any leftover issue under the same key.
' The rate-structure check reads and rewrites the qualified structure list held on the order
' master, so it shares that state with every other detail of the same order. Option Strict Off
' lets the Object values read from SourceRow be compared directly with OrderQuantity.
Option Strict Off

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations.OrderInfo


Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AddressInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.RateStructureInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CO = CALNENIX.API.CustomerInfo.CustomerOptions


Namespace OrderInfo

    ' ************************************************************************************************
    '''<summary>
    ''' OrderDetail class definition.
    ''' </summary>
    ''' <remarks></remarks>
    ' ************************************************************************************************
    Partial Public Class OrderDetail
        Inherits Generated.OrderInfo.OrderDetail

#Region " Private declarations "
#End Region

#Region " Methods, Properties, and Events "

#Region " Public Properties "

        ''' <value>
        ''' The order master that owns this order detail.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Property OrderMaster() As IOrderMaster
            Get
                ' The master is resolved once and cached in _OrderMaster. The search order is the
                ' container's parent object, then the root object, then a fill of OrderMasters by
                ' this line's OrderNumber.
                If _OrderMaster Is Nothing Then
                    If Me.Container.ParentObject IsNot Nothing AndAlso TypeOf Me.Container.ParentObject Is IOrderMaster Then
                        _OrderMaster = CType(Me.Container.ParentObject, IOrderMaster)
                    ElseIf TypeOf Me.RootObject Is IOrderMaster Then
                        _OrderMaster = CType(Me.RootObject, IOrderMaster)
                    Else
                        ' The last fallback loads masters by OrderNumber and takes element 0 of
                        ' the filled collection as the owner.
                        Dim orderMasters As IOrderMasters = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                        orderMasters.Fill(OrderNumber)
                        _OrderMaster = orderMasters(0)
                    End If
                End If
                Return _OrderMaster
            End Get
            Set(ByVal value As IOrderMaster)
                ' Setting the cache directly means a later Get skips the whole lookup.
                _OrderMaster = value
            End Set
        End Property

        ''' <value>
        ''' The rate structure of the order detail.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        ''' <history>
        ''' </history>
        Public Overrides ReadOnly Property IsBetterRateStructureAvailable() As Boolean
            Get
                Dim QsString As String
                Dim rsArray As System.Collections.ArrayList
                Dim DefaultStructureObject As OrderDefaultStructure
                Dim strTemp As String
                Dim rsList As SortedList
                Dim PaidThruIssue As Integer

                ' The qualified list is computed once per order master and reused by every detail.
                ' When both ship-to and bill-to customers exist, their master and sub IDs are
                ' passed. Otherwise empty strings and zeros are passed with the org, org unit and
                ' order date.
                If Me.OrderMaster.QualifiedRateStructures Is Nothing Then
                    DefaultStructureObject = New OrderDefaultStructure
                    If Not (Me.OrderMaster.ShipToCustomer Is Nothing) AndAlso Not (Me.OrderMaster.BillToCustomer Is Nothing) Then
                        Me.OrderMaster.QualifiedRateStructures = DefaultStructureObject.GetRateStructuresForCustomer( _
                             Me.BusinessContext.OrgId _
                             , Me.BusinessContext.OrgUnitId _
                             , Me.OrderMaster.ShipToCustomer.MasterCustomerId _
                             , Me.OrderMaster.ShipToCustomer.SubCustomerId _
                             , Me.OrderMaster.BillToCustomer.MasterCustomerId _
                             , Me.OrderMaster.BillToCustomer.SubCustomerId _
                             , Me.OrderDate)
                    Else
                        Me.OrderMaster.QualifiedRateStructures = DefaultStructureObject.GetRateStructuresForCustomer( _
                         Me.BusinessContext.OrgId _
                         , Me.BusinessContext.OrgUnitId _
                         , String.Empty _
                         , 0 _
                         , String.Empty _
                         , 0 _
                         , Me.OrderDate)
                    End If
                End If

                ' An empty qualified structure for this line means there is nothing better to
                ' offer, so the check ends with False.
                QsString = GetQualifiedStructure()
                If QsString.Length = 0 Then
                    Return False
                End If

                ' Any one of three conditions triggers a rebuild: qualification mode "SHIP"; the
                ' detail list having at least as many entries as the master list; or this line's
                ' structure having a lower SortPriority value than the master's current
                ' RateStructureString.
                If (Me.RateStructureQualificationMode = "SHIP" OrElse _
                Me.DetailQualifiedRateStructures.Count >= Me.OrderMaster.QualifiedRateStructures.Count) OrElse _
                    Me.SortPriority(QsString) < Me.SortPriority(Me.OrderMaster.RateStructureString) Then
                    '
                    ' Create a sorted list of all the available rate structures (as there are two) and sort based on priority.
                    '
                    rsList = New SortedList()
                    ' SortedList is keyed by SortPriority, so each structure needs a distinct
                    ' priority. SortedList.Add raises an exception when a key is already present.
                    For Each strTemp In Me.OrderMaster.QualifiedRateStructures
                        rsList.Add(Me.SortPriority(strTemp), strTemp)
                    Next

                    For Each strTemp In Me.DetailQualifiedRateStructures
                        ' A detail structure is added only if its string is not already a value in
                        ' the list. This gives a union of the master and detail lists without
                        ' repeated strings.
                        If rsList.IndexOfValue(strTemp) = -1 Then
                            rsList.Add(Me.SortPriority(strTemp), strTemp)
                        End If
                    Next

                    rsArray = New System.Collections.ArrayList

                    ' Keys enumerate in ascending order, so rsArray runs from the lowest priority
                    ' value upward. For example, master {A:3, B:1} plus detail {C:2} gives [B, C,
                    ' A], and B becomes _QualifiedStructure.
                    For Each PaidThruIssue In rsList.Keys
                        rsArray.Add(rsList(PaidThruIssue).ToString)
                    Next

                    '
                    ' Reset the Rate Structures
                    '
                    Me._QualifiedStructure = rsArray(0).ToString
                    ' The merged, ordered list replaces the master's list, so later calls from
                    ' other details compare against it.
                    Me.OrderMaster.QualifiedRateStructures = rsArray
                    Return True
                End If
                ' None of the rebuild conditions held, so the master's current structure stands.
                Return False

            End Get
        End Property

        ''' <value>
        ''' Is the issue id for the detail valid based on the start issue and the number 
        ''' of issues.  This is modeled after old code in Gemstone WHERE Start_Issue_Is_Valid_Fn.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        ''' <history>
        ''' </history>
        Public Overrides ReadOnly Property IsIssueDefinitionValid() As Boolean
            Get
                ' This is only valid for subscription or association fulfillment types.
                If Me.Subsystem <> "SUB" Then Return True

                Dim issues As ISubscriptionIssues
                Dim lastIssueOrder As Integer
                Dim volumeEquivalencyIssueSeq As Integer
                Dim startIssueObj As ISubscriptionIssue
                Dim invalidIssueObj As InvalidSubscriptionIssue

                ' The key names this detail's invalid-issue entry. Each failure path uses it to
                ' drop the just-added issue when it is already answered. The success path uses it
                ' to clear a stale entry.
                Dim issueId As String : issueId = InvalidSubscriptionIssue.GetKey(Me)

                ' With no issues defined at all, the issue is flagged IssuesNotDefined. The
                ' property returns False even when the answered issue is removed.
                If Me.Product.SubscriptionProduct.Issues.Count = 0 Then
                    invalidIssueObj = GetInvalidSubscriptionIssue()
                    invalidIssueObj.IssuesNotDefined = True ' tells the issue there are no issues defined
                    Me.ValidationIssues.Add(invalidIssueObj)
                    If Me.ValidationIssues(issueId).Responded Then Me.ValidationIssues.Remove(issueId)
                    Return False
                End If

                issues = Me.Product.SubscriptionProduct.Issues
                ' For fulfillment type "ISSUE", coverage is counted in issue sequence numbers. The
                ' last covered issue is StartIssue + NumberOfUnits - 1. For example, start 10 with
                ' 12 units gives 21.
                If Utilities.StringsEqual(Me.Product.SubscriptionProduct.FulfillmentTypeCodeString, "ISSUE") Then
                    ' If this is not found the stream is either not defined
                    ' or there are not enough issues defined to fulfill this subscription.
                    lastIssueOrder = CInt(Me.StartIssue + Me.RateCodeItem.NumberOfUnits - 1)
                    ' The index of the final item in the collection. Its IssueSeq is taken as the
                    ' highest defined sequence.
                    Dim issueCount As Integer : issueCount = issues.Count - 1

                    ' Because the test is >=, the final defined issue must lie strictly beyond the
                    ' last covered one. In the example, a final IssueSeq of 21 fails and 22
                    ' passes.
                    If lastIssueOrder >= issues.Item(issueCount).IssueSeq Then
                        invalidIssueObj = GetInvalidSubscriptionIssue()
                        invalidIssueObj.EndIssuesCannotBeDetermined = True
                        Me.ValidationIssues.Add(invalidIssueObj)
                        If Me.ValidationIssues(issueId).Responded Then Me.ValidationIssues.Remove(issueId)
                        Return False
                    End If

                    ' Grace units extend the required range. With a last covered issue of 21 and 3
                    ' grace units, the final defined IssueSeq must exceed 24.
                    If Me.RateCodeItem.GraceUnits > 0 Then
                        ' We have a grace case
                        ' If this is not found the stream is either not defined
                        ' or there are not enough issues defined to fulfill this subscription.
                        If lastIssueOrder + Me.RateCodeItem.GraceUnits >= issues.Item(issueCount).IssueSeq Then
                            invalidIssueObj = GetInvalidSubscriptionIssue()
                            invalidIssueObj.EndIssuesCannotBeDetermined = True
                            Me.ValidationIssues.Add(invalidIssueObj)
                            If Me.ValidationIssues(issueId).Responded Then Me.ValidationIssues.Remove(issueId)
                            Return False
                        End If
                    End If
                Else
                    ' It is volume based so the last 
                    startIssueObj = issues.FindObject("IssueSeq", Me.StartIssue)
                    ' Otherwise fulfillment is volume based. The target is the start issue's
                    ' Volume plus NumberOfUnits. For example, start volume 5 with 2 units targets
                    ' volume 7.
                    If Not startIssueObj Is Nothing Then
                        volumeEquivalencyIssueSeq = startIssueObj.Volume + Me.RateCodeItem.NumberOfUnits
                    End If
                    ' OrElse short-circuits, so a missing start issue fails before the zero
                    ' default of volumeEquivalencyIssueSeq is used. A target volume with no start
                    ' issue also fails.
                    If startIssueObj Is Nothing OrElse Me.GetStartIssueForVolume(volumeEquivalencyIssueSeq) Is Nothing Then
                        invalidIssueObj = GetInvalidSubscriptionIssue()
                        invalidIssueObj.EndIssuesCannotBeDetermined = True
                        Me.ValidationIssues.Add(invalidIssueObj)
                        If Me.ValidationIssues(issueId).Responded Then Me.ValidationIssues.Remove(issueId)
                        Return False
                    End If
                End If

                ' No error has occured.
                issueId = InvalidSubscriptionIssue.GetKey(Me)
                ' On success, any earlier invalid-issue entry for this detail is cleared so it
                ' stops blocking.
                If Me.ValidationIssues.Contains(issueId) Then Me.ValidationIssues.Remove(issueId)
                Return True

            End Get
        End Property

        ''' <summary>
        ''' Checks run in a fixed order and the first failure returns False. Most failures record a
        ''' QuantityChangeInvalidIssue through AddInvalidQuantityChangeIssue. A quantity below 1
        ''' returns False with nothing recorded. The meeting limit check uses
        ''' MeetingRegistrationIssue instead. Delegated checks (SetInventoryValues,
        ''' IsMeetingQuantityValid) return their own result without an issue added here.
        ''' </summary>
        Public Overrides ReadOnly Property IsQuantityChangeValid() As Boolean
            Get
                Dim issueId As String

                ' Protect against the drill in choice of negative quantities and we have a core case. 
                If Me.OrderQuantity < 1 Then Return False

                ' For "MBR" lines, a "CAC" product type, or a CAC product found by
                ' IsCACProductExist, blocks any quantity change.
                If Utilities.StringsEqual(Me.Subsystem, "MBR") AndAlso (Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "CAC") OrElse IsCACProductExist()) Then
                    AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_DueToCACMembershipExistance)
                    '
                    ' Core case for non-handled package issue on rate code item creation and deletion
                    ' 
                    Return False
                End If

                ' For "MTG" lines of type "S", the existing count is the unsaved quantity on other
                ' lines of this order plus what the ship-to customer already used across orders.
                If Utilities.StringsEqual(Me.Subsystem, "MTG") AndAlso Utilities.StringsEqual(Me.ProductTypeCodeString, "S") Then
                    '
                    ' Student meeting badge
                    '
                    Dim maxRegistrantRegistrations As Integer
                    Dim calculatedNewRegistrations As Integer
                    Dim existingRegistrations As Integer
                    Dim otherLineRegistrations As Integer
                    Dim customerRegistrations As Integer

                    otherLineRegistrations = GetUnsavedMeetingQuantityForOtherLines()
                    customerRegistrations = ShipCustomerAlreadyUsedQuantityAcrossOrders()

                    existingRegistrations = otherLineRegistrations + customerRegistrations
                    '
                    ' Note that when commiting the meeting via the updates to the entity, checks are again made.
                    '
                    Select Case Me.ObjectState
                        ' For a saved line, only the increase over the original order_qty is
                        ' counted. For example, original 2, new 5 and existing 4 give 3 + 4 = 7.
                        ' If the quantity did not rise, the calculated value stays 0 and the limit
                        ' cannot be exceeded.
                        Case BusinessObjectState.PersistentChanged
                            If Me.OrderQuantity > Me.SourceRow("order_qty", DataRowVersion.Original) Then
                                calculatedNewRegistrations = CInt(Me.OrderQuantity - Me.SourceRow("order_qty", DataRowVersion.Original) + existingRegistrations)
                            End If
                        Case Else
                            ' A new or other-state line counts its whole quantity plus the
                            ' existing registrations.
                            calculatedNewRegistrations = CInt(Me.OrderQuantity + existingRegistrations)
                    End Select

                    maxRegistrantRegistrations = Me.Product.MeetingProduct.MaxRegistrantRegistrations

                    ' A maximum of 0 means there is no limit. With the example above, a maximum of
                    ' 6 fails.
                    If maxRegistrantRegistrations > 0 AndAlso calculatedNewRegistrations > maxRegistrantRegistrations Then
                        MeetingRegistrationIssue.Assert(True, Me, MeetingRegistrationIssueType.MaximumLimitWillBeExceeded)
                        Return False
                    End If
                End If

                If Utilities.StringsEqual(Me.Subsystem, "ADV") Then
                    ' Repeat the cancompleteorder business logic by not allowing a quantity change if there are 
                    ' not enough advertising sales pieces left to fill the order.
                    Dim advRemainingQuantity As Integer = CInt(Me.Product.AdvertisingProduct.RestrictedRemainingForSaleQuantity)
                    ' The advertising check applies only when a restricted sale quantity is set
                    ' and some quantity remains. It then blocks a line in status "A" whose
                    ' quantity is above the remaining amount. With nothing remaining, the check is
                    ' skipped.
                    If Me.Product.AdvertisingProduct.RestrictedSaleQuantity > 0 AndAlso advRemainingQuantity > 0 Then
                        If Me.OrderQuantity > advRemainingQuantity AndAlso Utilities.StringsEqual(Me.LineStatusCodeString, "A") Then
                            AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_DueToAdvertisingRestrictedSaleExceeded)
                            Return False
                        End If
                    End If
                End If

                ' "FND" lines are always refused, whatever the quantity.
                If Utilities.StringsEqual(Me.Subsystem, "FND") Then
                    ' business logic only allows change to MBR quantity
                    AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_WhenLineIsFundraisingProgram)
                    Return False
                End If

                If Utilities.StringsEqual(Me.Subsystem, "INV") AndAlso Utilities.StringsEqual(Me.ProductTypeCodeString, "S") Then
                    ' For "INV" lines of type "S", any detail on the order whose RelatedLineNumber
                    ' points at this line's number counts as a subordinate line and blocks the
                    ' change.
                    Dim ordermasterIdSet = _
                    From om In Me.OrderMaster.Details _
                            Where (DirectCast(om, IOrderDetail).RelatedLineNumber = Me.OrderLineNumber) _
                            Select DirectCast(om, IOrderDetail)
                    If ordermasterIdSet.Count > 0 Then
                        AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_WhenSubordinateFulfillmentDetailsPresent)
                        Return False
                    End If
                End If

                ' New #1257 - This block of code is an attempt to prevent a change to an INV or MTG detail that is the child of a CRMTHINV and CRMTHMTG product.  
                ' If the user changes the quantity of the child quantity, then the parent should controll that.
                ' And if the user selects the child, then we have to tell the user to go back to the parent and change the quantity there.
                If Me.OrderLineNumber <> Me.RelatedLineNumber AndAlso Not Me.ParentDetail Is Nothing AndAlso _
                   Me.ParentDetail.Subsystem = "INV" AndAlso _
                   Utilities.StringsEqual(Me.ParentDetail.ProductTypeCodeString, "S") AndAlso _
                   Not Me.ParentDetail.Product Is Nothing AndAlso _
                   Utilities.StringsEqual(Me.ParentDetail.Product.PricingMethodCodeString, "PROD") AndAlso _
                   Me.ParentDetail.OrderQuantity = Me.OrderMaster.PreservedOrderDetails.GetValue("OrderQuantity", Me.RelatedLineNumber) Then
                    ' A child line blocks while its parent ("INV", type "S", pricing "PROD") still
                    ' has the quantity preserved for the related line. Once the parent's quantity
                    ' changes, this rule no longer stops the child.
                    AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_WhenCrmthInvOrMtgProductPresent)
                    Return False
                End If

                '
                ' Compensate for changes and the original.
                '
                Select Case Me.ObjectState

                    ' For a saved, changed line, statuses other than "P" go through the full set
                    ' of status checks. Status "P" only re-runs the inventory or meeting checks in
                    ' the Else branch.
                    Case BusinessObjectState.PersistentChanged
                        'In this case, we know the LineStatusCode changed, just need to figure out if we are stuck, when we try to rollback
                        If Not Utilities.StringsEqual(Me.LineStatusCodeString, "P") Then

                            ' An invoiced line is blocked unless its subsystem is "INV", "MTG",
                            ' "ADV" or "MISC".
                            If Not (Me.Subsystem = "INV" OrElse Me.Subsystem = "MTG" OrElse Utilities.StringsEqual(Me.Subsystem, "ADV") _
                            OrElse Me.Subsystem = "MISC") _
                            AndAlso Me.InvoiceNumber.Length <> 0 Then
                                AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_ForTermPackages)
                                Return False
                            End If

                            ' On a paid line outside "INV", only an increase over the original
                            ' order_qty is refused. Decreases pass this test.
                            If Not Utilities.StringsEqual(Me.Subsystem, "INV") AndAlso Me.PaidAmount > 0 Then
                                If Me.SourceRow("order_qty", DataRowVersion.Original) < Me.OrderQuantity Then
                                    AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_ForPaidDetails)
                                    Return False
                                End If
                            End If

                            ' Status "C" lines cannot change quantity.
                            If Utilities.StringsEqual(Me.LineStatusCodeString, "C") Then
                                AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_ForCancelledDetails)
                                Return False
                            End If

                            If Utilities.StringsEqual(Me.Subsystem, "INV") Then
                                ' A fulfill status of "S" is rejected before the active-line check
                                ' below is reached.
                                If Utilities.StringsEqual(Me.FulfillStatusCodeString, "S") Then
                                    AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_INVDetailAllocated)
                                    Return False
                                End If

                                ' An active line whose fulfill status is not "N" is refused. The
                                ' issue type follows the fulfill code ("L", "R", "P", "S"), with a
                                ' general issue for any other code.
                                If Utilities.StringsEqual(Me.LineStatusCodeString, "A") AndAlso
                                   Not Utilities.StringsEqual(Me.LineStatusCodeString, "PK") AndAlso
                                   Not Utilities.StringsEqual(Me.FulfillStatusCodeString, "N") Then
                                    ' The line is Active and the inventory is Allocated
                                    If Utilities.StringsEqual(Me.FulfillStatusCodeString, "L") Then
                                        AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_INVDetailSaved)
                                    ElseIf Utilities.StringsEqual(Me.FulfillStatusCodeString, "R") Then
                                        AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_INVDetailCloseOutProcessed)
                                    ElseIf Utilities.StringsEqual(Me.FulfillStatusCodeString, "P") Then
                                        AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_INVDetailPicked)
                                    ElseIf Utilities.StringsEqual(Me.FulfillStatusCodeString, "S") Then
                                        AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_INVDetailAllocated)
                                    Else
                                        AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.GeneralQuantityChangeNotValid)
                                    End If
                                    Return False
                                End If
                            End If

                            If Utilities.StringsEqual(Me.Subsystem, "MTG") Then
                                ' Do not check the meeting capacity for badges.
                                '
                                ' And for non-quantity changing badges.
                                '
                                If Not Utilities.StringsEqual(Me.ProductTypeCodeString, "BADGE") Then
                                    ' Meeting capacity and waitlist are checked only when the
                                    ' quantity rises above the original and the line is "A" or
                                    ' "W", or "P" with CommitMeetingOnPerformaFlag set. Badge
                                    ' products skip these checks.
                                    If (Utilities.StringsEqual(Me.LineStatusCodeString, "A") OrElse _
                                        Utilities.StringsEqual(Me.LineStatusCodeString, "W") OrElse _
                                        (Utilities.StringsEqual(Me.LineStatusCodeString, "P") AndAlso Me.CommitMeetingOnPerformaFlag)) Then
                                        If Me.OrderQuantity > Me.SourceRow("order_qty", DataRowVersion.Original) Then
                                            Dim meetingProduct As IMeetingProduct

                                            meetingProduct = Me.GetMeetingInfo
                                            ' Confirm that the meeting isn't already full.
                                            If Me.IsCapacityFilled(meetingProduct) Then
                                                AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_MeetingCapacityFilled)
                                                Return False
                                            End If
                                            ' Confirm that the meeting isn't already on the waitlist.
                                            If Me.IsWaitlist(meetingProduct) Then
                                                AddInvalidQuantityChangeIssue(InvalidQuantityChangeIssue.PreventQuantityChange_ForWaitlistedAttendee)
                                                Return False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' For non-"S" inventory lines, SetInventoryValues decides, and its
                            ' False result is returned as it stands.
                            If Utilities.StringsEqual(Me.Subsystem, "INV") Then
                                If Not Utilities.StringsEqual(Me.ProductTypeCodeString, "S") Then
                                    If Not SetInventoryValues() Then
                                        Return False
                                    End If
                                End If
                            End If
                        Else
                            ' With status "P", inventory is rechecked only when the quantity rose.
                            ' Meeting lines go through IsMeetingQuantityValid, and other
                            ' subsystems pass.
                            If Me.Subsystem = "INV" Then
                                If Not Utilities.StringsEqual(Me.ProductTypeCodeString, "S") Then
                                    If Me.SourceRow("order_qty", DataRowVersion.Original) < Me.OrderQuantity Then
                                        If Not SetInventoryValues() Then
                                            Return False
                                        End If
                                    End If
                                End If
                            Else
                                If Me.Subsystem = "MTG" Then
                                    If Not Me.IsMeetingQuantityValid Then
                                        Return False
                                    End If
                                End If
                            End If
                        End If

                    ' New lines run only the inventory or meeting checks. States other than new or
                    ' changed fall straight through to success.
                    Case BusinessObjectState.New_Renamed
                        If Me.Subsystem = "INV" Then
                            If Not Utilities.StringsEqual(Me.ProductTypeCodeString, "S") Then
                                If Not SetInventoryValues() Then
                                    Return False
                                End If
                            End If
                        End If
                        If Me.Subsystem = "MTG" Then
                            If Not Me.IsMeetingQuantityValid Then
                                Return False
                            End If
                        End If
                End Select


                ' No error has occured.
                issueId = QuantityChangeInvalidIssue.GetKey(Me)
                ' Reaching this point means every check passed, so any stale quantity issue for
                ' this detail is cleared.
                If Me.ValidationIssues.Contains(issueId) Then Me.ValidationIssues.Remove(issueId)
                Return True

            End Get
        End Property

        ''' <summary>
        ''' Each detail keeps at most one quantity issue. Any earlier one is replaced by a new issue
        ''' carrying the given type and the product's short name.
        ''' </summary>
        Private Sub AddInvalidQuantityChangeIssue(ByVal IssueType As InvalidQuantityChangeIssue)
            Dim issueId As String : issueId = QuantityChangeInvalidIssue.GetKey(Me)
            If Me.ValidationIssues.Contains(issueId) Then
                Me.ValidationIssues.Remove(issueId)
            End If
            Me.ValidationIssues.Add(New QuantityChangeInvalidIssue(Me, IssueType, Me.Product.ShortName))
            ' If the entry under the key reports a response, it is removed at once. The caller
            ' still returns False.
            If Me.ValidationIssues(issueId).Responded Then
                Me.ValidationIssues.Remove(issueId)
            End If
        End Sub

        ''' <value>
        ''' When the quantity of this object is changed that the CRMO meets cpapcity.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        ''' <history>
        ''' </history>
        Public Overrides ReadOnly Property IsMeetingQuantityValid() As Boolean

            Get
                Dim meetingProduct As IMeetingProduct
                Dim issueId As String
                Dim deniedResponse As Boolean = True
                ' Only "MTG" lines are checked. Every other subsystem passes at once without
                ' reading meeting data.
                If Not Utilities.StringsEqual(Me.Subsystem, "MTG") Then
                    ' This test only applies to CRMO lines.
                    Return True
                Else
                    meetingProduct = Me.GetMeetingInfo
                End If

                ' Product types "P", "F" and "BADGE" pass without any capacity test.
                If Utilities.StringsEqual(Me.ProductTypeCodeString, "P") _
                            OrElse Utilities.StringsEqual(Me.ProductTypeCodeString, "F") _
                            OrElse Utilities.StringsEqual(Me.ProductTypeCodeString, "BADGE") Then
                    ' If the capacity can be overridden, then allow this as well.
                    ' The system will override the capacity during the save of the data.
                    Return True
                End If
                ' The condition reduces to: CommitMeetingOnPerformaFlag is set, or the status is
                ' "A". When the capacity can be overridden, IsMeetingCapacityOverriden is set and
                ' the check passes.
                If (Me.CommitMeetingOnPerformaFlag) OrElse (Not Me.CommitMeetingOnPerformaFlag AndAlso Utilities.StringsEqual(Me.LineStatusCodeString, "A")) Then
                    If Me.CanOverrideMeetingCapacity(meetingProduct) Then
                        Me.IsMeetingCapacityOverriden = True
                        Return True
                    End If
                End If

                ' Check if the number of registrations will exceed the number of registrations plus this registration.
                If Me.IsCapacityFilled(meetingProduct) Then
                    '
                    ' Inform customer that the meeting is already at capacity.
                    issueId = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.CapacityWillBeExceeded)
                    ' Exceeding capacity always returns False. An answered issue is removed, but
                    ' the result stays False.
                    MeetingRegistrationIssue.Assert(True, Me, MeetingRegistrationIssueType.CapacityWillBeExceeded)
                    If Me.ValidationIssues(issueId).Responded Then Me.ValidationIssues.Remove(issueId)
                    Return False
                Else
                    ' This tests whether this line's quantity plus the current registrations
                    ' passes capacity. For example, capacity 50 with 48 registrations and quantity
                    ' 3 gives 51, which passes capacity.
                    If meetingProduct.Capacity < Me.OrderQuantity + meetingProduct.Registrations Then
                        If Not Me.OrderLineNumber = Me.RelatedLineNumber Then
                            ' Check to see if there is some strange case for a guest meeting.
                            If Me.ParentDetail.Subsystem = "MTG" Then
                                If Utilities.StringsEqual(Me.ParentDetail.LineStatusCodeString, "P") Then
                                    ' Reading this property can change the line: a child of a
                                    ' "MTG" parent in status "P" has its own status set to "P".
                                    Me.LineStatusCode.Code = "P"
                                End If
                            End If
                        End If
                        ' AndAlso binds tighter than OrElse, so the warning applies to status "A",
                        ' or to status "P" with CommitMeetingOnPerformaFlag set.
                        If Utilities.StringsEqual(Me.LineStatusCodeString, "A") _
                        OrElse Utilities.StringsEqual(Me.LineStatusCodeString, "P") AndAlso Me.CommitMeetingOnPerformaFlag Then

                            issueId = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.RegistrationsWillEqualCapacity)
                            '
                            ' Inform custmer that the registrations will equal capacity.
                            MeetingRegistrationIssue.Assert(True, Me, MeetingRegistrationIssueType.RegistrationsWillEqualCapacity)

                            ' A Deny response makes the result False, and any other response makes
                            ' it True. In both cases the issue is removed.
                            If Me.ValidationIssues(issueId).Responded Then
                                If Me.ValidationIssues(issueId).Response.StandardResponseValue = StandardResponseEnum.Deny Then
                                    deniedResponse = False
                                Else
                                    deniedResponse = True
                                End If
                                Me.ValidationIssues.Remove(issueId)
                            End If

                        End If

                    End If
                    ' deniedResponse starts True, so the check passes when there is no capacity
                    ' problem. It also passes when the warning is raised but not yet answered.
                    Return deniedResponse
                End If

            End Get
        End Property

#End Region


#End Region

    End Class

End Namespace
