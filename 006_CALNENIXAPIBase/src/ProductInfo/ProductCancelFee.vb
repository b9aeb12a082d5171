' Represents a product's cancellation fee and applies its editing rules on top of the generated
' base class. When a row is built or filled, it is defaulted from its product (schedule use,
' currency, begin date), and field read-only and required states are set from the product's
' subsystem and currency lock. The setters for rate structure, rate code and currency write the
' new value first, check it through the validation properties, and restore the old value if the
' check fails. This makes their order matter: rate structure first, then rate code, then currency,
' and the begin date only once all three are present. Cancel amount and cancel percent are kept
' mutually exclusive, and turning on schedule use zeroes and locks both.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations
Imports CALNENIX.Enumerations
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.Core.Data
Imports CALNENIX.Interfaces

Namespace ProductInfo
    <Serializable()>
    Public Class ProductCancelFee
        Inherits CALNENIX.API.Generated.ProductInfo.ProductCancelFee
        ''' <summary>
        ''' Allows this business object to be serialized
        ''' </summary>
        '''<param name="info">information for serialization</param>
        '''<param name="context">streaming context</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' This constructor defines a new 'empty' business object. It is
        ''' equivilent to a traditional object such as New MyClass.        
        ''' </summary>
        ''' <param name="Container">Collection that this object will be contained within</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        '''   This constructor creates an existing business object based on
        '''   the column values in the DataRow.  It is used by the data
        '''   collection object as it fetches rows from the database.
        ''' </summary>
        ''' <param name="Container">The data collection into which this object is being placed.</param>
        ''' <param name="Row">The data row containing the column values that
        '''                   populate the newly created object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Used by SCME to create new instance of the object
        ''' </summary>
        ''' <param name="Schema">Schema used to store data</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Schedule use is switched on only for an ADV product that has media info and whose media
        ''' type is ISSUE_BASED or TERM_BASED. Assigning through the property also sets the
        ''' dependent read-only and required flags.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            UseScheduleIDFlag = Me.Product IsNot Nothing AndAlso StringsEqual(Me.Product.SubsystemString, "ADV") AndAlso Me.Product.AdvertisingMediaInfo IsNot Nothing AndAlso StringInArr(Me.Product.AdvertisingMediaInfo.MediaTypeCodeString, New String() {"ISSUE_BASED", "TERM_BASED"})
            ' A non-empty currency lock on the product wins; otherwise the organisation's cached
            ' currency is used. The code is written onto the existing base currency object, so the
            ' checking CurrencyCode setter below is not involved.
            If Me.Product IsNot Nothing AndAlso Me.Product.CurrencyLockCodeString.Length > 0 Then
                MyBase.CurrencyCode.Code = Me.Product.CurrencyLockCodeString
            Else
                MyBase.CurrencyCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCode.Code
            End If
            ' The begin date is copied through the base property, which bypasses this class's
            ' setter. That setter would drop the value while rate code, rate structure and
            ' currency are still empty.
            If Me.Product IsNot Nothing Then
                MyBase.EffectiveBeginDate = Me.Product.AvailableDate
            End If
            SetReadOnly()
        End Sub

        ''' <summary>
        ''' Rows loaded from the database get the same read-only and required settings as newly
        ''' built rows.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadOnly()
        End Sub


        Public Overrides Sub Validate()
            MyBase.Validate()
            ' As with the other Assert calls here, the condition passed is the failing case. An
            ' issue is raised only when a schedule ID is present and its schedule is missing or
            ' inactive; an empty schedule ID always passes.
            InvalidScheduleIdIssue.Assert(Not ((String.IsNullOrEmpty(ScheduleId)) OrElse (ScheduleInfo IsNot Nothing AndAlso ScheduleInfo.ActiveFlag)), Me)
        End Sub


        Public Overrides Property EffectiveBeginDate() As Date
            Get
                Return CDate(Getter("EffectiveBeginDate"))
            End Get
            Set(ByVal Value As Date)
                Dim temp As Date = MyBase.EffectiveBeginDate
                ' The date is stored only when it is later than Date.MinValue and rate code, rate
                ' structure and currency are all non-empty; otherwise the assignment has no
                ' effect.
                If Value > Date.MinValue AndAlso RateCodeString.Length > 0 AndAlso RateStructure.Length > 0 AndAlso CurrencyCodeString.Length > 0 Then
                    Setter("EffectiveBeginDate", Value)
                End If
            End Set
        End Property

        'We want the user to enter Cancel % or Cancel Amount and not both
        Public Overrides Property CancelAmount() As Decimal
            Get
                Return MyBase.CancelAmount
            End Get
            Set(ByVal Value As Decimal)
                MyBase.CancelAmount = Value
                ' Only a positive amount clears the percent, and it does so through the base
                ' property, so the two setters never call each other. For example, percent 10
                ' followed by amount 50 leaves amount 50 and percent 0, while setting amount 0
                ' leaves the percent unchanged.
                If MyBase.CancelAmount > 0 Then
                    MyBase.CancelPct = 0
                End If
            End Set
        End Property
        Public Overrides Property CancelPct() As Decimal
            Get
                Return MyBase.CancelPct
            End Get
            Set(ByVal Value As Decimal)
                MyBase.CancelPct = Value
                ' Mirror of the amount setter: a positive percent zeroes the amount.
                If MyBase.CancelPct > 0 Then
                    MyBase.CancelAmount = 0
                End If
            End Set
        End Property
        Public Overrides Property CurrencyCode() As ICode
            Get
                Return MyBase.CurrencyCode
            End Get
            Set(ByVal Value As ICode)
                ' The change is accepted only while the object is in the valid state and only once
                ' rate code and rate structure exist; an empty code is ignored.
                If Me.ObjectState = BusinessObjectState.dsValid Then
                    Dim oldValue As String = MyBase.CurrencyCodeString
                    If Value.Code.Length > 0 AndAlso RateCodeString.Length > 0 AndAlso RateStructure.Length > 0 Then
                        MyBase.CurrencyCode = Value
                        ' IsCurrencyValid also adds or clears the InvalidCurrencyCode issue. On
                        ' failure, the previous code string is looked up in the currency list and
                        ' restored as a code object.
                        If IsCurrencyValid = False Then
                            MyBase.CurrencyCode = MyBase.CurrencyCode.List(oldValue).ToCodeObject
                        End If
                    End If
                End If
            End Set
        End Property
        Public Overrides Property RateStructure() As String
            Get
                Return CStr(Getter("RateStructure"))
            End Get
            Set(ByVal Value As String)
                ' The structure is stored before IsRateStructureValid is read, and the old value
                ' is written back if no ProductRateCode is found. Empty values, and any write
                ' outside the valid state, are ignored.
                If Me.ObjectState = BusinessObjectState.dsValid Then
                    Dim oldValue As String = MyBase.RateStructure
                    If Value.Length > 0 Then
                        Setter("RateStructure", Value)
                        If IsRateStructureValid = False Then
                            Setter("RateStructure", oldValue)
                        End If
                    End If
                End If
            End Set
        End Property
        Public Overrides Property RateCode() As ICode
            Get
                Return DirectCast(Getter("RateCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                If Me.ObjectState = BusinessObjectState.dsValid Then
                    Dim oldValue As String = MyBase.RateCodeString
                    ' A rate code needs a rate structure already in place. Like the structure, it
                    ' is stored, checked through ProductRateCode, and reverted to the previous
                    ' code string if the check fails.
                    If Value.Code.Length > 0 AndAlso RateStructure.Length > 0 Then
                        Setter("RateCode", Value)
                        If IsRateCodeValid = False Then
                            Setter("RateCode", oldValue)
                        End If
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Getter/Setter for ProductId
        ''' </summary>
        Public Overrides Property ProductId() As Long
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(ByVal Value As Long)
                ' After the new ID is stored, the Product child is reset so the lines below read
                ' the newly chosen product rather than the one loaded earlier.
                If Me.ObjectState = BusinessObjectState.dsValid Then
                    Setter("ProductId", Value)
                    RefreshChildObject("Product")
                    ' Only new objects take the product's available date as their begin date;
                    ' existing rows keep their own.
                    If Me.IsNewObjectFlag AndAlso Me.Product IsNot Nothing Then
                        MyBase.EffectiveBeginDate = Me.Product.AvailableDate
                    End If
                    ' The schedule-use flag stays editable only for ADV and FAC products, and an
                    ' ID with no matching product raises InvalidProductIssue.
                    [ReadOnly]("UseScheduleIDFlag") = Me.Product IsNot Nothing AndAlso Not StringInArr(Me.Product.SubsystemString, New String() {"ADV", "FAC"})
                    InvalidProductIssue.Assert(Me.Product Is Nothing, Me, CStr(ProductId))
                End If
            End Set
        End Property
        Public Overrides Property UseScheduleIDFlag() As Boolean
            Get
                Return MyBase.UseScheduleIDFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.UseScheduleIDFlag = Value

                ' Turning schedule use off clears the schedule ID. Turning it on first unlocks
                ' both fee fields so they can be zeroed, because a schedule replaces a fixed
                ' amount or percent; the lines after this branch then lock them again.
                If Not Me.UseScheduleIDFlag Then
                    SetNull("ScheduleId")
                Else
                    [ReadOnly]("CancelAmount") = False
                    [ReadOnly]("CancelPct") = False
                    CancelAmount = Decimal.Zero
                    CancelPct = Decimal.Zero
                End If
                'Dont let the user enter Cancel Amount or ScheduleID for Non ADV/ADV Unit Based subsystem.
                [ReadOnly]("CancelAmount") = Me.UseScheduleIDFlag
                ' With a schedule, both fee fields are locked and the schedule ID becomes editable
                ' and required; without one, the reverse applies.
                [ReadOnly]("CancelPct") = Me.UseScheduleIDFlag
                [ReadOnly]("ScheduleId") = Not UseScheduleIDFlag
                Required("ScheduleId") = Me.UseScheduleIDFlag
            End Set
        End Property
#Region "Functions"

        ''' <summary>
        ''' If the named child exists, it is marked unfilled and its parent object is given a new
        ''' key, so the next read loads it again for the current ID.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Me.Children(ChildObjectName) IsNot Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
                Me.Children(ChildObjectName).ParentObject.NewKey(False)
            End If
        End Sub

        ''' <summary>
        ''' Called from both BuildRow and OnFillComplete. Fee and schedule fields follow the current
        ''' schedule use, the flag itself follows the ADV/FAC rule also used in ProductId, and
        ''' currency is locked whenever the product has a currency lock.
        ''' </summary>
        Private Sub SetReadOnly()
            [ReadOnly]("UseScheduleIDFlag") = Me.Product IsNot Nothing AndAlso Not StringInArr(Me.Product.SubsystemString, New String() {"ADV", "FAC"})
            'Dont let the user enter Cancel Amount or ScheduleID for Non ADV/ADV Unit Based subsystem.
            [ReadOnly]("CancelAmount") = Me.UseScheduleIDFlag
            [ReadOnly]("CancelPct") = Me.UseScheduleIDFlag
            [ReadOnly]("ScheduleId") = Not UseScheduleIDFlag
            Required("ScheduleId") = Me.UseScheduleIDFlag
            [ReadOnly]("CancelAmount") = Me.UseScheduleIDFlag
            [ReadOnly]("CurrencyCode") = Not Me.Product Is Nothing AndAlso Me.Product.CurrencyLockCodeString.Length > 0
        End Sub
#End Region
#Region "Validation Property"
        Public Overrides ReadOnly Property IsCurrencyValid() As Boolean
            Get
                ' Any earlier InvalidCurrencyCode issue is removed first, so the result reflects
                ' only the current code. The organisation's own currency always passes; any other
                ' currency needs at least one cached exchange rate from the organisation currency,
                ' otherwise an issue is added and False is returned.
                Dim MyCurrencyCode As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
                Dim BadCurrencyCodeKey As String = InvalidCurrencyCode.GetKey(Me)
                If Me.ValidationIssues.Contains(BadCurrencyCodeKey) Then Me.ValidationIssues.Remove(BadCurrencyCodeKey)
                If Not StringsEqual(Me.CurrencyCodeString, MyCurrencyCode) Then
                    If CachedApplicationData.ApplicationDataCache.ExchangeRates(MyCurrencyCode, Me.CurrencyCodeString).Count <= 0 Then
                        Me.ValidationIssues.Add(New InvalidCurrencyCode(Me, Me.CurrencyCodeString))
                        Return False
                    End If
                End If
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsBeginDateValid() As Boolean
            Get
                ' Label used for dependency issues. For rate structure R1 and rate code C1 it
                ' becomes "Cancel Fee for R1/C1"; otherwise it is just "Cancel Fee".
                Dim cannotBeNullOrWhiteSpace As String = "Cancel Fee"

                If RateCodeString.Length > 0 AndAlso Me.RateStructure.Length > 0 Then
                    cannotBeNullOrWhiteSpace = "Cancel Fee for " & Me.RateStructure & "/" & RateCodeString
                End If

                ' A missing product or an empty pricing list returns False with a dependency
                ' issue, before any earlier dependency issue is cleared.
                If Me.Product Is Nothing Then
                    Me.ValidationIssues.Add(New DependencyIssue("Product", cannotBeNullOrWhiteSpace, Me))
                    Return False
                End If
                If Me.PricingList.Count = 0 Then
                    Me.ValidationIssues.Add(New DependencyIssue("Pricing", cannotBeNullOrWhiteSpace, Me))
                    Return False
                End If

                Dim BadDateKey As String = DependencyIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(BadDateKey) Then Me.ValidationIssues.Remove(BadDateKey)

                ' Date checks run in order and stop at the first failure: begin date after end
                ' date (only when an end date is set), a missing begin date, and then a begin date
                ' before the product's available date.
                Dim flgIsInvalid As Boolean = False
                'Check that the Begin Date is not later than the End Date if there is a End Date
                If EffectiveEndDate <> Date.MinValue Then
                    If EffectiveBeginDate > EffectiveEndDate Then flgIsInvalid = True
                End If
                InvalidDateIssue.Assert(flgIsInvalid, Me, InvalidDateissueType.idBeginDateGreaterThanEndDate)
                If flgIsInvalid Then Return False
                flgIsInvalid = False
                If EffectiveBeginDate = Date.MinValue Then flgIsInvalid = True
                InvalidDateIssue.Assert(flgIsInvalid, Me, InvalidDateissueType.idBeginDateCannotBeNull)
                If flgIsInvalid Then Return False
                flgIsInvalid = False
                If EffectiveBeginDate < Me.Product.AvailableDate Then
                    flgIsInvalid = True
                End If
                InvalidDateIssue.Assert(flgIsInvalid, Me, InvalidDateissueType.idBeginDateCannotBeBeforeAvailableDate)
                If flgIsInvalid Then Return False
                flgIsInvalid = False
                If Me.Product.AvailableDate > EffectiveBeginDate Then
                    flgIsInvalid = True
                End If
                InvalidDateIssue.Assert(flgIsInvalid, Me, InvalidDateissueType.idAvailableDateCannotBeGreaterThanPriceChangeEffectiveDate)
                If flgIsInvalid Then Return False

                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsRateStructureValid() As Boolean
            Get
                ' Both rate checks pass exactly when ProductRateCode returns an object. The
                ' RateStructure and RateCode setters use this result to decide whether to restore
                ' the old value.
                Return IIf(Not Me.ProductRateCode Is Nothing, True, False)
            End Get
        End Property

        Public Overrides ReadOnly Property IsRateCodeValid() As Boolean
            Get
                Return IIf(Not Me.ProductRateCode Is Nothing, True, False)
            End Get
        End Property
#End Region
    End Class
End Namespace
