' Adds business rules to the generated product shipping record: defaults for new rows, guarded
' setters that mostly let key fields change only while the record is New, duplicate-key and
' date-overlap checks, and the shipping charge calculation. The key fields must be filled in
' order, because EffectiveBeginDate accepts a value only once ShipViaCode is set, and
' DomesticOrForeign accepts one only once both are set. ShipViaCode and DomesticOrForeign are
' rolled back when IsKeyValid then fails. CalculateShippingAmount sends domestic records through
' CalculateShippingForDomesticCountries, which picks the dated simple detail row and hands it to
' CalculateShippingChargesBasedOnCalculationMethod; that method returns -1 when a needed input is
' missing. SetFieldsReadOnly is rerun after defaults, fills and calculation-code changes, so
' OverrideAmount stays zero and locked outside INV OVERRIDE records.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

Namespace ProductInfo
<Serializable()> _
Public Class ProductShipping
    Inherits CALNENIX.API.Generated.ProductInfo.ProductShipping

    Private _IsShippingSimpleDetailsFilled As Boolean = False
    Private _IsShippingScheduleInfoFilled As Boolean = False

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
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

    ''' <summary>
    ''' Defaults a new row to FLAT_RATE, to domestic ("N") and to the server's current date.
    ''' Assigning through MyBase uses the base setters rather than the guarded overrides below, so
    ''' the defaults apply even though no ship-via code is set yet. Adding shipping to a product
    ''' also marks that product's web control shippable. SetFieldsReadOnly runs last, so under the
    ''' FLAT_RATE default OverrideAmount is zeroed and locked.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        MyBase.ShippingCalculationCode = MyBase.ShippingCalculationCode.List("FLAT_RATE").ToCodeObject

        MyBase.DomesticOrForeign = MyBase.DomesticOrForeign.List("N").ToCodeObject
        MyBase.EffectiveBeginDate = Global.App.ServerDateTime.Date
        'Update ShippableFlag to True if not True
        If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProduct Then
            Dim mProduct As CALNENIX.API.ProductInfo.IProduct = CType(Me.ParentObject, CALNENIX.API.ProductInfo.IProduct)

            ' Only a product that has a WebControl is touched, and only a False flag is changed.
            If Not mProduct.WebControl Is Nothing AndAlso mProduct.WebControl.ShippableFlag = False Then
                mProduct.WebControl.ShippableFlag = True
            End If
            mProduct = Nothing
        End If

        SetFieldsReadOnly()
    End Sub

    ''' <summary>
    ''' After a load, the override lock is recomputed. DomesticOrForeign is locked for every state
    ''' other than New, so a stored record keeps its domestic or foreign value; a New object has it
    ''' unlocked again.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetFieldsReadOnly()
        'SPEC-332: set DomesticOrForeign to read-only if the state is not New. This prevents changing the field if the record is filled
        If Not Me.ObjectState = Enumerations.BusinessObjectState.New Then
            Me.ReadOnly("DomesticOrForeign") = True
        Else
            Me.ReadOnly("DomesticOrForeign") = False
        End If
    End Sub

    ''' <summary>
    ''' Writes are dropped silently unless the record is New, the value is later than Date.MinValue
    ''' and a ship-via code is already set; the getter reads the stored field directly.
    ''' </summary>
    Public Overrides Property EffectiveBeginDate As Date
        Get
            Return Me.Getter("EffectiveBeginDate")
        End Get
        Set(ByVal value As Date)
            If Me.ObjectState = Enumerations.BusinessObjectState.New Then
                Dim tmpEffectiveBeginDate As Date = MyBase.EffectiveBeginDate
                If value > Date.MinValue AndAlso ShipViaCodeString.Length > 0 Then
                    Me.Setter("EffectiveBeginDate", value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Under the OVERRIDE calculation code, any surcharge written is stored as 0, so OverrideAmount
    ''' alone makes up the charge. For example, setting 5 under FLAT_RATE stores 5, while under
    ''' OVERRIDE it stores 0.
    ''' </summary>
    Public Overrides Property SurchargeAmount As Decimal
        Get
            Return Me.Getter("SurchargeAmount")
        End Get
        Set(ByVal value As Decimal)
            If Not Utilities.StringsEqual(ShippingCalculationCodeString, "OVERRIDE") Then
                Me.Setter("SurchargeAmount", value)
            Else
                Me.Setter("SurchargeAmount", 0)
            End If
        End Set
    End Property

    Public Overrides Property ShippingCalculationCode As ICode
        Get
            Return Me.Getter("ShippingCalculationCode")
        End Get
        Set(ByVal value As ICode)
            ' AndAlso binds tighter than OrElse, so this reads New OrElse (Dirty AndAlso the code
            ' differs). A New record accepts every write, a Dirty one accepts only a changed code,
            ' and any other state ignores the write.
            If Me.ObjectState = Enumerations.BusinessObjectState.New OrElse Me.ObjectState = Enumerations.BusinessObjectState.Dirty AndAlso Not Utilities.StringsEqual(value.Code, MyBase.ShippingCalculationCodeString) Then
                Dim tmpCalcCodeString As String = MyBase.ShippingCalculationCodeString
                ' INV products take the given code unless it is empty, in which case the previous
                ' code is selected again. Any other subsystem, including the empty one returned
                ' when no product is loaded, ends at FLAT_RATE and the given value is ignored.
                If Utilities.StringsEqual(Subsystem, "INV") Then
                    If value.Code.Length > 0 Then
                        Me.Setter("ShippingCalculationCode", value)
                    Else
                        Me.Setter("ShippingCalculationCode", MyBase.ShippingCalculationCode.List(tmpCalcCodeString).ToCodeObject)
                    End If
                ElseIf MyBase.ShippingCalculationCodeString <> "FLAT_RATE" Then
                    Me.Setter("ShippingCalculationCode", MyBase.ShippingCalculationCode.List("FLAT_RATE").ToCodeObject)
                End If

                SetFieldsReadOnly()
            End If
        End Set
    End Property

    Public Overrides Property ShipViaCode As ICode
        Get
            Return Me.Getter("ShipViaCode")
        End Get
        Set(ByVal value As ICode)
            ' Only a New record accepts a different ship-via code. The new code is written first
            ' so IsKeyValid can compare it against the product's other shippings, and on a
            ' duplicate key the previous code string is written back.
            If Me.ObjectState = Enumerations.BusinessObjectState.New AndAlso Not Utilities.StringsEqual(value.Code, MyBase.ShipViaCodeString) Then
                Dim tmpShipVia As String = MyBase.ShipViaCodeString
                Me.Setter("ShipViaCode", value)
                If Not IsKeyValid Then
                    Me.Setter("ShipViaCode", tmpShipVia)
                End If
            End If
        End Set
    End Property

    Public Overrides Property DomesticOrForeign As ICode
        Get
            Return MyBase.DomesticOrForeign
        End Get
        Set(ByVal value As ICode)
            ' The previous code is captured before the write so it can be restored. A change is
            ' accepted only on a New record, only when the code differs by case-sensitive
            ' String.Equals, and only when ShipViaCode and EffectiveBeginDate are both filled. A
            ' duplicate key rolls the change back, and every rejected write reassigns the previous
            ' code.
            Dim tmpVal As String = MyBase.DomesticOrForeignString
            If Me.ObjectState = Enumerations.BusinessObjectState.New AndAlso Not String.Equals(value.Code, MyBase.DomesticOrForeignString) AndAlso _
               ShipViaCodeString.Length > 0 AndAlso EffectiveBeginDate <> Date.MinValue Then
                MyBase.DomesticOrForeign = value
                If Not IsKeyValid Then
                    MyBase.DomesticOrForeign = MyBase.DomesticOrForeign.List(tmpVal).ToCodeObject
                End If
            Else
                MyBase.DomesticOrForeign = MyBase.DomesticOrForeign.List(tmpVal).ToCodeObject
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the product's subsystem, or an empty string when no product is loaded, so
    ''' comparisons against INV, MBR or ECD simply find no match.
    ''' </summary>
    Public Overrides ReadOnly Property Subsystem As String
        Get
            If Me.Product IsNot Nothing Then
                Return Product.SubsystemString
            End If

            Return ""
        End Get
    End Property

    Public Overrides Property ProductId As Long
        Get
            Return Me.Getter("ProductId")
        End Get
        Set(value As Long)
            ' Only a New record can change products. The Product child is refreshed after the id
            ' is written, so the Assert that follows reads the product for the new id and passes
            ' Product Is Nothing as its failure condition.
            If Me.ObjectState = Enumerations.BusinessObjectState.New Then
                Me.Setter("ProductId", value)
                Me.RefreshChildObject("Product")

                InvalidProductIssue.Assert(Me.Product Is Nothing, Me, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' DomesticOrForeign "Y" goes to the foreign routine; every other value, including the default
    ''' "N", goes to the domestic one.
    ''' </summary>
    Public Overrides Function CalculateShippingAmount() As Decimal
        Dim mShippingAmount As Decimal = 0

        If String.Equals(DomesticOrForeignString, "Y") Then
            mShippingAmount = CalculateShippingForForeignCountries()
        Else
            mShippingAmount = CalculateShippingForDomesticCountries()
        End If

        Return mShippingAmount
    End Function

    ''' <summary>
    ''' On top of the base checks, a new shipping on an MBR product of type CAC and any shipping
    ''' whose upper-cased subsystem is ECD are flagged through their issue Asserts, whose first
    ''' argument is the failure condition.
    ''' </summary>
    Public Overrides Sub Validate()
        MyBase.Validate()

        'Begin TT#2097: MBR ADJUSTMENT DASHBOARD - CALNENIX - User cannot add international shipping
        ProductShippingIssue.Assert(Me.Product IsNot Nothing AndAlso Me.ObjectState = Enumerations.BusinessObjectState.New AndAlso _
                                Utilities.StringsEqual(Me.Product.SubsystemString, "MBR") AndAlso _
                                Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "CAC"), Me)
        'End TT#2097

        DCDSetupIssue.Assert(Utilities.StringsEqual(Subsystem.ToUpper, "ECD"), Me, "Shipping", "Product shipping cannot be defined for ECD products")
    End Sub

