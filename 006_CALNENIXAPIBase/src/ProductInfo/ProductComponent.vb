' Extends the generated product component business object with the rules for attaching one product
' as a component of another. While the row is being added, the identity setters
' (ComponentProductId, ParentProduct, ProductCode) run IsComponentValid. That getter looks for
' exactly one active, valid product in the current organization and raises issues for
' self-reference, cycles, expiry or ambiguity. On success it writes the matched identity back,
' setting IsProductValidated first so those writes do not validate again. The rate method,
' structure and code setters accept specific rates only for a package owner or an INV owner of
' type S priced COMP, and EnableDisableProperties and SetReadOnlyForRateMethodCode keep the
' Required and ReadOnly flags in step. Priority sequences are numbered per ProductId across the
' container: new rows take the next number, and the move methods swap numbers with the nearest
' neighbour.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Interfaces.Extensions

Namespace ProductInfo

    <Serializable()>
    Public Class ProductComponent
        Inherits CALNENIX.API.Generated.ProductInfo.ProductComponent

        ''' <summary>
        ''' Cached parent product code, read lazily from ComponentProduct once the object is loaded,
        ''' or stored through the validating setter.
        ''' </summary>
        Private _ParentProduct As String = String.Empty

        ''' <summary>
        ''' Cached product code, read lazily from ComponentProduct while it is still empty.
        ''' </summary>
        Private _ProductCode As String = String.Empty

        ''' <summary>
        ''' Becomes True once IsComponentValid has matched a product; the identity setters check it
        ''' first, so the write-back at the end of IsComponentValid does not re-enter validation.
        ''' </summary>
        Private _IsProductValidated As Boolean

        Private _RateCodeList As ICode = Nothing
#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Selective Overridables"

#Region " MovePrioritySequenceDown - Selective Overridable "

        ''' <summary>
        ''' Swaps this component's PrioritySeq with the next higher one among components of the same
        ''' ProductId. Example: with sequences 1, 3 and 4 and this one at 1, the minimum above 1 is
        ''' 3, so the component holding 3 gets 1 and this one takes 3.
        ''' </summary>
        Public Overrides Sub MovePrioritySequenceDown()

            ' When this component already holds the highest sequence for its ProductId there is no
            ' later one to swap with, and the query below would return no rows.
            If PrioritySeq <> GetMaxPrioritySequence() Then
                '' Minimum priority seq greater than the current priority seq
                Dim minPriority As Long = (From CC As IProductComponent In Container _
                                           Where CC.PrioritySeq > PrioritySeq AndAlso CC.ProductId = ProductId Select CC.PrioritySeq).Min

                ' The partner is found by PrioritySeq alone through the container's FindObject; if
                ' none is found, both sequences stay unchanged.
                Dim ProductComponent As IProductComponent = CType(CurrentComponentsDetails.FindObject("PrioritySeq", minPriority), IProductComponent)

                If Not ProductComponent Is Nothing Then
                    ' The partner takes the old value before this one is overwritten; otherwise
                    ' both would end up with the same sequence.
                    ProductComponent.PrioritySeq = PrioritySeq
                    PrioritySeq = minPriority
                End If
            End If
        End Sub


#End Region

