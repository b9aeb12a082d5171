' Holds one order line's state behind IOrderDetail and declares that interface's operations on it.
' Property values live in one of two places: some are read and written by key string through the
' inherited Getter and Setter, and the rest sit in backing fields that the accessors use directly.
' Which path a property takes decides whether a change passes through the inherited Setter at all.
' Related amounts, such as the Base, Actual and Display shipping figures, are separate values that
' nothing here keeps in step. Each method declared here throws NotImplementedException, so working
' behaviour exists only where a derived class overrides it, and calls through IOrderDetail reach
' that override because each method is Overridable and implements an interface member.
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations.AccountingInfo

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderDetail

        Public Overridable Property CanMoveBackToProforma() As Boolean Implements IOrderDetail.CanMoveBackToProforma
            Get
                ' Reads the backing field directly. No Getter lookup happens, so the result is
                ' whatever was last assigned through this property or by code writing the field.
                Return Me._CanMoveBackToProforma
            End Get
            Set(Value As Boolean)
                ' Stores straight into the field and bypasses Setter, so whatever the inherited
                ' Setter does with keyed values is not done for this flag.
                Me._CanMoveBackToProforma = Value
            End Set
        End Property

        Public Overridable Property CanMoveBackToScheduleFrequency() As Boolean Implements IOrderDetail.CanMoveBackToScheduleFrequency
            Get
                ' This flag is independent of CanMoveBackToProforma. Reading one never consults
                ' the other.
                Return Me._CanMoveBackToScheduleFrequency
            End Get
            Set(Value As Boolean)
                ' Setting this flag leaves CanMoveBackToProforma as it was, and setting that one
                ' leaves this unchanged.
                Me._CanMoveBackToScheduleFrequency = Value
            End Set
        End Property

        ''' <summary>
        ''' As everywhere in this class, the key string passed to Getter and Setter repeats the
        ''' property name, so a rename has to change both. Collection-valued members like this one
        ''' have no setter.
        ''' </summary>
        Public Overridable ReadOnly Property FundraisingHouseholdSoftCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits Implements IOrderDetail.FundraisingHouseholdSoftCredits
            Get
                ' The collection object comes from the inherited Getter on every read, and this
                ' property keeps no reference of its own. An override of this ReadOnly property
                ' can replace the getter but cannot add a setter, because VB requires an override
                ' to keep ReadOnly.
                Return Getter("FundraisingHouseholdSoftCredits")
            End Get
        End Property

        ''' <summary>
        ''' Only code inside the assembly can change this flag, by writing the Friend field
        ''' directly. It reads False until that happens.
        ''' </summary>
        Public Overridable ReadOnly Property IsDistributedShipChargesNeedProcessing() As Boolean Implements IOrderDetail.IsDistributedShipChargesNeedProcessing
            Get
                ' A derived class may override this getter to compute the value instead of
                ' returning the field, but the override stays ReadOnly like the declaration.
                Return Me._IsDistributedShipChargesNeedProcessing
            End Get
        End Property

        ''' <summary>
        ''' This reads 0 until assigned.
        ''' </summary>
        Public Overridable Property WebShoppingCartItemId() As Long Implements IOrderDetail.WebShoppingCartItemId
            Get
                ' Returns the stored Long as is, with no lookup of any cart item behind it.
                Return Me._WebShoppingCartItemId
            End Get
            Set(Value As Long)
                ' Any Long is accepted, including 0 and negative values, because no range check
                ' happens in this setter.
                Me._WebShoppingCartItemId = Value
            End Set
        End Property

        Public Overridable ReadOnly Property OrderQuestions() As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswers Implements IOrderDetail.OrderQuestions
            Get
                ' The answers are fetched by key through Getter on each read rather than held in a
                ' field, unlike the QuestionnaireExist flag below.
                Return Getter("OrderQuestions")
            End Get
        End Property

        Public Overridable Property IsCommentsUpdateRequired() As Boolean Implements IOrderDetail.IsCommentsUpdateRequired
            Get
                ' No property in this class reads this flag, so its meaning depends entirely on
                ' the code that checks it.
                Return Me._IsCommentsUpdateRequired
            End Get
            Set(Value As Boolean)
                ' The setter only records the value. Setting True here triggers nothing else in
                ' this class.
                Me._IsCommentsUpdateRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' ReturnComments is Nothing until assigned. Its setter only stores the value, so
        ''' IsCommentsUpdateRequired is not raised by a change here and has to be set separately.
        ''' </summary>
        Public Overridable Property ReturnComments() As String Implements IOrderDetail.ReturnComments
            Get
                ' Returns exactly what was stored, and an empty string stays distinct from
                ' Nothing.
                Return Me._ReturnComments
            End Get
            Set(Value As String)
                ' The text is kept as given, with no trimming or length check.
                Me._ReturnComments = Value
            End Set
        End Property

        Public Overridable Property DisallowOrderLevelDiscountRefetch() As Boolean Implements IOrderDetail.DisallowOrderLevelDiscountRefetch
            Get
                ' This is a plain field, while ManualDiscountOverrideFlag and
                ' RequiresDiscountCalculation go through Getter and Setter. The discount-related
                ' flags therefore follow two storage paths.
                Return Me._DisallowOrderLevelDiscountRefetch
            End Get
            Set(Value As Boolean)
                ' Setting this does not call any discount method. Any effect depends on code that
                ' reads the flag.
                Me._DisallowOrderLevelDiscountRefetch = Value
            End Set
        End Property

        ''' <summary>
        ''' This property has no Implements clause, so it is not part of IOrderDetail. Callers typed
        ''' as the interface cannot see it; only code holding an OrderDetail or a subclass can.
        ''' </summary>
        Public Overridable Property RequiresDiscountCalculation() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RequiresDiscountCalculation
            Get
                ' The Implements clause names IOrderDetail.RequiresDiscountCalculation by its full
                ' namespace, which binds it to the interface member just as the short form would.
                ' Calls through IOrderDetail therefore land here.
                Return Getter("RequiresDiscountCalculation")
            End Get
            Set(Value As Boolean)
                ' Getter and Setter must use the identical key. If one changed, the property would
                ' write one entry and read another.
                Setter("RequiresDiscountCalculation", Value)
            End Set
        End Property

        ''' <summary>
        ''' Only code in the assembly can assign this, and until then it reads 0.
        ''' </summary>
        Public Overridable ReadOnly Property AuditEnabledSubscriptionProductId() As Long Implements IOrderDetail.AuditEnabledSubscriptionProductId
            Get
                ' Returns the id straight from the field, with no lookup or validation of the
                ' product here.
                Return Me._AuditEnabledSubscriptionProductId
            End Get
        End Property

        Public Overridable Property IsNegativeBaseTotalAdjusted() As Boolean Implements IOrderDetail.IsNegativeBaseTotalAdjusted
            Get
                ' This is a record of state only. Reading or setting it adjusts no amount.
                Return Me._IsNegativeBaseTotalAdjusted
            End Get
            Set(Value As Boolean)
                ' Setting this leaves BaseCalculatedShipAmount and every other Decimal property
                ' untouched.
                Me._IsNegativeBaseTotalAdjusted = Value
            End Set
        End Property

        Public Overridable ReadOnly Property OrderDetailEftPaymentRejectedList() As IOrderDetailEftRejectedPaymentViewList Implements IOrderDetail.OrderDetailEftPaymentRejectedList
            Get
                ' Callers get the object Getter returns for this key. With no setter, they cannot
                ' assign a different list through this property.
                Return Getter("OrderDetailEftPaymentRejectedList")
            End Get
        End Property

        Public Overridable Property IsShipViaChangedManually() As Boolean Implements IOrderDetail.IsShipViaChangedManually
            Get
                ' This flag is field-backed, so reading it never consults the ship-via code.
                Return Me._IsShipViaChangedManually
            End Get
            Set(Value As Boolean)
                ' Setting this does not run OnShipViaCodeChange. That method has to be called
                ' separately, and on this class it throws.
                Me._IsShipViaChangedManually = Value
            End Set
        End Property

        Public Overridable Property ManualDiscountOverrideFlag() As Boolean Implements IOrderDetail.ManualDiscountOverrideFlag
            Get
                ' This is a keyed value like QualifiedForFreeShipping, read through Getter each
                ' time.
                Return Getter("ManualDiscountOverrideFlag")
            End Get
            Set(Value As Boolean)
                ' Setting the override flag here does not recompute any discount, because no
                ' pricing method is called from this setter.
                Setter("ManualDiscountOverrideFlag", Value)
            End Set
        End Property

        Public Overridable Property QualifiedForFreeShipping() As Boolean Implements IOrderDetail.QualifiedForFreeShipping
            Get
                ' This is the keyed member of the three free-shipping indicators. Its value passes
                ' through Getter and Setter, unlike LineQualifiedForFreeShipping.
                Return Getter("QualifiedForFreeShipping")
            End Get
            Set(Value As Boolean)
                ' Setting True does not fill FreeShippingId or any free-ship amount. Each has to
                ' be set on its own.
                Setter("QualifiedForFreeShipping", Value)
            End Set
        End Property

        Public Overridable Property FreeShippingId() As String Implements IOrderDetail.FreeShippingId
            Get
                ' Returns the keyed string. Whether an unset key yields Nothing or an empty string
                ' is decided by the inherited Getter.
                Return Getter("FreeShippingId")
            End Get
            Set(Value As String)
                ' Nothing and an empty string are both passed to Setter as given. Any difference
                ' between them is left to the inherited code.
                Setter("FreeShippingId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Base and Actual amounts are stored under separate keys. Setting one never updates the
        ''' other here, so code that changes one must set its partner explicitly.
        ''' </summary>
        Public Overridable Property BaseCalculatedShipAmount() As Decimal Implements IOrderDetail.BaseCalculatedShipAmount
            Get
                ' Example: after BaseCalculatedShipAmount is set to 12.50,
                ' ActualCalculatedShipAmount and DisplayCalculatedShipAmount still return whatever
                ' they held before.
                Return Getter("BaseCalculatedShipAmount")
            End Get
            Set(Value As Decimal)
                ' Decimal keeps amounts such as 12.50 exact, so Base and Actual values can be
                ' compared without floating-point rounding.
                Setter("BaseCalculatedShipAmount", Value)
            End Set
        End Property

        Public Overridable Property ActualCalculatedShipAmount() As Decimal Implements IOrderDetail.ActualCalculatedShipAmount
            Get
                ' Read through its own key, separate from BaseCalculatedShipAmount.
                Return Getter("ActualCalculatedShipAmount")
            End Get
            Set(Value As Decimal)
                ' Assigning this never adjusts the Base amount. A caller that changes both must
                ' make two assignments.
                Setter("ActualCalculatedShipAmount", Value)
            End Set
        End Property

        Public Overridable Property BaseFreeShipAmount() As Decimal Implements IOrderDetail.BaseFreeShipAmount
            Get
                ' This is the keyed free-ship figure, distinct from DisplayFreeShipAmount, which
                ' lives in a field.
                Return Getter("BaseFreeShipAmount")
            End Get
            Set(Value As Decimal)
                ' No check ties this value to BaseCalculatedShipAmount. For example, a free-ship
                ' amount larger than the calculated amount is stored without complaint.
                Setter("BaseFreeShipAmount", Value)
            End Set
        End Property

        Public Overridable Property ActualFreeShipAmount() As Decimal Implements IOrderDetail.ActualFreeShipAmount
            Get
                ' Read by its own key, so it can differ from BaseFreeShipAmount.
                Return Getter("ActualFreeShipAmount")
            End Get
            Set(Value As Decimal)
                ' Setting this leaves the Base and Display free-ship amounts unchanged.
                Setter("ActualFreeShipAmount", Value)
            End Set
        End Property

        Public Overridable Property IsComponentOutOfStock() As Boolean Implements IOrderDetail.IsComponentOutOfStock
            Get
                ' The value is stored on this line only, and nothing here reads stock levels.
                Return Me._IsComponentOutOfStock
            End Get
            Set(Value As Boolean)
                ' Setting True does not call CreateBackOrderLine or any other method.
                Me._IsComponentOutOfStock = Value
            End Set
        End Property

        ''' <summary>
        ''' Three free-shipping indicators are kept apart here. This read-only one is set only from
        ''' inside the assembly, while LineQualifiedForFreeShipping and QualifiedForFreeShipping are
        ''' settable. Changing one never changes the others.
        ''' </summary>
        Public Overridable ReadOnly Property IsProductEligibleForFreeShipping() As Boolean Implements IOrderDetail.IsProductEligibleForFreeShipping
            Get
                ' Only a derived override could compute this instead of reading the field, since
                ' the property is Overridable and has no setter.
                Return Me._IsProductEligibleForFreeShipping
            End Get
        End Property

        Public Overridable Property LineQualifiedForFreeShipping() As Boolean Implements IOrderDetail.LineQualifiedForFreeShipping
            Get
                ' This flag is field-backed, while QualifiedForFreeShipping goes through Setter,
                ' so the two qualification flags take different storage paths.
                Return Me._LineQualifiedForFreeShipping
            End Get
            Set(Value As Boolean)
                ' Setting this does not touch FreeShippingManuallyAppliedToLine or any free-ship
                ' amount.
                Me._LineQualifiedForFreeShipping = Value
            End Set
        End Property

        ''' <summary>
        ''' The surcharge pair follows the same rule: two stored values with no link maintained in
        ''' this class.
        ''' </summary>
        Public Overridable Property BaseShipSurchargeAmount() As Decimal Implements IOrderDetail.BaseShipSurchargeAmount
            Get
                ' The surcharge is kept under its own key, apart from the calculated and free-ship
                ' amounts.
                Return Getter("BaseShipSurchargeAmount")
            End Get
            Set(Value As Decimal)
                ' No sign or range check applies here, so a negative surcharge is passed to Setter
                ' unchanged.
                Setter("BaseShipSurchargeAmount", Value)
            End Set
        End Property

        Public Overridable Property ActualShipSurchargeAmount() As Decimal Implements IOrderDetail.ActualShipSurchargeAmount
            Get
                ' Read through its own key, independent of BaseShipSurchargeAmount.
                Return Getter("ActualShipSurchargeAmount")
            End Get
            Set(Value As Decimal)
                ' Setting this leaves BaseShipSurchargeAmount as it was.
                Setter("ActualShipSurchargeAmount", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Display amounts are plain fields. Assigning them never goes through Setter, and it
        ''' leaves BaseFreeShipAmount and ActualFreeShipAmount unchanged.
        ''' </summary>
        Public Overridable Property DisplayFreeShipAmount() As Decimal Implements IOrderDetail.DisplayFreeShipAmount
            Get
                ' Because each free-ship figure is assigned on its own, a line can hold Base 5.00,
                ' Actual 4.50 and Display 0 at once.
                Return Me._DisplayFreeShipAmount
            End Get
            Set(Value As Decimal)
                ' The value is stored in the field only, with no rounding applied here.
                Me._DisplayFreeShipAmount = Value
            End Set
        End Property

        Public Overridable Property DisplayCalculatedShipAmount() As Decimal Implements IOrderDetail.DisplayCalculatedShipAmount
            Get
                ' This returns the field, not a figure derived from BaseCalculatedShipAmount or
                ' ActualCalculatedShipAmount.
                Return Me._DisplayCalculatedShipAmount
            End Get
            Set(Value As Decimal)
                ' Setting this leaves both calculated ship amounts unchanged.
                Me._DisplayCalculatedShipAmount = Value
            End Set
        End Property

        Public Overridable Property FreeShippingManuallyAppliedToLine() As Boolean Implements IOrderDetail.FreeShippingManuallyAppliedToLine
            Get
                ' This is a field flag that sits beside LineQualifiedForFreeShipping, and neither
                ' is derived from the other.
                Return Me._FreeShippingManuallyAppliedToLine
            End Get
            Set(Value As Boolean)
                ' Setting True applies no amount by itself. The free-ship amounts stay as they
                ' were.
                Me._FreeShippingManuallyAppliedToLine = Value
            End Set
        End Property

        Public Overridable ReadOnly Property UpdateableBenefitsOnSave() As List(Of Tuple(Of Long, Boolean, Boolean)) Implements IOrderDetail.UpdateableBenefitsOnSave
            Get
                ' The getter returns the field's List reference itself, so a caller's Add, Remove
                ' or Clear changes the stored list even though the property is ReadOnly. If the
                ' field holds Nothing, Nothing is returned. Each Tuple is immutable, so an entry
                ' is changed by replacing it, not by editing it.
                Return Me._UpdateableBenefitsOnSave
            End Get
        End Property

        Public Overridable ReadOnly Property ShipCustomerLastFirstName() As String Implements IOrderDetail.ShipCustomerLastFirstName
            Get
                ' Returns the stored string as is, with no name formatting done here.
                Return Me._ShipCustomerLastFirstName
            End Get
        End Property

        Public Overridable ReadOnly Property QuestionnaireExist() As Boolean Implements IOrderDetail.QuestionnaireExist
            Get
                ' This flag is a field, while OrderQuestions comes from Getter. The two are
                ' separate stores, so nothing here keeps them consistent.
                Return Me._QuestionnaireExist
            End Get
        End Property

        Public Overridable ReadOnly Property IsShipCustomerMember() As Boolean Implements IOrderDetail.IsShipCustomerMember
            Get
                ' Reading this never calls OnShipCustomerChange or any other method, so it
                ' reflects only what was last written to the field.
                Return Me._IsShipCustomerMember
            End Get
        End Property

        ''' <summary>
        ''' The value is set only through the Friend field and reads 0 until assigned.
        ''' </summary>
        Public Overridable ReadOnly Property TaxRatio() As Decimal Implements IOrderDetail.TaxRatio
            Get
                ' Returned exactly as stored, with no rounding or scaling to a percentage here.
                Return Me._TaxRatio
            End Get
        End Property

        Public Overridable ReadOnly Property IsEligibleForPaypalPaymentOption() As Boolean Implements IOrderDetail.IsEligibleForPaypalPaymentOption
            Get
                ' This is a plain field read with no check of any payment setting.
                Return Me._IsEligibleForPaypalPaymentOption
            End Get
        End Property

        Public Overridable ReadOnly Property LineAndFulfillStatusCode() As String Implements IOrderDetail.LineAndFulfillStatusCode
            Get
                ' Returns one stored string. Nothing here builds it from other properties.
                Return Me._LineAndFulfillStatusCode
            End Get
        End Property

        Public Overridable Property AllowForcedRecalculateDuesAmount() As Boolean Implements IOrderDetail.AllowForcedRecalculateDuesAmount
            Get
                ' Field-backed. No dues calculation runs when this is read.
                Return Me._AllowForcedRecalculateDuesAmount
            End Get
            Set(Value As Boolean)
                ' Setting True forces nothing by itself. It only records the value for code that
                ' checks it.
                Me._AllowForcedRecalculateDuesAmount = Value
            End Set
        End Property

        Public Overridable ReadOnly Property AwardNominee() As IOrderDetailAwardNominationView Implements IOrderDetail.AwardNominee
            Get
                ' Fetched by key through Getter on every read. The ReadOnly declaration means
                ' callers cannot swap the nominee object through this property.
                Return Getter("AwardNominee")
            End Get
        End Property

        ''' <summary>
        ''' PendingPaymentJobId and PendingPaymentJobCount are stored independently. Nothing in this
        ''' class keeps the count in step with the id.
        ''' </summary>
        Public Overridable Property PendingPaymentJobId() As Long Implements IOrderDetail.PendingPaymentJobId
            Get
                ' The id is read through its own key and has no link to PendingPaymentJobCount.
                Return Getter("PendingPaymentJobId")
            End Get
            Set(Value As Long)
                ' Any Long is accepted, with no check that a job with this id exists.
                Setter("PendingPaymentJobId", Value)
            End Set
        End Property

        Public Overridable Property PendingPaymentJobCount() As Long Implements IOrderDetail.PendingPaymentJobCount
            Get
                ' Declared As Long like the id. A count of 0 next to a nonzero id is not prevented
                ' here.
                Return Getter("PendingPaymentJobCount")
            End Get
            Set(Value As Long)
                ' Setting the count does not change PendingPaymentJobId.
                Setter("PendingPaymentJobCount", Value)
            End Set
        End Property

        Public Overridable Property AuthorizationRecyclingEndDate() As Date Implements IOrderDetail.AuthorizationRecyclingEndDate
            Get
                ' Date is a value type, so this property never returns Nothing.
                Return Getter("AuthorizationRecyclingEndDate")
            End Get
            Set(Value As Date)
                ' Assigning Nothing to a Date in VB yields its default value, midnight of 1
                ' January of year 1, which Setter then receives like any other date.
                Setter("AuthorizationRecyclingEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Every business method in this class throws NotImplementedException. They are all
        ''' Overridable, so a derived class has to supply the real behaviour. Calling one on a plain
        ''' OrderDetail compiles, then fails at run time.
        ''' </summary>
        Public Overridable Sub AddMembershipSubscriptions() Implements IOrderDetail.AddMembershipSubscriptions
            ' A derived class must use Overrides here, not Shadows. A Shadows declaration would
            ' leave calls through IOrderDetail still reaching this throw.
            Throw New NotImplementedException(" AddMembershipSubscriptions is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub AddFacilityOptionDetails() Implements IOrderDetail.AddFacilityOptionDetails
            ' The method takes no arguments and returns nothing, so an override works only from
            ' the line's own state.
            Throw New NotImplementedException(" AddFacilityOptionDetails is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub CreatePaymentSchedule(Frequency As String, ScheduleStartDate As Date, Period As Integer, expectedDownPayment As Decimal) Implements IOrderDetail.CreatePaymentSchedule
            ' The arguments are not checked before the throw. A call with Period 0 or a negative
            ' expectedDownPayment still ends in NotImplementedException rather than an argument
            ' error.
            Throw New NotImplementedException(" CreatePaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function CheckForPaymentSchedule() As Boolean Implements IOrderDetail.CheckForPaymentSchedule
            ' Declared to return Boolean, but the throw ends every call, so callers testing the
            ' result never receive True or False from this class.
            Throw New NotImplementedException(" CheckForPaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub CreateExhibitionPaymentSchedule() Implements IOrderDetail.CreateExhibitionPaymentSchedule
            ' With no parameters, an override can take exhibition data only from the line itself.
            Throw New NotImplementedException(" CreateExhibitionPaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub CreateTranscriptRelatedTransactions() Implements IOrderDetail.CreateTranscriptRelatedTransactions
            ' The exception message passed here has an extra space after the method name, which is
            ' the only difference from the other messages.
            Throw New NotImplementedException(" CreateTranscriptRelatedTransactions  is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub CreateWaitListedLine() Implements IOrderDetail.CreateWaitListedLine
            ' No waitlisted line is created before the throw, so a failed call leaves the order
            ' unchanged by this method.
            Throw New NotImplementedException(" CreateWaitListedLine is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function GetQualifiedStructure() As String Implements IOrderDetail.GetQualifiedStructure
            ' Declared As String, but no string comes back, neither an empty one nor Nothing.
            Throw New NotImplementedException(" GetQualifiedStructure is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub SetRateCodeForAdvertising() Implements IOrderDetail.SetRateCodeForAdvertising
            ' Any rate code already on the line is left unchanged, because the throw happens
            ' before any work.
            Throw New NotImplementedException(" SetRateCodeForAdvertising is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub ProRateAmount() Implements IOrderDetail.ProRateAmount
            ' The method takes no amount argument, so an override has to prorate from the line's
            ' stored values.
            Throw New NotImplementedException(" ProRateAmount is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function ComputePricing() As Boolean Implements IOrderDetail.ComputePricing
            ' ComputePricing and every Set...Price method here throw. An override that calls
            ' MyBase.ComputePricing, or MyBase for any of those pricing methods, gets this same
            ' exception.
            Throw New NotImplementedException(" ComputePricing is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetAdvertisingPrice() As Boolean Implements IOrderDetail.SetAdvertisingPrice
            ' Declared to return Boolean, but it never returns, so a caller branching on the
            ' result always ends in the exception instead.
            Throw New NotImplementedException(" SetAdvertisingPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetMembershipPrice() As Boolean Implements IOrderDetail.SetMembershipPrice
            ' Overriding SetMembershipPrice alone does not make ComputePricing work, because each
            ' is a separate Overridable member.
            Throw New NotImplementedException(" SetMembershipPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetSubscriptionPrice() As Boolean Implements IOrderDetail.SetSubscriptionPrice
            ' The same pattern as SetMembershipPrice: a Boolean result declared but never
            ' produced.
            Throw New NotImplementedException(" SetSubscriptionPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetExhibitionPrice() As Boolean Implements IOrderDetail.SetExhibitionPrice
            ' No price value is read or written before the throw.
            Throw New NotImplementedException(" SetExhibitionPrice is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetDefaultValues() As Boolean Implements IOrderDetail.SetDefaultValues
            ' Defaults are not applied to any property, so a new line keeps whatever its fields
            ' and keys already held.
            Throw New NotImplementedException(" SetDefaultValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' A Protected method can still implement an interface member. Code outside the class
        ''' hierarchy reaches SetDetailKeys only through an IOrderDetail reference.
        ''' </summary>
        Protected Overridable Function SetDetailKeys(LineTypeAdded As Integer) As Boolean Implements IOrderDetail.SetDetailKeys
            ' Any LineTypeAdded value, including 0 or a negative one, ends in the same exception.
            ' An override must also be declared Protected, because VB requires an override to keep
            ' the original access level.
            Throw New NotImplementedException(" SetDetailKeys is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub SetFundValues() Implements IOrderDetail.SetFundValues
            ' No fund value is read or written, since the throw comes first.
            Throw New NotImplementedException(" SetFundValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function SetExhibitionValues() As Boolean Implements IOrderDetail.SetExhibitionValues
            ' The result type is Boolean, but callers never see a value from this class.
            Throw New NotImplementedException(" SetExhibitionValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetInventoryValues() As Boolean Implements IOrderDetail.SetInventoryValues
            ' No inventory is touched before the throw.
            Throw New NotImplementedException(" SetInventoryValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetMembershipValues() As Boolean Implements IOrderDetail.SetMembershipValues
            ' Overriding this does not make SetMembershipPrice work. The two are independent
            ' Overridable members.
            Throw New NotImplementedException(" SetMembershipValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub SetQualifiedStructuresForCustomer() Implements IOrderDetail.SetQualifiedStructuresForCustomer
            ' With no customer parameter, an override has to find the customer from the line's own
            ' state.
            Throw New NotImplementedException(" SetQualifiedStructuresForCustomer is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub SetSubscriptionValues() Implements IOrderDetail.SetSubscriptionValues
            ' This is a Sub, unlike the Boolean-returning SetMembershipValues, so an override
            ' cannot report success through a result.
            Throw New NotImplementedException(" SetSubscriptionValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function ValidateAndUpdatePaymentSchedule() As Boolean Implements IOrderDetail.ValidateAndUpdatePaymentSchedule
            ' CreatePaymentSchedule, CheckForPaymentSchedule, RemovePaymentSchedule and this
            ' method all throw. No order of calls among them can run a schedule workflow on a
            ' plain OrderDetail.
            Throw New NotImplementedException(" ValidateAndUpdatePaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Visual Basic fills in optional arguments at the call site, from the declaration the
        ''' caller compiled against. A caller holding IOrderDetail gets the interface's default, not
        ''' the one written here, so keep the two defaults the same.
        ''' </summary>
        Public Overridable Function ValidateLineStatusCodeChange(Optional IsMasterChange As Boolean = False) As Boolean Implements IOrderDetail.ValidateLineStatusCodeChange
            ' Example: ValidateLineStatusCodeChange() compiles as
            ' ValidateLineStatusCodeChange(False), with the False taken from the declaration the
            ' caller was compiled against.
            Throw New NotImplementedException(" ValidateLineStatusCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub SetPropertyAccess(IsReadOnly As Boolean) Implements IOrderDetail.SetPropertyAccess
            ' Neither True nor False changes any property access, because the throw precedes any
            ' use of IsReadOnly.
            Throw New NotImplementedException(" SetPropertyAccess is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub SetAdvertisingValues() Implements IOrderDetail.SetAdvertisingValues
            ' The method takes no arguments, so an override reads the advertising details from the
            ' line itself.
            Throw New NotImplementedException(" SetAdvertisingValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function SetMeetingValues() As Boolean Implements IOrderDetail.SetMeetingValues
            ' Declared As Boolean, but the throw means no value is ever produced here.
            Throw New NotImplementedException(" SetMeetingValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function SetCertificationValues() As Boolean Implements IOrderDetail.SetCertificationValues
            ' The same shape as SetMeetingValues: no arguments and a Boolean result that never
            ' arrives.
            Throw New NotImplementedException(" SetCertificationValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub SetTranscriptValues() Implements IOrderDetail.SetTranscriptValues
            ' This is a Sub, so an override signals failure only by throwing or through state.
            Throw New NotImplementedException(" SetTranscriptValues is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function CreateBackOrderLine() As Boolean Implements IOrderDetail.CreateBackOrderLine
            ' No back-order line is created, so a caller catching the exception still has the
            ' original line only.
            Throw New NotImplementedException(" CreateBackOrderLine is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub RemovePaymentSchedule() Implements IOrderDetail.RemovePaymentSchedule
            ' No schedule is removed, so any schedule data stays as it was.
            Throw New NotImplementedException(" RemovePaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub CreateMeetingRoomScheduleMaster() Implements IOrderDetail.CreateMeetingRoomScheduleMaster
            ' No master schedule record is created before the throw.
            Throw New NotImplementedException(" CreateMeetingRoomScheduleMaster is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function ValidateRoomBlocking() As Boolean Implements IOrderDetail.ValidateRoomBlocking
            ' Declared As Boolean, but callers never get a validation result from this class.
            Throw New NotImplementedException(" ValidateRoomBlocking is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ReCalculateExistingOrderLinePctFee() As Boolean Implements IOrderDetail.ReCalculateExistingOrderLinePctFee
            ' No percentage fee is recalculated, so existing fee values stay as they were.
            Throw New NotImplementedException(" ReCalculateExistingOrderLinePctFee is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ComputeSchedulePricing() As Boolean Implements IOrderDetail.ComputeSchedulePricing
            ' Separate from ComputePricing. Overriding one leaves the other throwing.
            Throw New NotImplementedException(" ComputeSchedulePricing is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function GetZipLinkedProducts() As String Implements IOrderDetail.GetZipLinkedProducts
            ' Declared As String, but no product list, not even an empty one, is returned.
            Throw New NotImplementedException(" GetZipLinkedProducts is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub SetReadOnlyPropertiesOnUpdate() Implements IOrderDetail.SetReadOnlyPropertiesOnUpdate
            ' No property's read-only state changes before the throw.
            Throw New NotImplementedException(" SetReadOnlyPropertiesOnUpdate is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub SetReadOnlyPropertyForAmounts(IsReadOnly As Boolean) Implements IOrderDetail.SetReadOnlyPropertyForAmounts
            ' Takes the same Boolean as SetPropertyAccess, and both throw, so neither True nor
            ' False changes amount access here.
            Throw New NotImplementedException(" SetReadOnlyPropertyForAmounts is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function OnPayFrequencyChange() As Boolean Implements IOrderDetail.OnPayFrequencyChange
            ' No frequency value is read, since the throw comes first.
            Throw New NotImplementedException(" OnPayFrequencyChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateExhibitionBoothProduct() As Boolean Implements IOrderDetail.CreateExhibitionBoothProduct
            ' No booth product is created, and the method never returns True or False.
            Throw New NotImplementedException(" CreateExhibitionBoothProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateExhibitionCustomer() As Boolean Implements IOrderDetail.CreateExhibitionCustomer
            ' No customer record is created before the throw.
            Throw New NotImplementedException(" CreateExhibitionCustomer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateBoothHistoryRecords() As Boolean Implements IOrderDetail.CreateBoothHistoryRecords
            ' Declared As Boolean, but no history record is written and no result returns.
            Throw New NotImplementedException(" CreateBoothHistoryRecords is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateBoothFeaturedProducts() As Boolean Implements IOrderDetail.CreateBoothFeaturedProducts
            ' No featured products are created before the throw.
            Throw New NotImplementedException(" CreateBoothFeaturedProducts is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ReplaceIssue(IssueNumberToReplace As Integer, Optional IssueSuplementNo As Integer = 0, Optional ShipVia As String = "", Optional SubscriptionIssuesFulfillment As ISubscriptionIssueFulfillment = Nothing) As IOrderDetail Implements IOrderDetail.ReplaceIssue
            ' Example: ReplaceIssue(3) compiles as ReplaceIssue(3, 0, "", Nothing), with the
            ' defaults taken from the declaration the caller was compiled against. No replacement
            ' IOrderDetail is ever returned from this class.
            Throw New NotImplementedException(" ReplaceIssue is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ComputeCouponAmount() As Boolean Implements IOrderDetail.ComputeCouponAmount
            ' ComputeCouponAmount and ApplyCouponAmount both throw, so overriding only one leaves
            ' the other failing.
            Throw New NotImplementedException(" ComputeCouponAmount is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub ApplyCouponAmount(CouponToApply As String) Implements IOrderDetail.ApplyCouponAmount
            ' CouponToApply is not checked for Nothing or empty before the throw.
            Throw New NotImplementedException(" ApplyCouponAmount is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function WriteOffGeneric(Amount As Decimal, TransactionDate As Date, WriteOffAccount As String, Comments As String) As IARTransactions Implements IOrderDetail.WriteOffGeneric
            ' Because the call never returns, callers get no IARTransactions object, not even
            ' Nothing. Amount, date, account and comments are all ignored.
            Throw New NotImplementedException(" WriteOffGeneric is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateAdjustment(Amount As Decimal, ReasonForAdjustment As String, TypeOfAdjustment As AdjustmentType) As Boolean Implements IOrderDetail.CreateAdjustment
            ' TypeOfAdjustment is an enum, so an out-of-range integer cast to it would still
            ' compile. Nothing here checks it.
            Throw New NotImplementedException(" CreateAdjustment is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnRateStructureChange() As Boolean Implements IOrderDetail.OnRateStructureChange
            ' The On...Change methods here share one shape: no argument or a single new value, a
            ' Boolean result, and an immediate throw.
            Throw New NotImplementedException(" OnRateStructureChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnRateCodeChange() As Boolean Implements IOrderDetail.OnRateCodeChange
            ' No rate code is read before the throw.
            Throw New NotImplementedException(" OnRateCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnFulfillStatusChange() As Boolean Implements IOrderDetail.OnFulfillStatusChange
            ' No fulfillment status is read or changed before the throw.
            Throw New NotImplementedException(" OnFulfillStatusChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnLineStatusChange() As Boolean Implements IOrderDetail.OnLineStatusChange
            ' Declared As Boolean, but no status change is validated or applied.
            Throw New NotImplementedException(" OnLineStatusChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnCycleBeginDateChange(NewValue As Date) As Boolean Implements IOrderDetail.OnCycleBeginDateChange
            ' NewValue is passed in by the caller rather than read from a property, and it is
            ' unused before the throw.
            Throw New NotImplementedException(" OnCycleBeginDateChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnCycleEndDateChange(NewValue As Date) As Boolean Implements IOrderDetail.OnCycleEndDateChange
            ' No check that NewValue falls after any begin date happens here.
            Throw New NotImplementedException(" OnCycleEndDateChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnBoothSizeChange() As Boolean Implements IOrderDetail.OnBoothSizeChange
            ' No booth size is read, and the Boolean result never arrives.
            Throw New NotImplementedException(" OnBoothSizeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This overload and the parameterless one below each implement a separate IOrderDetail
        ''' overload. Overriding one leaves the other throwing.
        ''' </summary>
        Public Overridable Function OnMarketCodeChange(IsCalledFromOrderMaster As Boolean) As Boolean Implements IOrderDetail.OnMarketCodeChange
            ' Example: OnMarketCodeChange(True) binds to this overload because it takes one
            ' argument.
            Throw New NotImplementedException(" OnMarketCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnMarketCodeChange() As Boolean Implements IOrderDetail.OnMarketCodeChange
            ' Both overloads throw with identical messages, so the exception alone does not show
            ' which one was called.
            Throw New NotImplementedException(" OnMarketCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnQuantityChange() As Boolean Implements IOrderDetail.OnQuantityChange
            ' No quantity is read, and pricing is not redone here.
            Throw New NotImplementedException(" OnQuantityChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnProductDiscountIdChange() As Boolean Implements IOrderDetail.OnProductDiscountIdChange
            ' No discount is looked up before the throw.
            Throw New NotImplementedException(" OnProductDiscountIdChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnShipCustomerChange() As Boolean Implements IOrderDetail.OnShipCustomerChange
            ' IsShipCustomerMember and ShipCustomerLastFirstName are not refreshed by this method,
            ' since it throws first.
            Throw New NotImplementedException(" OnShipCustomerChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnAddressChange() As Boolean Implements IOrderDetail.OnAddressChange
            ' No address is read before the throw.
            Throw New NotImplementedException(" OnAddressChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnCurrencyChange() As Boolean Implements IOrderDetail.OnCurrencyChange
            ' No currency conversion of any amount happens here.
            Throw New NotImplementedException(" OnCurrencyChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function Renew() As IOrderMaster Implements IOrderDetail.Renew
            ' Declared to return IOrderMaster, but no order is created or returned from this
            ' class.
            Throw New NotImplementedException(" Renew is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnBaseAdjustmentChange() As Boolean Implements IOrderDetail.OnBaseAdjustmentChange
            ' No base adjustment is read or applied before the throw.
            Throw New NotImplementedException(" OnBaseAdjustmentChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function GenerateRMANumber() As Long Implements IOrderDetail.GenerateRMANumber
            ' Declared As Long, but no number is generated or reserved before the throw.
            Throw New NotImplementedException(" GenerateRMANumber is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AssignExhibitionBoothToOrder(ExhibitionProductBoothId As Long) As Boolean Implements IOrderDetail.AssignExhibitionBoothToOrder
            ' No booth is assigned, so the order stays unchanged by this call.
            Throw New NotImplementedException(" AssignExhibitionBoothToOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AssignBoothRequestToOrder(ExhibitionBoothRequestId As Long) As Boolean Implements IOrderDetail.AssignBoothRequestToOrder
            ' No booth request is read before the throw.
            Throw New NotImplementedException(" AssignBoothRequestToOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CopyBoothRequestInformation(BoothRequestId As Long, ProductBoothId As Long) As Boolean Implements IOrderDetail.CopyBoothRequestInformation
            ' BoothRequestId and ProductBoothId are both Long, so passing them in swapped order
            ' compiles without warning.
            Throw New NotImplementedException(" CopyBoothRequestInformation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function IsOrderLineRenewable(Optional AddValidationIssue As Boolean = False) As Boolean Implements IOrderDetail.IsOrderLineRenewable
            ' Example: IsOrderLineRenewable() compiles as IsOrderLineRenewable(False).
            Throw New NotImplementedException(" IsOrderLineRenewable is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub DeleteDetailChildren() Implements IOrderDetail.DeleteDetailChildren
            ' No child records are deleted, so a caller that catches the exception keeps all of
            ' them.
            Throw New NotImplementedException(" DeleteDetailChildren is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function AddSubProduct(Optional SetRelatedLineNumber As Boolean = False) As Boolean Implements IOrderDetail.AddSubProduct
            ' Example: AddSubProduct() compiles as AddSubProduct(False).
            Throw New NotImplementedException(" AddSubProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddPaidBadge(BadgeProductCode As String, Optional NoOfBadges As Integer = 1) As Boolean Implements IOrderDetail.AddPaidBadge
            ' Example: AddPaidBadge(code) compiles with NoOfBadges set to 1. A count of 0 or below
            ' is not rejected before the throw.
            Throw New NotImplementedException(" AddPaidBadge is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function PrintMTGBadges(BadgeSequence As String) As String Implements IOrderDetail.PrintMTGBadges
            ' Declared As String, but no badge output is produced.
            Throw New NotImplementedException(" PrintMTGBadges is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function PrintXBTBadges(BadgeSequence As String, OrgCountryCode As String, IsBatchReport As String) As String Implements IOrderDetail.PrintXBTBadges
            ' IsBatchReport is declared As String, not Boolean, so callers pass text for it.
            ' Nothing is read before the throw.
            Throw New NotImplementedException(" PrintXBTBadges is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnShipViaCodeChange() As Boolean Implements IOrderDetail.OnShipViaCodeChange
            ' IsShipViaChangedManually is not set or read here, because the throw comes first.
            Throw New NotImplementedException(" OnShipViaCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddBoothShare(boothShareProductId As Long, shareShipMasterCustomerId As String, shareShipSubCustomerId As Integer) As Boolean Implements IOrderDetail.AddBoothShare
            ' The share customer is given as a String master id plus an Integer sub id, the same
            ' pair that CreateMembershipAssociate and the space-credit methods take.
            Throw New NotImplementedException(" AddBoothShare is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function RemoveRateCodePackageComponents() As Boolean Implements IOrderDetail.RemoveRateCodePackageComponents
            ' No package components are removed before the throw.
            Throw New NotImplementedException(" RemoveRateCodePackageComponents is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateMembershipAssociate(MasterCustomerId As String, SubCustomerId As Integer) As IOrderMembershipAssociate Implements IOrderDetail.CreateMembershipAssociate
            ' No associate record is created, and no IOrderMembershipAssociate is returned.
            Throw New NotImplementedException(" CreateMembershipAssociate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnKeyCodeChange() As Boolean Implements IOrderDetail.OnKeyCodeChange
            ' No key code is read before the throw.
            Throw New NotImplementedException(" OnKeyCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnCampaignChange() As Boolean Implements IOrderDetail.OnCampaignChange
            ' No campaign value is read before the throw.
            Throw New NotImplementedException(" OnCampaignChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnAppealChange() As Boolean Implements IOrderDetail.OnAppealChange
            ' The same shape as OnCampaignChange: no arguments and a Boolean result that never
            ' arrives.
            Throw New NotImplementedException(" OnAppealChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnFundChange() As Boolean Implements IOrderDetail.OnFundChange
            ' SetFundValues also throws, so neither fund method works on a plain OrderDetail.
            Throw New NotImplementedException(" OnFundChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateSpaceCreditRecord(MasterCustomerId As String, SubCustomerId As Integer, ShowCode As String, LinkedOrderNo As String, LinkedOrderLineNo As Integer, LinkedShowCode As String, TxnDate As Date, FarTxnFlag As Boolean, ActionCode As String, CreditAmount As Decimal, Comments As String) As IExhibitionSpaceCredit Implements IOrderDetail.CreateSpaceCreditRecord
            ' Declared to return IExhibitionSpaceCredit, but no record is created or returned. All
            ' eleven arguments are ignored.
            Throw New NotImplementedException(" CreateSpaceCreditRecord is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function TransferSpaceCreditsTo(MasterCustomerId As String, SubCustomerId As Integer, ShowCode As String, LinkedOrderNo As String, LinkedOrderLineNo As Integer, LinkedShowCode As String, TxnDate As Date, FarTxnFlag As Boolean, CreditAmount As Decimal, Comments As String) As Boolean Implements IOrderDetail.TransferSpaceCreditsTo
            ' Takes the same parameters as CreateSpaceCreditRecord except ActionCode, and returns
            ' Boolean instead of a credit record.
            Throw New NotImplementedException(" TransferSpaceCreditsTo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnAgencyUnitDiscountChange() As Boolean Implements IOrderDetail.OnAgencyUnitDiscountChange
            ' No agency discount is recalculated before the throw.
            Throw New NotImplementedException(" OnAgencyUnitDiscountChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ValidateAdjustment(Optional AdditionalMsg As String = Nothing) As Boolean Implements IOrderDetail.ValidateAdjustment
            ' Example: ValidateAdjustment() passes AdditionalMsg as Nothing, not as an empty
            ' string.
            Throw New NotImplementedException(" ValidateAdjustment is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddProductAndServiceToInsertionOrder(CustomerProduct As ICustomerProduct) As Boolean Implements IOrderDetail.AddProductAndServiceToInsertionOrder
            ' CustomerProduct is not checked for Nothing before the throw.
            Throw New NotImplementedException(" AddProductAndServiceToInsertionOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

    End Class
End Namespace