#Region " Private Functions "
    ''' <summary>
    ''' Looks up simple detail rows for the record's ship-via code, the organization's default
    ''' country and the record's calculation code, then passes the chosen row to
    ''' CalculateShippingChargesBasedOnCalculationMethod. It returns -1 when no row is found, unless
    ''' the code is OVERRIDE or BY_SCHEDULE, since neither of those reads the row.
    ''' </summary>
    Private Function CalculateShippingForDomesticCountries() As Decimal
        Dim mShippingAmount As Decimal = 0
        Dim strEffectiveBeginDate As String = String.Empty
        Dim strEffectiveEndDate As String = String.Empty
        Dim strCountryCode As String = String.Empty
        Dim dUnitWeight As Double = 0
        Dim dValue As Double = 0
        Dim i As Integer = 0
        Dim ShippingSimpleDetailInfo() As IBusinessObject = Nothing
        Dim oShippingSimpleDetail As IOrderShippingSimpleDetail = Nothing
        Dim oShippingSchedule As IOrderShippingSchedule = Nothing
        Dim Parameters As Specialized.ListDictionary = Nothing

        Try
            strEffectiveBeginDate = EffectiveBeginDate
            ' An empty end-date string marks an open-ended record, and the loop treats it the same
            ' as EffectiveEndDate = Date.MinValue.
            strEffectiveEndDate = NVLString(EffectiveEndDate)
            strCountryCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString

            Parameters = New System.Collections.Specialized.ListDictionary
            With Parameters
                .Add("ShipViaCode", ShipViaCodeString)
                .Add("CountryCode", strCountryCode)
                .Add("ShippingCalculationCode", ShippingCalculationCodeString)
            End With

            ShippingSimpleDetailInfo = ShippingSimpleDetailsInfo.FindAll(Parameters)
            ' Both outer branches apply the same test. A row matches when it starts on or before
            ' this record's begin date and either ends on or after that date or has no end date
            ' (Date.MinValue). There is no Exit For, so the last matching row in the returned
            ' order wins. For example, with a begin date on day 10, a row covering days 1 to 30
            ' matches and a row starting on day 12 is skipped.
            For i = 0 To ShippingSimpleDetailInfo.Length - 1
                If String.Equals(strEffectiveEndDate, "") OrElse EffectiveEndDate = Date.MinValue Then
                    If CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                            CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveEndDate >= EffectiveBeginDate Then
                        oShippingSimpleDetail = ShippingSimpleDetailInfo(i)
                    ElseIf CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                            CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveEndDate = Date.MinValue Then
                        oShippingSimpleDetail = ShippingSimpleDetailInfo(i)
                    Else
                        Continue For
                    End If
                Else
                    If CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                            CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveEndDate >= EffectiveBeginDate Then
                        oShippingSimpleDetail = ShippingSimpleDetailInfo(i)
                    ElseIf CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                            CType(ShippingSimpleDetailInfo(i), IOrderShippingSimpleDetail).EffectiveEndDate = Date.MinValue Then
                        oShippingSimpleDetail = ShippingSimpleDetailInfo(i)
                    Else
                        Continue For
                    End If
                End If
            Next

            'begin TT #3199
            NoShippingChargesDefinedIssue.Assert((oShippingSimpleDetail Is Nothing) AndAlso Not (Utilities.StringsEqual(ShippingCalculationCodeString, "OVERRIDE")) AndAlso Not (Utilities.StringsEqual(ShippingCalculationCodeString, "BY_SCHEDULE")), Me, strCountryCode, ShipViaCodeString, ShippingCalculationCodeString, Product.ProductCode)
            ' This repeats the condition of the Assert above, so the issue is recorded and -1 is
            ' returned in the same case.
            If oShippingSimpleDetail Is Nothing AndAlso Not (Utilities.StringsEqual(ShippingCalculationCodeString, "OVERRIDE")) AndAlso Not (Utilities.StringsEqual(ShippingCalculationCodeString, "BY_SCHEDULE")) Then
                Return -1
            Else
                ' oShippingSimpleDetail can still be Nothing here, but only for OVERRIDE or
                ' BY_SCHEDULE.
                mShippingAmount = CalculateShippingChargesBasedOnCalculationMethod(ShippingCalculationCodeString, oShippingSimpleDetail, strEffectiveBeginDate, strEffectiveEndDate, strCountryCode)

                Return mShippingAmount
            End If
            'end TT #3199
        Finally
            If ShippingSimpleDetailInfo IsNot Nothing Then ShippingSimpleDetailInfo = Nothing
            If Parameters IsNot Nothing Then Parameters = Nothing
            If oShippingSchedule IsNot Nothing Then oShippingSchedule = Nothing
            If oShippingSimpleDetail IsNot Nothing Then oShippingSimpleDetail = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Switches on ShippingCalculationCodeString, not on the CalculationMethod argument, and the
    ''' ByRef arguments are only read. It returns -1 when a needed input is missing (zero unit
    ''' weight, no pricing, no matching schedule band) and 0 for a code it does not list.
    ''' </summary>
    Private Function CalculateShippingChargesBasedOnCalculationMethod(ByVal CalculationMethod As String, ByRef oShippingSimpleDetail As IOrderShippingSimpleDetail, _
                                                                      ByRef strEffectiveBeginDate As String, ByRef strEffectiveEndDate As String, ByRef strCountryCode As String) As Decimal
        Dim mShippingAmount As Decimal = 0
        Dim dUnitWeight As Double = 0
        Dim dValue As Double = 0
        Dim iCount As Integer
        Dim i As Integer = 0
        Dim ShippingScheduleInfo() As IBusinessObject = Nothing
        Dim oShippingSchedule As IOrderShippingSchedule = Nothing
        Dim Parameters As Specialized.ListDictionary = Nothing

        Try
            Select Case ShippingCalculationCodeString
                ' BY_WEIGHT charge = base amount + rate × unit weight + surcharge. For example,
                ' base 5, AmountOrPercent 2, weight 3 and surcharge 1 give 5 + 6 + 1 = 12. A zero
                ' weight flags UnitWeightNotDefinedIssue and returns -1.
                Case "BY_WEIGHT"
                    dUnitWeight = 0
                    dUnitWeight = Product.InventoryProduct.UnitWeight

                    UnitWeightNotDefinedIssue.Assert(dUnitWeight = 0, Me)

                    If dUnitWeight = 0 Then
                        Return -1
                    Else
                        If ShippingSimpleDetailsInfo.Count > 0 Then
                            mShippingAmount = oShippingSimpleDetail.BaseOrderShipAmount + (oShippingSimpleDetail.AmountOrPercent * dUnitWeight)
                            mShippingAmount = mShippingAmount + SurchargeAmount
                        End If
                    End If

                Case "BY_PRICE", "BY_SCHEDULE"
                    'begin TT #3199
                    PricingNotAvailableForDefaultRateStructureAndCodeIssue.Assert(Product.PricingList.Count <= 0, Me, Product.ProductCode)
                    ' The price basis is the first pricing entry whose rate code is flagged as
                    ' default; if none is flagged, dValue stays 0. A product with no pricing at
                    ' all returns -1.
                    If Product.PricingList.Count > 0 Then
                        For iCount = 0 To Product.PricingList.Count - 1
                            If Product.PricingList.Item(iCount).ProductRateCode.DefaultRateFlag Then
                                dValue = Product.PricingList.Item(iCount).Price
                                Exit For
                            End If
                        Next
                    Else
                        Return -1
                    End If
                    'end TT #3199
                    'begin TT #2230
                    If ShippingCalculationCodeString = "BY_PRICE" Then
                        If Not oShippingSimpleDetail Is Nothing Then
                            mShippingAmount = oShippingSimpleDetail.BaseOrderShipAmount + (oShippingSimpleDetail.AmountOrPercent * dValue / 100)
                        End If
                        mShippingAmount = mShippingAmount + SurchargeAmount
                        Return mShippingAmount
                    End If
                    'end TT #2230
                    Parameters = New System.Collections.Specialized.ListDictionary
                    With Parameters
                        .Add("ShipViaCode", ShipViaCodeString)
                        .Add("CountryCode", strCountryCode)
                    End With

                    If Not ShippingScheduleInfo Is Nothing Then ShippingScheduleInfo = Nothing
                    ShippingScheduleInfo = Me.ShippingScheduleInfo.FindAll(Parameters)
                    ' Each schedule must be in effect on the begin date by the same rule as the
                    ' detail rows. Its inclusive LowLimit to HighLimit band must then contain the
                    ' unit weight when ScheduleByWeight is set, or the default price otherwise;
                    ' the last matching schedule wins. A weight-based schedule with zero unit
                    ' weight returns -1 at once.
                    For i = 0 To ShippingScheduleInfo.Length - 1
                        If String.Equals(strEffectiveEndDate, "") OrElse EffectiveEndDate = Date.MinValue Then
                            If (CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                                    CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveEndDate >= EffectiveBeginDate) OrElse _
                               (CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                                    CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveEndDate = Date.MinValue) Then
                                If CType(ShippingScheduleInfo(i), IOrderShippingSchedule).ScheduleByWeight = True Then
                                    dUnitWeight = 0
                                    dUnitWeight = Product.InventoryProduct.UnitWeight

                                    UnitWeightNotDefinedIssue.Assert(dUnitWeight = 0, Me)

                                    If dUnitWeight = 0 Then
                                        Return -1
                                    Else
                                        If CType(ShippingScheduleInfo(i), IOrderShippingSchedule).LowLimit <= dUnitWeight AndAlso _
                                            CType(ShippingScheduleInfo(i), IOrderShippingSchedule).HighLimit >= dUnitWeight Then
                                            oShippingSchedule = ShippingScheduleInfo(i)
                                        End If
                                    End If
                                Else
                                    If CType(ShippingScheduleInfo(i), IOrderShippingSchedule).LowLimit <= dValue AndAlso _
                                    CType(ShippingScheduleInfo(i), IOrderShippingSchedule).HighLimit >= dValue Then
                                        oShippingSchedule = ShippingScheduleInfo(i)
                                    End If
                                End If
                            Else
                                Continue For
                            End If
                        Else
                            If (CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                                    CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveEndDate >= EffectiveBeginDate) OrElse _
                               (CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveBeginDate <= EffectiveBeginDate AndAlso _
                                    CType(ShippingScheduleInfo(i), IOrderShippingSchedule).EffectiveEndDate = Date.MinValue) Then
                                If CType(ShippingScheduleInfo(i), IOrderShippingSchedule).ScheduleByWeight = True Then
                                    dUnitWeight = 0
                                    dUnitWeight = Product.InventoryProduct.UnitWeight

                                    UnitWeightNotDefinedIssue.Assert(dUnitWeight = 0, Me)

                                    If dUnitWeight = 0 Then
                                        Return -1
                                    Else
                                        If CType(ShippingScheduleInfo(i), IOrderShippingSchedule).LowLimit <= dUnitWeight AndAlso _
                                            CType(ShippingScheduleInfo(i), IOrderShippingSchedule).HighLimit >= dUnitWeight Then
                                            oShippingSchedule = ShippingScheduleInfo(i)
                                        End If
                                    End If
                                Else
                                    If CType(ShippingScheduleInfo(i), IOrderShippingSchedule).LowLimit <= dValue AndAlso _
                                    CType(ShippingScheduleInfo(i), IOrderShippingSchedule).HighLimit >= dValue Then
                                        oShippingSchedule = ShippingScheduleInfo(i)
                                    End If
                                End If
                            Else
                                Continue For
                            End If
                        End If
                    Next

                    NoShippingChargesDefinedIssue.Assert(oShippingSchedule Is Nothing, Me, strCountryCode, ShipViaCodeString, ShippingCalculationCodeString, Product.ProductCode)

                    If Not oShippingSchedule Is Nothing Then
                        ' FIXED, compared upper-cased, adds AmountOrPercent to the base; any other
                        ' code treats it as a percent of the price. For example, price 200, 5
                        ' percent and base 3 give 10 + 3 = 13, and the surcharge is then added.
                        mShippingAmount = oShippingSchedule.AmountOrPercent
                        If UCase(oShippingSchedule.FixedPercentCodeString) = "FIXED" Then
                            mShippingAmount = mShippingAmount + oShippingSchedule.BaseOrderShipAmount
                        Else
                            mShippingAmount = dValue * mShippingAmount / 100 + oShippingSchedule.BaseOrderShipAmount
                        End If
                        mShippingAmount = mShippingAmount + SurchargeAmount
                    Else
                        Return -1
                    End If

                    ' A zero price gives -1 unless the matched band has LowLimit 0 and is FIXED.
                    If Not dValue <> 0 Then
                        If Not (oShippingSchedule.LowLimit = 0 AndAlso oShippingSchedule.FixedPercentCodeString = "FIXED") Then
                            Return -1
                        End If
                    End If

                ' FLAT_RATE is the base amount plus the surcharge, or 0 when there is no detail
                ' row. OVERRIDE returns OverrideAmount alone, since SurchargeAmount is held at 0
                ' under that code.
                Case "FLAT_RATE"
                    If Not oShippingSimpleDetail Is Nothing Then
                        mShippingAmount = oShippingSimpleDetail.BaseOrderShipAmount
                        mShippingAmount = mShippingAmount + SurchargeAmount
                    End If

                Case "OVERRIDE"
                    mShippingAmount = OverrideAmount

            End Select

            Return mShippingAmount
        Finally
            If ShippingScheduleInfo IsNot Nothing Then ShippingScheduleInfo = Nothing
            If Parameters IsNot Nothing Then Parameters = Nothing
            If oShippingSchedule IsNot Nothing Then oShippingSchedule = Nothing
        End Try
    End Function

    Private Function CalculateShippingForForeignCountries() As Decimal
        Dim mShippingAmount As Decimal = 0

        Return mShippingAmount
    End Function

    ''' <summary>
    ''' Does nothing when no child has that name. Otherwise it clears the child's filled state and
    ''' calls NewKey(False) on the child's parent object.
    ''' </summary>
    Private Overloads Sub RefreshChildObject(ByVal ChildObjectName As String)
        If Me.Children.Item(ChildObjectName) IsNot Nothing Then
            Me.Children.Item(ChildObjectName).IsFilled = False
            Me.Children.Item(ChildObjectName).ParentObject.NewKey(False)
        End If
    End Sub

    ''' <summary>
    ''' OverrideAmount is editable only when the upper-cased subsystem is INV and the code is
    ''' OVERRIDE. In every other case it is reset to 0 and locked, so switching away from OVERRIDE
    ''' discards any amount entered.
    ''' </summary>
    Private Sub SetFieldsReadOnly()
        If Utilities.StringsEqual(Subsystem.ToUpper, "INV") AndAlso _
           Utilities.StringsEqual(MyBase.ShippingCalculationCodeString, "OVERRIDE") Then
            Me.ReadOnly("OverrideAmount") = False
        Else
            OverrideAmount = 0

            Me.ReadOnly("OverrideAmount") = True
        End If
    End Sub