#Region " MovePrioritySequenceUp - Selective Overridable "

        ''' <summary>
        ''' Mirror of MovePrioritySequenceDown that swaps with the nearest lower sequence of the
        ''' same ProductId. Example: with sequences 1, 2 and 5 and this one at 5, the maximum below
        ''' 5 is 2, so the partner becomes 5 and this one becomes 2.
        ''' </summary>
        Public Overrides Sub MovePrioritySequenceUp()

            ' Sequence 1 is treated as the top. The Any check makes sure Max below has at least
            ' one value, since LINQ Max over an empty sequence of Long throws.
            If PrioritySeq <> 1 AndAlso (From CC As IProductComponent In Container _
                                         Where CC.PrioritySeq < PrioritySeq AndAlso CC.ProductId = ProductId).Any() Then
                ''Maximum priority seq lesser than the current priority seq
                Dim maxPriority As Long = (From CC As IProductComponent In Container _
                                           Where CC.PrioritySeq < PrioritySeq AndAlso CC.ProductId = ProductId Select CC.PrioritySeq).Max

                Dim ProductComponent As IProductComponent = CType(CurrentComponentsDetails.FindObject("PrioritySeq", maxPriority), IProductComponent)

                If Not ProductComponent Is Nothing Then

                    ProductComponent.PrioritySeq = PrioritySeq
                    PrioritySeq = maxPriority

                End If

            End If

        End Sub


#End Region
#End Region

#Region "Properties"

        ''' <summary>
        ''' Typed view of Container so the move methods can call FindObject; it assumes the
        ''' container is an IProductComponents collection.
        ''' </summary>
        Private ReadOnly Property CurrentComponentsDetails() As IProductComponents
            Get
                Return CType(Container, IProductComponents)
            End Get
        End Property


        Public Overrides Property ComponentProductId() As Long
            Get
                Return CLng(Getter("ComponentProductId"))
            End Get
            Set(ByVal value As Long)
                Dim OldValue As Long
                ' Reacts only while the row is being added and the id changes to a different
                ' positive value. The new id is stored first so that IsComponentValid, which reads
                ' ComponentProductId, checks the new product.
                If ObjectState = BusinessObjectState.Add AndAlso value > 0 AndAlso value <> MyBase.ComponentProductId Then
                    OldValue = MyBase.ComponentProductId
                    Setter("ComponentProductId", value)
                    ' Skipped once a product has been matched. The call is made for its side
                    ' effects: it raises the validation issues and, on success, copies the matched
                    ' product's fields.
                    If Not IsProductValidated Then
                        If Not IsComponentValid Then
                        End If
                    End If
                End If
            End Set
        End Property

        Public Overrides Property RateCode() As ICode
            Get
                Return CType(Getter("RateCode"), ICode)
            End Get
            Set(ByVal value As ICode)
                ' A changed code with a rate structure present is accepted in SPECIFIC mode when
                ' the owner is a package, or an INV product of type S priced COMP. Otherwise only
                ' an empty code or a CALCULATED method lets it through. Example: with method
                ' SPECIFIC, an owner that is neither a package nor INV, and a non-empty new code,
                ' nothing changes.
                If Not Utilities.StringsEqual(MyBase.RateCodeString, value.Code) AndAlso MyBase.RateStructureString.Length > 0 Then
                    If MyBase.RateMethodCodeString = "SPECIFIC" AndAlso _
                       (Parent.IsPackageProduct OrElse _
                        (Parent.SubsystemString = "INV" AndAlso _
                         Parent.ProductTypeCodeString = "S" AndAlso _
                         Parent.PricingMethodCodeString = "COMP")) Then
                        MyBase.RateCode = value
                    ElseIf value.Code.Length = 0 OrElse Utilities.StringsEqual(RateMethodCodeString, "CALCULATED") Then
                        MyBase.RateCode = value
                    End If
                Else
                    ' For the same code, or when no rate structure is set yet, the value only
                    ' fills an empty rate code and never replaces an existing one.
                    If MyBase.RateCode Is Nothing OrElse MyBase.RateCodeString.Length <= 0 Then
                        MyBase.RateCode = value
                    End If
                End If
            End Set
        End Property

        Public Overrides Property RateStructure() As ICode
            Get
                Return CType(Getter("RateStructure"), ICode)
            End Get
            Set(ByVal value As ICode)
                ' Uses the same acceptance rules as RateCode, but with no requirement that another
                ' field is already set.
                If Not Utilities.StringsEqual(MyBase.RateStructureString, value.Code) Then
                    If MyBase.RateMethodCodeString = "SPECIFIC" AndAlso _
                       (Parent.IsPackageProduct OrElse _
                        (Parent.SubsystemString = "INV" AndAlso _
                         Parent.ProductTypeCodeString = "S" AndAlso _
                         Parent.PricingMethodCodeString = "COMP")) Then
                        MyBase.RateStructure = value
                    ElseIf value.Code.Length = 0 OrElse Utilities.StringsEqual(RateMethodCodeString, "CALCULATED") Then
                        MyBase.RateStructure = value
                    End If
                Else
                    If MyBase.RateStructure Is Nothing OrElse MyBase.RateStructureString.Length <= 0 Then
                        MyBase.RateStructure = value
                    End If
                End If
                ' Runs on every assignment, accepted or not, so any rate code is cleared whenever
                ' a rate structure is assigned.
                MyBase.RateCode.Code = ""
            End Set
        End Property

        Public Overrides Property RateMethodCode() As ICode
            Get
                Return CType(Getter("RateMethodCode"), ICode)
            End Get
            Set(ByVal value As ICode)
                ' CALCULATED is always accepted; any other method is accepted only for a package
                ' owner or an INV owner of type S priced COMP, and is silently ignored otherwise.
                If Utilities.StringsEqual(value.Code, "CALCULATED") Then
                    Setter("RateMethodCode", value)
                ElseIf Parent.IsPackageProduct OrElse _
                        (Parent.SubsystemString = "INV" AndAlso _
                        Parent.ProductTypeCode.Code = "S" AndAlso _
                        Parent.PricingMethodCode.Code = "COMP") Then

                    Setter("RateMethodCode", value)
                End If

                ' Tests the stored value rather than the argument, so the codes are also cleared
                ' when a non-calculated value was rejected and CALCULATED was already in place.
                If Utilities.StringsEqual(RateMethodCodeString, "CALCULATED") Then
                    RateCode.Code = ""
                    RateStructure.Code = ""
                End If

                ' Re-derives the Required flags for rate structure and rate code from the method
                ' now stored.
                EnableDisableProperties()
            End Set
        End Property

        Public Overrides ReadOnly Property Subsystem() As String
            Get
                ' With no owner loaded the subsystem is empty, so the ECD check in Validate cannot
                ' fire.
                If Not Parent Is Nothing Then
                    Return Parent.SubsystemString
                End If
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property IsRateCodeValid() As Boolean
            Get
                ' Valid only when ComponentProduct.RateCodes holds one entry matching both the
                ' current rate structure and the current rate code.
                Dim keysDict As New System.Collections.Specialized.ListDictionary()
                keysDict.Add("RateStructure", RateStructureString)
                keysDict.Add("RateCode", RateCodeString)
                Return CBool(IIf(ComponentProduct.RateCodes.FindObject(keysDict) Is Nothing, False, True))
            End Get
        End Property

        Public Overrides ReadOnly Property IsRateStructureValid() As Boolean
            Get
                ' Looks up by structure alone, so any rate code under that structure makes it
                ' valid.
                Return CBool(IIf(ComponentProduct.RateCodes.FindObject("RateStructure", RateStructureString) Is Nothing, False, True))
            End Get
        End Property

        Public Overrides Property ParentProduct() As String
            Get
                ' Loaded rows take the value from ComponentProduct on first read; rows being added
                ' keep whatever was set.
                If ObjectState = BusinessObjectState.Complete AndAlso _ParentProduct.Length = 0 Then
                    _ParentProduct = ComponentProduct.ParentProduct
                End If
                Return _ParentProduct
            End Get
            Set(ByVal value As String)
                ' While adding, a non-empty value is kept only if a product was already matched or
                ' IsComponentValid succeeds. Empty values, and rows in any other state, are stored
                ' directly without validation.
                If value.Length > 0 AndAlso ObjectState = BusinessObjectState.Add Then
                    If IsProductValidated Then
                        _ParentProduct = Value
                    ElseIf IsComponentValid Then
                        _ParentProduct = Value
                    End If
                Else
                    _ParentProduct = Value
                End If
            End Set
        End Property

        Public Overrides Property ProductCode() As String
            Get
                ' Read lazily from ComponentProduct while nothing has been stored, whatever the
                ' object state.
                If _ProductCode.Length = 0 AndAlso Not ComponentProduct Is Nothing Then
                    _ProductCode = ComponentProduct.ProductCode
                End If
                Return _ProductCode
            End Get
            Set(ByVal value As String)
                ' Uses the same gate as ParentProduct: while adding, a non-empty code is kept only
                ' after a successful match.
                If value.Length > 0 AndAlso ObjectState = BusinessObjectState.Add Then
                    If IsProductValidated Then
                        _ProductCode = Value
                    ElseIf IsComponentValid Then
                        _ProductCode = Value
                    End If

                Else
                    _ProductCode = value
                End If
                ' Every assignment, accepted or not, resets the base rate method code to
                ' CALCULATED.
                SetRateMethodCode()
            End Set
        End Property


        Public Overrides Property Description() As String

            Get
                ' Always shows the component product's short name; the value given to the setter
                ' is stored on the base but is not returned here.
                If Not ComponentProduct Is Nothing Then
                    Return ComponentProduct.ShortName
                Else
                    Return ""
                End If

            End Get
            Set(ByVal Value As String)
                MyBase.Description = Value
            End Set

        End Property

        Public Overrides Property ProductId() As Long
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(ByVal value As Long)
                ' Only new rows may change owner. RefreshChildObject marks the Parent child as
                ' unfilled so Parent is looked up for the new id, and InvalidProductIssue is
                ' raised when no such product exists.
                If ObjectState = BusinessObjectState.Add Then
                    Setter("ProductId", value)
                    RefreshChildObject("Parent")
                    InvalidProductIssue.Assert(Parent Is Nothing, Me, CStr(Me.ProductId))
                End If
            End Set
        End Property

#End Region



#Region "Validation Methods"
        ''' <summary>
        ''' False when no related component product is present. For an ADV component product that is
        ''' not a master, the related product must be an ADV master. The component's parent product
        ''' must also match, ignoring case, either the owner's parent product or the related
        ''' product's. Example: component parent X, owner parent Y and related parent X passes; X, Y
        ''' and Z fails.
        ''' </summary>
        Private ReadOnly Property IsRelatedComponentValid() As Boolean
            Get
                Dim RetVal As Boolean = True
                If RelatedComponentProductInfo Is Nothing Then RetVal = False


                If RetVal Then
                    If Not ComponentProduct Is Nothing Then
                        If Utilities.StringsEqual(ComponentProduct.SubsystemString.ToUpper, "ADV") AndAlso (ComponentProduct.MasterProductFlag = False) Then
                            ''Added for TSIP-1946: for non Master products, the component FM product should be having FM Master as its component
                            If Not (Utilities.StringsEqual(RelatedComponentProductInfo.SubsystemString, "ADV") AndAlso RelatedComponentProductInfo.MasterProductFlag = True) Then
                                RetVal = False
                            End If
                            ''If related Component Master FM is added directly in the product component to the FM Product, it should have the same Parent as the current FM Product or 
                            ''should have a valid parent product in order to pass validation
                            If Not (Utilities.StringsEqual(ComponentProduct.ParentProduct.ToUpper, Parent.ParentProduct.ToUpper) OrElse (Utilities.StringsEqual(ComponentProduct.ParentProduct.ToUpper, RelatedComponentProductInfo.ParentProduct.ToUpper))) Then
                                RetVal = False
                            End If
                        End If
                    End If
                End If

                Return RetVal
            End Get
        End Property

#End Region

#Region "Private Members"

        ''' <summary>
        ''' Only SPECIFIC makes rate structure and rate code required, and every branch leaves both
        ''' editable. Does nothing while RateMethodCode is Nothing.
        ''' </summary>
        Private Sub EnableDisableProperties()
            If Not RateMethodCode Is Nothing Then

                Dim RateMethodCodeValue As String = RateMethodCodeString

                Select Case RateMethodCodeValue
                    Case "CALCULATED"
                        Required("RateStructure") = False
                        Required("RateCode") = False
                        [ReadOnly]("RateStructure") = False
                        [ReadOnly]("RateCode") = False
                        Exit Select
                    Case "SPECIFIC"
                        Required("RateStructure") = True
                        Required("RateCode") = True
                        [ReadOnly]("RateStructure") = False
                        [ReadOnly]("RateCode") = False
                        Exit Select
                    Case Else
                        Required("RateStructure") = False
                        Required("RateCode") = False
                        [ReadOnly]("RateStructure") = False
                        [ReadOnly]("RateCode") = False
                End Select
            End If
        End Sub

        Private Sub SetRateMethodCode()
            ' Writes straight to the base property's Code, which bypasses the override's owner
            ' checks and EnableDisableProperties.
            MyBase.RateMethodCode.Code = "CALCULATED"
        End Sub

        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            ' Clears the child's filled flag and calls NewKey(False) on its parent object; a
            ' missing child is ignored.
            If Not Me.Children(ChildObjectName) Is Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
                Me.Children(ChildObjectName).ParentObject.NewKey(False)
            End If
        End Sub