#End Region

#Region " Validation"

    ''' <summary>
    ''' A missing product adds a DependencyIssue and fails; once the product exists, that issue is
    ''' removed by its key. The begin date must then not follow a set end date, must itself be set,
    ''' and must not precede the product's AvailableDate.
    ''' </summary>
    Public Overrides ReadOnly Property IsBeginDateValid As Boolean
        Get
            'Clear any existing DependencyIssues
            If Me.Product Is Nothing Then
                Me.ValidationIssues.Add(New DependencyIssue("Product", "Product Shipping", Me))
                Return False
            Else
                Dim key As String = DependencyIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(key) Then Me.ValidationIssues.Remove(key)
            End If

            If EffectiveEndDate <> Date.MinValue AndAlso EffectiveBeginDate > EffectiveEndDate Then
                InvalidDateIssue.Assert(True, Me, InvalidDateissueType.BeginGTEEndDate)
                Return False
            End If

            ' An unset begin date fails without asserting any issue.
            If EffectiveBeginDate = Date.MinValue Then Return False
            If EffectiveBeginDate < Product.AvailableDate Then
                InvalidDateIssue.Assert(True, Me, InvalidDateissueType.BeginDateLTProductAvailableDate)
                Return False
            End If

            'Date must not overlap with any other shipping for the product
            For Each shipping As CALNENIX.API.ProductInfo.IProductShipping In Product.Shippings
                ' Only other shippings (different UniqueKey) with the same ship-via code and the
                ' same domestic or foreign value are compared. Any of them starting on or after
                ' this begin date fails the check, so a new range must start after all of them.
                ' One that starts earlier fails the check if it has an end date on or after this
                ' begin date. For example, an existing range of days 10 to 20 rejects a begin on
                ' day 15 and accepts day 21, while an earlier open-ended range never blocks.
                If Not Utilities.StringsEqual(shipping.UniqueKey, Me.UniqueKey) _
                    AndAlso Utilities.StringsEqual(shipping.ShipViaCodeString, Me.ShipViaCodeString) _
                    AndAlso Utilities.StringsEqual(shipping.DomesticOrForeignString, Me.DomesticOrForeignString) Then

                    If shipping.EffectiveBeginDate >= Me.EffectiveBeginDate Then
                        InvalidDateIssue.Assert(True, Me, InvalidDateissueType.OverlapsExistingShipping)
                        Return False

                        'TT831-New shipping option cannot have date range overlap an existing record
                    ElseIf shipping.EffectiveBeginDate < Me.EffectiveBeginDate AndAlso _
                    shipping.EffectiveEndDate <> Date.MinValue AndAlso Me.EffectiveBeginDate <= shipping.EffectiveEndDate Then
                        InvalidDateIssue.Assert(True, Me, InvalidDateissueType.BeginDateOverlapsExistingShippingEndDate)
                        Return False
                    End If
                End If
            Next

            'Everything passed
            InvalidDateIssue.Assert(False, Me, InvalidDateissueType.BeginGTEEndDate)
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Handles a missing product the same way as IsBeginDateValid. It fails, without asserting any
    ''' issue, if another shipping of the product shares the ship-via code, begin date and domestic
    ''' or foreign value. The ShipViaCode and DomesticOrForeign setters call it to roll back a
    ''' write.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyValid As Boolean
        Get
            ' Clear any existing DependencyIssues
            If Me.Product Is Nothing Then
                Me.ValidationIssues.Add(New DependencyIssue("Product", "Product Shipping", Me))
                Return False
            Else
                Dim key As String = DependencyIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(key) Then Me.ValidationIssues.Remove(key)
            End If

            ' Composite Dups : Cannot have two Product Shippings with same ShipVia, EffectiveBeginDate, and DomesticOrForeign
            Dim parameters As New Specialized.ListDictionary

            For Each shipping As CALNENIX.API.ProductInfo.IProductShipping In Product.Shippings
                If Not Utilities.StringsEqual(shipping.UniqueKey, Me.UniqueKey) _
                    AndAlso Utilities.StringsEqual(shipping.ShipViaCodeString, Me.ShipViaCodeString) _
                    AndAlso shipping.EffectiveBeginDate = Me.EffectiveBeginDate _
                    AndAlso Utilities.StringsEqual(shipping.DomesticOrForeignString, Me.DomesticOrForeignString) Then
                    Return False
                End If
            Next

            Return True
        End Get
    End Property

#End Region

End Class
End Namespace