#End Region

        Public Overrides Sub Validate()
            ' Base rules run first. In each Assert below, the first argument is the failure
            ' condition for its issue.
            MyBase.Validate()

            'Adding as part of TFS 3360
            LockedCurrencyMismatchIssue.Assert(IsCurrencyLockMistmatchForComponent, Me)

            'Condition Added for defect 7491
            ConflictingLockedCurrencyForComponent.Assert(IsComponentCurrencyConflictExists, Me.Container)

            ' Added for issue 5906 fix by receiving the valid invalid flag from IsRelatedComponentValid
            InvalidRelatedComponentIDIssue.Assert(Not IsRelatedComponentValid, Me)

            ' Components are rejected outright when the owner's subsystem is ECD.
            DCDSetupIssue.Assert(Utilities.StringsEqual(Me.Subsystem.ToUpper, "ECD"), Me, "Component", "Product component cannot be defined for ECD products")
        End Sub

#Region "Validation"

        ''' <summary>
        ''' This property does more than check. It raises and clears validation issues, and on
        ''' success it overwrites the identity fields with the matched product's.
        ''' </summary>
        Public Overrides ReadOnly Property IsComponentValid() As Boolean
            Get
                Dim RetVal As Boolean
                Dim FilterBy As String = String.Empty
                Dim Products As IProducts = CType(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), IProducts)


                ' With nothing entered yet the row counts as valid, so an empty new row raises no
                ' issues.
                If ParentProduct.Length = 0 AndAlso ProductCode.Length = 0 AndAlso ComponentProductId = 0 Then
                    Return True
                End If

                ' Them make sure the current product cannot be the same as the component

                ' While adding component itself to the Package product issue needs to be thrown
                ' the existing behavior function is not throwing the issue
                ' so explicitly a check is added here

                RetVal = (ProductId = ComponentProductId)
                InvalidComponentIssue.Assert(RetVal, Me, "Self", "Product cannot be a component of Itself.")
                If RetVal Then
                    Return False
                End If
                ' Fails when the component's own component list, from the stored procedure,
                ' already contains the owning ProductId, since adding it would close a loop.
                RetVal = CheckComponentCyclicRelationship(ComponentProductId, ProductId)
                InvalidComponentIssue.Assert(RetVal, Me, "Cyclic", "Cyclic Relationship exists between the Product and the Component.")

                If RetVal Then
                    Return False
                End If
                ' An id wins; otherwise the filter uses code alone, or parent plus code, or, with
                ' only a parent, the product whose code equals that parent. Example: ParentProduct
                ' P with no code filters ParentProduct = P and ProductCode = P.
                If ComponentProductId > 0 Then
                    Products.Filter.Add("ProductId", CStr(ComponentProductId()))
                ElseIf ParentProduct.Length = 0 AndAlso ProductCode.Length > 0 Then
                    Products.Filter.Add("ProductCode", ProductCode)
                ElseIf ParentProduct.Length > 0 AndAlso ProductCode.Length > 0 Then
                    Products.Filter.Add("ParentProduct", ParentProduct)
                    Products.Filter.Add("ProductCode", ProductCode)
                ElseIf ParentProduct.Length > 0 AndAlso ProductCode.Length = 0 Then
                    Products.Filter.Add("ParentProduct", ParentProduct)
                    Products.Filter.Add("ProductCode", ParentProduct)
                End If
                ' Only products with status A and ValidFlag Y in the current organization and unit
                ' can match.
                Products.Filter.Add("OrganizationId", BusinessContext.OrgId)
                Products.Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
                Products.Filter.Add("ValidFlag", "Y")
                Products.Filter.Add("ProductStatusCode", "A")
                Products.Fill()

                FilterBy = InvalidProductIssue.GetKey(Me)
                ' A single match whose expiration date is before today's server date is rejected;
                ' an unset date (Nothing) never expires.
                If Products.Count = 1 AndAlso Not Products(0).ExpirationDate = Nothing Then
                    If Products(0).ExpirationDate < CDate(Functions.InvariantDateFormat(App.ServerDateTime.Date)) Then
                        FilterBy = InvalidProductIssue.GetKey(Me)
                        ValidationIssues.Add(New InvalidProductIssue(Me, "Added component is not available as of today or "))
                        Return False
                    End If
                End If

                ' More than one match means the entered values are ambiguous.
                If Products.Count > 1 Then
                    FilterBy = AmbigiousProductIssue.GetKey
                    ValidationIssues.Add(New AmbigiousProductIssue(Products(0).ProductCode))
                    Return False
                End If

                If Products.Count = 0 Then
                    FilterBy = InvalidProductIssue.GetKey(Me)
                    ValidationIssues.Add(New InvalidProductIssue(Me, "Selected component"))
                    Return False
                End If
                ' Drops an InvalidProductIssue left over from an earlier attempt, now that exactly
                ' one current product matched.
                If FilterBy.Length > 0 AndAlso ValidationIssues.Contains(FilterBy) Then
                    ValidationIssues.Remove(FilterBy)
                End If
                ' TSIP-803: This code is added to produce the validation issues when a  validated parent product has expired 
                ' The object was validated before (and any issues cleared - if a component is getting added to the package product)
                If Not Me.Parent Is Nothing Then
                    FilterBy = InvalidParentProductIssue.GetKey()
                    ' An expired owner fails validation; DateTime.MinValue means no expiry date is
                    ' set.
                    If Parent.ExpirationDate <> DateTime.MinValue AndAlso Parent.ExpirationDate < App.ServerDateTime.Date Then
                        ValidationIssues.Add(New InvalidParentProductIssue(Parent.ShortName))
                        Return False
                    End If
                    ' Clears a stale parent-expiry issue once the owner is current.
                    If ValidationIssues.Contains(FilterBy) Then
                        ValidationIssues.Remove(FilterBy)
                    End If

                    If Not IsComponentValidForParent Then
                        Return False
                    End If
                End If


                ' Set before the write-back below, so the ComponentProductId, ParentProduct and
                ' ProductCode setters store the values without calling this property again.
                IsProductValidated = True

                ComponentProductId = Products(0).ProductId
                ComponentProductId = Products(0).ProductId

                ParentProduct = Products(0).ParentProduct
                ProductCode = Products(0).ProductCode
                Description = Products(0).LongName
                SetReadOnlyForRateMethodCode()
                Return True

            End Get
        End Property

        ''Returns true if the Parent has a Currency Lock and the Component is not Locked to the same currency Code
        Private Function IsCurrencyLockMistmatchForComponent() As Boolean
            ' If Parent Is nothing we are still creating the package hence currency Lock will not veto the user from 
            ' Creating the Component
            If Not Parent Is Nothing Then
                ' True only when both the owner and the component product carry a currency lock
                ' and the two codes differ; if either side is unlocked there is no mismatch.
                ' Example: USD and EUR gives True, while USD and empty gives False.
                If Not Parent.CurrencyLockCodeString.Length = 0 AndAlso _
                    Not ComponentProduct.CurrencyLockCodeString.Length = 0 Then
                    If Not Utilities.StringsEqual(ComponentProduct.CurrencyLockCodeString, Parent.CurrencyLockCodeString) Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function

        'Added for defect 7491
        ''Returns true if the Conflict detected on Locking Components Currency Codes.
        Private Function IsComponentCurrencyConflictExists() As Boolean
            If Not Parent Is Nothing Then
                ' Checks this component's product lock against every other component in the
                ' container, skipping itself by UniqueKey. Example: this one locked to EUR and a
                ' sibling locked to USD gives True; if this product is unlocked, there is never a
                ' conflict.
                For Each component As IProductComponent In CType(Me.Container, IProductComponents)
                    If Not Utilities.StringsEqual(component.UniqueKey, Me.UniqueKey) Then
                        If Not ComponentProduct Is Nothing Then
                            If Not ComponentProduct.CurrencyLockCodeString.Length = 0 Then
                                If Not Utilities.StringsEqual(component.ComponentProduct.CurrencyLockCodeString, ComponentProduct.CurrencyLockCodeString) Then
                                    Return True
                                End If
                            End If

                        End If
                    End If
                Next
            End If
            Return False

        End Function

        Public Overrides Sub OnFillComplete()
            ' Change notifications are off while the base finishes the fill and the Required flags
            ' are set, so loading raises no change notifications.
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            EnableDisableProperties()
            DisableNotifyPropertyChange = False

            ' Runs after notifications are back on.
            SetReadOnlyForRateMethodCode()
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            Dim pk As IProduct

            ' Prefers ParentObject when it is a product and falls back to Parent, the same choice
            ' SetReadOnlyForRateMethodCode makes.
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IProduct Then
                pk = CType(Me.ParentObject, IProduct)
            Else
                pk = Me.Parent
            End If

            StandingOrderStatusCode.Code = "U"
            RateMethodCode.Code = "CALCULATED"
            OrderLinesToBeCreated = 1
            ComponentQuantity = 1
            ' Example: components of this ProductId at 1 and 2 give 3; a missing or empty
            ' container gives 1.
            PrioritySeq = GetMaxPrioritySequence() + 1
            ' A zero-priced owner waives shipping and locks the flag; with no owner, both values
            ' stay False.
            WaiveShippingFlag = Not pk Is Nothing AndAlso pk.ZeroPriceFlag
            [ReadOnly]("WaiveShippingFlag") = If(Not pk Is Nothing AndAlso pk.ZeroPriceFlag, True, False)
            SetReadOnlyForRateMethodCode()
        End Sub

        Public Overrides Property IsProductValidated() As Boolean
            Get
                Return _IsProductValidated
            End Get
            Set(ByVal value As Boolean)
                _IsProductValidated = value
            End Set
        End Property


        Public Overrides ReadOnly Property IsComponentValidForParent() As Boolean
            Get
                ' Always True here; it is the hook IsComponentValid calls before accepting a
                ' match.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Returns the highest sequence among container items with this ProductId, or 0 when there
        ''' is no container or it is empty.
        ''' </summary>
        Private Function GetMaxPrioritySequence() As Long
            If _
                Not Container Is Nothing AndAlso Container.Count >= 1 Then
                Return (From PC As IProductComponent In Container Where PC.ProductId = ProductId Select PC.PrioritySeq).Max
            Else
                Return 0
            End If
        End Function

#Region "Public Methods"

        ''Added for Product Component to check the Cyclic Relationship between Components
        Public Function CheckComponentCyclicRelationship(ByVal ProductId As Long, ByVal ParentProductId As Long) As Boolean
            ' Calls the stored procedure with this object's ComponentProductId and returns True
            ' when any returned COMPONENT_PRODUCT_ID equals ParentProductId. A failed call, or a
            ' result with no tables, gives False.
            Dim CyclicRelation As Boolean

            Dim sp As IStoredProcedureRequest = New StoredProcedureRequest("usp_GetComponentsForProduct ")
            With sp.InvocationParameters
                .Add(New StoredProcedureParameterItem("@Product_Id", ComponentProductId, ParameterDirection.Input))
            End With
            Dim req As IQueryRequest = New QueryRequest(sp)
            Dim result As IQueryResult = Global.App.Execute(req)
            If result.Success AndAlso Not result.DataSet Is Nothing AndAlso result.DataSet.Tables.Count > 0 Then
                For Each dr As DataRow In result.DataSet.Tables(0).Rows
                    If dr("COMPONENT_PRODUCT_ID") = ParentProductId Then
                        CyclicRelation = True
                        Exit For
                    End If
                Next
            End If
            Return CyclicRelation

        End Function

        Private Sub SetReadOnlyForRateMethodCode()
            Dim pk As IProduct

            'TSIP - 5052: Changed pk from Parent to ParentObject for catalog
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IProduct Then
                pk = CType(Me.ParentObject, IProduct)
            Else
                pk = Me.Parent
            End If

            ' Added the check for Subsytem and product type
            [ReadOnly]("RateMethodCode") = pk Is Nothing OrElse Not pk.IsPackageProduct AndAlso _
                                            (Not Utilities.StringsEqual(pk.SubsystemString, "INV") OrElse _
                                             Not Utilities.StringsEqual(pk.ProductTypeCodeString, "S") OrElse _
                                             Not Utilities.StringsEqual(pk.PricingMethodCodeString, "COMP"))
        End Sub

#End Region

#End Region
    End Class

End Namespace
