' Implements one lock box holding detail row as a business object that extends the generated base
' class and overrides its property setters so dependent values stay consistent when a field
' changes. Setting the amount or exchange rate recomputes the base amount, and choosing a receipt
' type or currency pulls a currency code and exchange rate from the AR batch whose Batch matches
' this row. Order number and line changes keep the child receipt distributions in step. A status
' change to "P" stamps the post date and locks the editable fields. Credit card receipt references
' are checked and padded against the lengths configured on the receipt type. The AR batch and the
' receipt type list are cached in private fields, and the read-only logic casts the container to
' LockBoxHoldingDetails, so the object must live in that collection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.Shared

Namespace LockBoxInfo
''' <summary>
''' Represents the Lock Box Holding detail object
''' </summary>
<Serializable()> _
Public Class LockBoxHoldingDetail
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxHoldingDetail


    ''' <summary>
    ''' AR batch last loaded by CurrentBatchDetails; it is reused only while its Batch still matches
    ''' this row's Batch.
    ''' </summary>
    Private _CurrentBatch As IARBatch
    ''' <summary>
    ''' Details of the cached batch, written by CurrentBatchDetails each time that property returns
    ''' a batch.
    ''' </summary>
    Private _CurrentBatchDetails As IARBatchDetails
    ''' <summary>
    ''' Created on first use by the CreditCardInterface property.
    ''' </summary>
    Private _CreditCardInterface As ICCProcessingInterface
    ''' <summary>
    ''' Receipt type list cached on first read of ReceiptTypeCodeList and kept for the object's
    ''' lifetime, including when the query returned nothing.
    ''' </summary>
    Private _ReceiptTypeCodeList As ICodeList

#Region " Constructors "

    ''' <summary>
    ''' Deserialization constructor; it sets no defaults and no read-only flags.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
      ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    Public Sub New()

        MyBase.New()

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Instantiates a new instance of the Lock Box Holding detail obect
    ''' </summary>
    ''' <param name="Container">The IBusinessObjectCollection that is to contain this object.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container)

        ' Only this constructor assigns the default status and the next bank sequence; the row and
        ' schema constructors keep whatever the base class loads.
        SetDefaultPropertyValues()

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Instantiates a new instance of the Lock Box Holding Detail object based on the 
    ''' values contained in the DataRow that is passed in.
    ''' </summary>
    ''' <param name="Container">The IBusinessObjectCollection that is to contain this object.</param>
    ''' <param name="Row">The datarow that contains the values that are to be 
    ''' pulled into this object.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

        MyBase.New(Container, Row)

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Instantiates a new instance of the Lock Box Holding detail obect.
    ''' </summary>
    ''' <param name="Schema">The Schema detailing the 
    ''' properties of this object.</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

#End Region


#Region " Base Class Method Overrides "


#Region " Property Overrides "


#Region " ActualAmount "


    Public Overrides Property ActualAmount() As Decimal
        Get
            Return MyBase.ActualAmount
        End Get
        Set(ByVal Value As Decimal)
            ' The value is rounded with Math.Round's default banker's rounding, formatted with
            ' grouping and parsed back by CDec. For example, 10.456 becomes 10.46.
            MyBase.ActualAmount = CDec(Format(Math.Round(Value, 2), "#,###0.00"))
            ' A positive rate converts the amount to the base currency, and a zero or negative
            ' rate copies it unchanged. With 10.46 and Xrate 1.5, BaseAmount is 15.69.
            If Me.Xrate > 0 Then
                Me.BaseAmount = CDec(Format(Math.Round(Me.ActualAmount * Xrate, 2), "#,###0.00"))
            Else
                Me.BaseAmount = CDec(Format(Math.Round(Me.ActualAmount * 1, 2), "#,###0.00"))
            End If
        End Set
    End Property


#End Region

#Region " ReceiptTypeCode "

    Public Overrides Property ReceiptTypeCode() As ICode
        Get
            Return MyBase.ReceiptTypeCode
        End Get
        Set(ByVal Value As ICode)
            ' The currency is cleared before validation, so a rejected receipt type still leaves
            ' the row with an empty currency code.
            Me.CurrencyCode.Code = ""
            ' A null, empty or unlisted code raises the invalid-options issue and leaves the
            ' stored receipt type unchanged. Building ReceiptTypeCodeList here may run its
            ' database query on first use.
            If Value.Code Is Nothing OrElse _
                        (Not Value.Code Is Nothing AndAlso (String.IsNullOrEmpty(Value.Code) OrElse Not ReceiptTypeCodeList.Contains(Value.Code))) Then
                InvalidOptionsInReceiptTypeCode.Assert(True, Me)
            Else
                InvalidOptionsInReceiptTypeCode.Assert(False, Me)
                MyBase.ReceiptTypeCode = Value
                If Value.Code.Length > 0 Then
                    Dim strCurrencycode As String = String.Empty
                    Dim ioARBatchDetails As IARBatchDetails = Nothing

                    ioARBatchDetails = Me.CurrentBatchDetails


                    ' Walks the batch details with the same receipt type and remembers the last
                    ' currency seen. It stops early only when a detail's currency equals the
                    ' organization's currency, so the organization currency wins whenever the
                    ' batch offers it.
                    If Not ioARBatchDetails Is Nothing Then
                        For Each ioARBatchDetail As IARBatchDetail In ioARBatchDetails
                            If ioARBatchDetail.ReceiptTypeCodeString = Me.ReceiptTypeCodeString Then
                                strCurrencycode = ioARBatchDetail.CurrencyCodeString
                                If strCurrencycode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString Then
                                    ' This writes to the existing code object rather than through
                                    ' the CurrencyCode setter below, so that setter's exchange
                                    ' rate lookup is not run from here.
                                    Me.CurrencyCode.Code = strCurrencycode
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    ' Falls back to the last matching batch currency, or to empty when no batch
                    ' detail used this receipt type.
                    If Me.CurrencyCodeString.Length = 0 Then
                        Me.CurrencyCode.Code = strCurrencycode
                    End If
                    Me.ReadOnly("ReceiptReference") = False
                    ' The expiration date is editable only for credit card receipt types.
                    If (Not ReceiptTypeInfo Is Nothing) AndAlso ReceiptTypeInfo.CreditCardReceiptFlag Then
                        Me.ReadOnly("CCExpirationDate") = False
                    Else
                        Me.ReadOnly("CCExpirationDate") = True
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ReceiptTypeCodeList() As ICodeList
        Get
            ' Returns the cached list; the query below runs at most once per object.
            If Not _ReceiptTypeCodeList Is Nothing Then
                Return _ReceiptTypeCodeList
            End If
            _ReceiptTypeCodeList = New CodeList
            Dim oResult As SqlObjects.IQueryResult

            Dim oRequest As New SqlObjects.SelectRequest("oSelectRequest")

            oRequest.Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
            oRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("RECEIPT_TYPE_CODE", "Code")
            oRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR", "Description")
            oRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DESCR")
            oRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "RECEIPT_TYPE_CODE")
            oRequest.Distinct = True

            ' Restricts the list to active receipt types of the current organization and
            ' organization unit. Results are distinct and sorted by description, then by code.
            oRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId))
            oRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId))
            oRequest.Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y"))

            oResult = Global.App.Execute(oRequest)

            If oResult.Success Then
                ' The list is filled only when the query succeeds and the first row has a
                ' non-empty code; otherwise an empty list is returned and cached.
                If oResult.DataSet.Tables(0).Rows.Count > 0 Then
                    If oResult.DataSet.Tables(0).Rows(0).Item(0).ToString.Length > 0 Then
                        For Each row As DataRow In oResult.DataSet.Tables(0).Rows
                            Me._ReceiptTypeCodeList.Add(row.Item(0).ToString, row.Item(1).ToString)
                        Next
                    End If
                End If
            End If
            Return _ReceiptTypeCodeList

        End Get
    End Property


#End Region

#Region " CurrencyCode "

    Public Overrides Property CurrencyCode() As ICode
        Get
            Return MyBase.CurrencyCode
        End Get
        Set(ByVal Value As ICode)
            ' The code is stored first; the rate lookup below depends on the receipt type already
            ' set on the row.
            MyBase.CurrencyCode = Value
            If Not Value Is Nothing Then
                Dim batchDetails As IARBatchDetails

                batchDetails = Me.CurrentBatchDetails
                ' With no batch for this row the previous Xrate is kept, because the reset below
                ' is never reached.
                If batchDetails Is Nothing Then Exit Property


                ' Resetting through the Xrate setter immediately recomputes BaseAmount as
                ' ActualAmount. It is recomputed again if a matching batch detail supplies a rate.
                Me.Xrate = 0 'Since the Xrate may change based on the ReceiptType and Currency so reset the Xrate to zero on currency change

                For Each ioARBatchDetail As IARBatchDetail In batchDetails
                    ' A batch detail must match both the receipt type and the new currency. Only
                    ' the first match supplies Xrate and XrateDate.
                    If ioARBatchDetail.ReceiptTypeCodeString = Me.ReceiptTypeCodeString AndAlso ioARBatchDetail.CurrencyCodeString = Value.Code Then
                        Me.Xrate = ioARBatchDetail.Xrate
                        Me.XrateDate = ioARBatchDetail.XrateDate
                        Exit For
                    End If
                Next
            End If


        End Set
    End Property
#End Region

#Region "Xrate"
    Public Overrides Property Xrate() As Decimal
        Get
            Return MyBase.Xrate
        End Get
        Set(ByVal Value As Decimal)
            ' Every rate change recomputes BaseAmount by the same rule as the ActualAmount setter.
            MyBase.Xrate = Value

            If Value > 0 Then
                Me.BaseAmount = CDec(Format(Math.Round(Me.ActualAmount * Xrate, 2), "#,###0.00"))
            Else
                Me.BaseAmount = CDec(Format(Math.Round(Me.ActualAmount * 1, 2), "#,###0.00"))
            End If
        End Set
    End Property
#End Region

#Region " OrderNumber "

    Public Overrides Property OrderNumber() As String
        Get
            Return MyBase.OrderNumber
        End Get
        Set(ByVal Value As String)

            MyBase.OrderNumber = Value
            ' Copies the new order number to the first receipt distribution with the same key
            ' fields (organization, unit, file, batch and bank sequence).
            If Value.Length > 0 Then
                For Each oLckBoxReceiptDist As ILockBoxReceiptDist In ReceiptDists
                    If AreKeysEqual(oLckBoxReceiptDist) Then
                        oLckBoxReceiptDist.OrderNumber = Me.OrderNumber
                        Exit For
                    End If
                Next
            End If

            ' Writing to the StatusCode object directly marks the row as edited without running
            ' the StatusCode setter, so PostDate and the read-only flags stay untouched.
            If Me.ObjectState = BusinessObjectState.Edited Then
                Me.StatusCode.Code = "E"
            End If
        End Set
    End Property

#End Region

#Region " OrderLineNumber "

    Public Overrides Property OrderLineNumber() As Integer
        Get
            Return MyBase.OrderLineNumber
        End Get
        Set(ByVal Value As Integer)

            MyBase.OrderLineNumber = Value

            ' A zero or negative line number leaves the distributions as they are.
            If Value > 0 Then
                If Me.ReceiptDists.Count > 0 Then
                    ' Iterates backwards so that removing an entry does not shift the positions
                    ' still to be visited.
                    For intCounter As Short = CShort(Me.ReceiptDists.Count - 1) To 0 Step -1
                        If Me.AreKeysEqual(Me.ReceiptDists(intCounter)) Then
                            ' Drops distributions for this row and order that point at a different
                            ' line, leaving only those for the new line.
                            If Utilities.StringsEqual(Me.ReceiptDists(intCounter).OrderNumber, Me.OrderNumber) AndAlso Me.ReceiptDists(intCounter).OrderLineNumber <> Me.OrderLineNumber Then
                                Me.ReceiptDists.Remove(Me.ReceiptDists(intCounter))
                            End If
                        End If
                    Next
                End If

                ' Adds a distribution for the current order and line when none exists yet.
                If IsLckReceiptDistRecCreated() = False Then
                    CreateReceiptDist()
                End If
            End If
        End Set
    End Property

#End Region

#Region " MasterCustomerId "

    Public Overrides Property MasterCustomerId() As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(ByVal Value As String)


            MyBase.MasterCustomerId = Value
            If Me.ObjectState = BusinessObjectState.Edited Then
                Me.StatusCode.Code = "E"
            End If


        End Set
    End Property

#End Region

#Region " ReceiptReference "

    Public Overrides Property ReceiptReference() As String
        Get
            Return MyBase.ReceiptReference
        End Get
        Set(ByVal Value As String)


            MyBase.ReceiptReference = Value
            If Me.ObjectState = BusinessObjectState.Edited Then
                Me.StatusCode.Code = "E"
            End If
            ' After the raw value is stored, a reference that passes the credit card check is
            ' rewritten into its padded form. Non-card receipt types also pass, and
            ' CorrectCCDigitsEntered returns their value unchanged because no lengths are
            ' configured.
            If IsCreditCardNumberValid() Then
                MyBase.ReceiptReference = CorrectCCDigitsEntered(Value)
            End If
        End Set
    End Property

#End Region

#Region " CCExpirationDate "

    Public Overrides Property CCExpirationDate() As Date
        Get
            Return MyBase.CCExpirationDate
        End Get
        Set(ByVal Value As Date)


            MyBase.CCExpirationDate = Value
            If Me.ObjectState = BusinessObjectState.Edited Then
                Me.StatusCode.Code = "E"
            End If


        End Set
    End Property

#End Region

#Region " StatusCode "

    Public Overrides Property StatusCode() As ICode
        Get
            Return MyBase.StatusCode
        End Get
        Set(ByVal Value As ICode)
            MyBase.StatusCode = Value
            ' PostDate is unlocked first so it can be assigned; SetReadOnlyProperties then decides
            ' its final state.
            Me.ReadOnly("PostDate") = False
            ' The post date is stamped with the server date only on a transition into "P" from a
            ' different original status, so posting the row again keeps the first date.
            If Utilities.StringsEqual(Value.Code, "P") AndAlso Not Utilities.StringsEqual(Me.GetOriginalPropertyValue("StatusCode"), "P") Then
                Me.PostDate = Global.App.ServerDateTime.Date
            End If
            ' This runs on every status change, including the default "E" set during construction,
            ' so the container must already be a LockBoxHoldingDetails.
            Me.SetReadOnlyProperties()


        End Set
    End Property

#End Region

#End Region

#End Region

#Region " Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SetDefaultPropertyValues
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SetDefaultPropertyValues()
        Dim LckHolderMasterInfoVw As ILockBoxHoldingMasterInfoView = Nothing
        Dim LckHolderMasterInfoVwList As ILockBoxHoldingMasterInfoViewList = Nothing

        If Not Me.Container.ParentObject Is Nothing _
            AndAlso TypeOf (Me.Container.ParentObject) Is ILockBoxHoldingMasterInfoView Then
            LckHolderMasterInfoVw = Me.Container.ParentObject
        Else
            LckHolderMasterInfoVw = LckHolderMasterInfo
        End If

        ' New rows start in status "E" through the StatusCode setter, which also applies the
        ' read-only flags.
        Me.StatusCode = StatusCode.List("E").ToCodeObject()
        ' Takes the next sequence within the container for this row's file and batch. With
        ' siblings at 1, 2 and 5 the row gets 6, and an empty container gives 1.
        Me.BankSeq = MaxBankSeq() + 1

    End Sub

    Private Sub SetReadOnlyProperties()
        ' List change notifications are suspended while many flags change and are then restored to
        ' their previous value, not forced back on.
        Dim oRaiseListChangedEventsValue As Boolean = CType(Me.Container, LockBoxHoldingDetails).RaiseListChangedEvents
        CType(Me.Container, LockBoxHoldingDetails).RaiseListChangedEvents = False
        ' A posted row locks every editable field and the receipt amount of each of its
        ' distributions.
        If Utilities.StringsEqual(Me.StatusCodeString, "P") Then
            Me.ReadOnly("MasterCustomerId") = True
            Me.ReadOnly("SubCustomerId") = True
            Me.ReadOnly("OrderNumber") = True
            Me.ReadOnly("OrderLineNumber") = True
            Me.ReadOnly("InvoiceNumber") = True
            Me.ReadOnly("PostDate") = True
            Me.ReadOnly("BaseAmount") = True
            Me.ReadOnly("ActualAmount") = True
            Me.ReadOnly("Xrate") = True
            Me.ReadOnly("XrateDate") = True
            Me.ReadOnly("ReceiptTypeCode") = True
            Me.ReadOnly("CurrencyCode") = True
            Me.ReadOnly("ReceiptReference") = True
            Me.ReadOnly("CCExpirationDate") = True
            Me.ReadOnly("ErrorMessage") = True
            For Each oLckBoxReceiptDist As ILockBoxReceiptDist In ReceiptDists
                oLckBoxReceiptDist.ReadOnly("ReceiptAmount") = True
            Next
        Else
            Me.ReadOnly("MasterCustomerId") = False
            Me.ReadOnly("SubCustomerId") = False
            Me.ReadOnly("OrderNumber") = False
            Me.ReadOnly("OrderLineNumber") = False
            Me.ReadOnly("InvoiceNumber") = False
            Me.ReadOnly("PostDate") = False
            Me.ReadOnly("BaseAmount") = False
            Me.ReadOnly("ActualAmount") = False
            Me.ReadOnly("Xrate") = False
            Me.ReadOnly("XrateDate") = False
            Me.ReadOnly("ReceiptTypeCode") = False
            Me.ReadOnly("CurrencyCode") = False
            Me.ReadOnly("ErrorMessage") = False
            Me.ReadOnly("ReceiptReference") = False
            ' Outside the posted state the expiration date follows the same credit card rule as
            ' the ReceiptTypeCode setter.
            If (Not ReceiptTypeInfo Is Nothing) AndAlso ReceiptTypeInfo.CreditCardReceiptFlag Then
                Me.ReadOnly("CCExpirationDate") = False
            Else
                Me.ReadOnly("CCExpirationDate") = True
            End If

        End If

        CType(Me.Container, LockBoxHoldingDetails).RaiseListChangedEvents = oRaiseListChangedEventsValue
    End Sub

    Private ReadOnly Property CurrentBatchDetails() As IARBatchDetails
        Get
            Dim oARBatch As IARBatch = Nothing

            ' Reuses the cached batch while it still matches this row's Batch, which avoids
            ' reloading it on every receipt type or currency change.
            If Not Me._CurrentBatch Is Nothing AndAlso Utilities.StringsEqual(Me._CurrentBatch.Batch, Me.Batch, True) Then
                oARBatch = Me._CurrentBatch
            Else
                ' Otherwise loads ARBatches filtered by this row's Batch and caches the first
                ' result. It returns Nothing when no batch exists, and callers then skip their
                ' lookups.
                Dim oARBatches As IARBatches = CType(MyBase.GetCollection(NamespaceEnum.AccountingInfo, "ARBatches"), IARBatches)
                With oARBatches
                    .Filter.Add("Batch", Me.Batch)
                    .Fill()
                End With

                If oARBatches.Count > 0 Then
                    Me._CurrentBatch = oARBatches.Item(0)
                    oARBatch = Me._CurrentBatch
                End If
            End If

            If oARBatch Is Nothing Then
                Return Nothing
            End If

            Me._CurrentBatchDetails = oARBatch.Details
            Return oARBatch.Details

        End Get
    End Property

    Private Function IsCreditCardNumberValid() As Boolean
        Dim IsCCNumberValid As Boolean = True

        ' Empty references and non-card receipt types count as valid without further checks.
        If Not ReceiptReference.Length = 0 AndAlso Not ReceiptTypeInfo Is Nothing AndAlso ReceiptTypeInfo.CreditCardReceiptFlag Then
            IsCCNumberValid = ValidatePresettledCCNo()
        End If


        ' The invalid card number issue is raised or cleared to match the result.
        InvalidCreditCardNumberIssue.Assert(Not IsCCNumberValid, Me)

        Return IsCCNumberValid
    End Function

    ''' <summary>
    ''' Expands the receipt type's comma-separated length setting into a list of allowed lengths;
    ''' "3,7,12-18" gives 3, 7 and 12 through 18. It returns Nothing when there is no receipt type
    ''' info.
    ''' </summary>
    Private Function GetCCLength() As ArrayList
        Dim strings() As String
        Dim ccLength As ArrayList = Nothing

        If Not ReceiptTypeInfo Is Nothing Then
            ccLength = New ArrayList()
            strings = ReceiptTypeInfo.CCLength.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)

            For j As Integer = 0 To strings.Length - 1

                Dim value As String = strings(j)
                Dim dashIndex As Integer = value.IndexOf("-")


                ' An entry without a dash is one length; an entry with a dash is an inclusive
                ' range, split at its first dash.
                If dashIndex = -1 Then
                    'If only 1 value is entered then store the value
                    ccLength.Add(CInt(strings(j)))
                Else
                    '(-) is present, store values between the dash
                    Dim higherValue As Integer = CInt(value.Substring(dashIndex + 1, value.Length - dashIndex - 1))
                    Dim lowerValue As Integer = CInt(value.Substring(0, dashIndex))

                    For i As Integer = lowerValue To higherValue
                        ccLength.Add(i)
                    Next
                End If

            Next

        End If

        Return ccLength

    End Function


    ''' <summary>
    ''' Pads a masked card number to the longest allowed length. It returns the input unchanged when
    ''' there is no receipt type info, when no lengths are configured, or when the length is already
    ''' allowed.
    ''' </summary>
    Private Function CorrectCCDigitsEntered(ByVal CCNumber As String) As String
        Dim correctCC As String = String.Empty
        Dim ccLength As ArrayList = GetCCLength()
        Dim Value As Integer
        Dim highestCC As Integer = 0
        If Me.ReceiptTypeInfo Is Nothing Then
            Return CCNumber
        End If
        If String.IsNullOrEmpty(Me.ReceiptTypeInfo.CCLength) Then
            correctCC = CCNumber
        End If
        ' Finds the longest allowed length, which is used as the padding target below.
        For Each Item As String In ccLength
            Value = CInt(Item)
            If highestCC < Value Then
                highestCC = Value
            End If
        Next

        ' Applies only to a single asterisk that is not the last character. The asterisk is
        ' removed and the remaining tail is left-padded with asterisks so that the prefix plus
        ' tail reaches the longest length. With lengths 12-16, "4444*1234" becomes
        ' "4444********1234".
        If ccLength.Contains(CCNumber.Length) Then
            'Both CCLength[3,7, 12-18] field has single/multiple values and if the number of digits contain[7, 15 ..] is equal to user entered[4444444 6666666 8573 / 4444444******8573]
            'then don't Truncate / Don't Add additional astericks characters to the ending of string*******
            correctCC = CCNumber

        ElseIf ccLength.Count > 0 AndAlso CCNumber.Contains("*") AndAlso CCNumber.IndexOf("*") = CCNumber.LastIndexOf("*") AndAlso CCNumber.LastIndexOf("*") <> CCNumber.Length - 1 Then
            'If CCLength[12-16, 7, 3] field has single/multiple values and if the number of digits are less[14, 6 ..] than to user entered[4444444 6666625378 / 4444444******625378]
            'then Add additional astericks characters and add the last digits with single astericks character in between*******
            'Check Function IsCreditCardNumberValid() for more information
            correctCC = CCNumber.Substring(0, CCNumber.IndexOf("*")) & CCNumber.Substring(CCNumber.IndexOf("*") + 1, CCNumber.Length - CCNumber.Substring(0, CCNumber.IndexOf("*")).Length - 1).PadLeft(highestCC - CCNumber.Substring(0, CCNumber.IndexOf("*")).Length, "*")
        ElseIf ccLength.Count > 0 AndAlso CCNumber.Contains("*") AndAlso CCNumber.IndexOf("*") = CCNumber.LastIndexOf("*") AndAlso CCNumber.IndexOf("*") = 0 Then
            'If CCLength[12-16, 7, 3] field has multiple values and if the number of digits are less[14, 6 ..] than to user entered [***********6666666]
            'then Add additional astericks characters to the end most*******
            'Check Function IsCreditCardNumberValid() for more information
            correctCC = CCNumber.PadLeft(highestCC, "*")
        Else
            ' Covers references with several asterisks, a trailing asterisk, no asterisk, or no
            ' configured lengths.
            correctCC = CCNumber
        End If

        Return correctCC
    End Function

    ''' <summary>
    ''' Returns the shared instance kept in _CreditCardInterface, creating it on first access.
    ''' </summary>
    Private ReadOnly Property CreditCardInterface() As CCProcessingInterface
        Get
            If _CreditCardInterface Is Nothing Then
                _CreditCardInterface = New CCProcessingInterface()
            End If
            Return CType(_CreditCardInterface, CCProcessingInterface)
        End Get

    End Property

#End Region

#Region " Public Methods "

    Public Overrides Sub OnFillComplete()

        MyBase.OnFillComplete()

        ' Rows loaded from data get the same read-only flags as rows whose status is set in code.
        Me.SetReadOnlyProperties()
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets maximum Bank Sequence Number based on the Holding Header fields
    ''' Org ID FIELD Batch, File Id, Org, Org Unit should be passed for LckBoxHoldingMaster
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' -----------------------------------------------------------------------------
    Public Overrides Function MaxBankSeq() As Integer

        Dim intMaxBankSeq As Integer = 0
        ' Scans every sibling in the container with the same FileId and Batch and returns the
        ' highest BankSeq, or 0 when there is none.
        For Each LckHldDtls As ILockBoxHoldingDetail In Me.Container
            If Me.FileId = LckHldDtls.FileId AndAlso _
                Utilities.StringsEqual(Me.Batch, LckHldDtls.Batch, True) Then
                If intMaxBankSeq < LckHldDtls.BankSeq Then
                    intMaxBankSeq = LckHldDtls.BankSeq
                End If
            End If
        Next

        Return intMaxBankSeq

    End Function

    Public Overrides Function CreateReceiptDist() As Boolean
        Dim blnCreateReceiptDist As Boolean
        Dim oILockBoxReceiptDist As ILockBoxReceiptDist = Nothing
        ' The new distribution copies the row's key fields, order, line, amount and receipt
        ' number, so AreKeysEqual and IsLckReceiptDistRecCreated will match it afterwards.
        oILockBoxReceiptDist = ReceiptDists.AddNew
        With oILockBoxReceiptDist
            .OrganizationId = OrganizationId
            .OrganizationUnitId = OrganizationUnitId
            .FileId = FileId
            .Batch = Batch
            .BankSeq = BankSeq

            .OrderNumber = OrderNumber
            .OrderLineNumber = OrderLineNumber
            .ReceiptAmount = ActualAmount
            .ReceiptNumber = ReceiptNumber
        End With

        ' The flag is never assigned, so callers always receive False.
        Return blnCreateReceiptDist
    End Function

    Public Overrides Function IsOrderNumberValid(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean

        ' The assert may add an issue to this object. Any issue present afterwards, including one
        ' raised elsewhere earlier, makes the result False. The order number issue is then removed
        ' again, so this check leaves no trace of its own.
        InvalidOrderNumberIssue.Assert(OrderNumber, OrderLineNumber, Me)

        If Me.ValidationIssues.Count > 0 Then
            Me.ValidationIssues.Remove(InvalidOrderNumberIssue.GetKey(Me))
            Return False
        End If

        Return True
    End Function

    Public Overrides Function IsInvoiceNumberValid(ByVal InvoiceNumber As String) As Boolean

        InvalidInvoiceNumberIssue.Assert(InvoiceNumber, Me)

        ' Same pattern as IsOrderNumberValid, applied to the invoice number issue.
        If Me.ValidationIssues.Count > 0 Then
            Me.ValidationIssues.Remove(InvalidInvoiceNumberIssue.GetKey(Me))
            Return False
        End If

        Return True
    End Function

    Private Overloads Function AreKeysEqual(ByVal oDetail As ILockBoxReceiptDist, ByVal OrgId As String, ByVal OrgUnitId As String, _
                                    ByVal FileId As Long, ByVal Batch As String, ByVal BankSeq As Long) As Boolean

        ' A distribution belongs to this row only when file, bank sequence, organization,
        ' organization unit and batch all match.
        If oDetail.FileId <> FileId OrElse oDetail.BankSeq <> BankSeq OrElse Not Utilities.StringsEqual(oDetail.OrganizationId, OrgId) _
            OrElse Not Utilities.StringsEqual(oDetail.OrganizationUnitId, OrgUnitId) OrElse Not Utilities.StringsEqual(oDetail.Batch, Batch, True) Then
            Return False
        End If

        Return True

    End Function
    Private Overloads Function AreKeysEqual(ByVal oDetail As ILockBoxReceiptDist) As Boolean

        Return AreKeysEqual(oDetail, OrganizationId, OrganizationUnitId, FileId, Batch, BankSeq)
    End Function

    ''' <summary>
    ''' True when a distribution with this row's keys already carries the current order number and
    ''' line number.
    ''' </summary>
    Public Overrides Function IsLckReceiptDistRecCreated() As Boolean
        Dim IsLckReceiptDistBlnCreated As Boolean = False
        For Each oLckReceiptDist As ILockBoxReceiptDist In ReceiptDists
            If AreKeysEqual(oLckReceiptDist) Then
                If Utilities.StringsEqual(oLckReceiptDist.OrderNumber, OrderNumber) AndAlso oLckReceiptDist.OrderLineNumber = OrderLineNumber Then
                    IsLckReceiptDistBlnCreated = True
                    Exit For
                End If
            End If

        Next

        Return IsLckReceiptDistBlnCreated

    End Function

    Public Overrides Function ValidatePresettledCCNo() As Boolean
        Dim ccLength As ArrayList = GetCCLength()
        Dim blnIsCCNoValid As Boolean
        Dim Value As Integer
        Dim highestCC As Integer
        Dim cnNumberReceiptReference As String
        Dim cnNumberReceiptReferenceWithoutAstericks As String

        ' Validation works on the shortened form returned by ExtractPartialCCNo, not on the full
        ' reference. It relies on the caller having checked that ReceiptTypeInfo exists.
        cnNumberReceiptReference = ExtractPartialCCNo()

        For Each Item As String In ccLength
            Value = CInt(Item)
            If Value > highestCC Then
                highestCC = Value

            End If
        Next

        cnNumberReceiptReferenceWithoutAstericks = cnNumberReceiptReference.Replace("*", String.Empty)

        ' This reduces to two tests: the extracted value has an allowed length, and it is not
        ' purely numeric according to Common.Functions.IsNumeric.
        blnIsCCNoValid = ccLength.Contains(cnNumberReceiptReference.Length) AndAlso (Not ccLength.Contains(cnNumberReceiptReference.Length) OrElse Not Common.Functions.IsNumeric(cnNumberReceiptReference))
        ' When the first test fails, the Else branch returns True. When it passes, the result is
        ' False if the value is no longer than the longest allowed length (or no lengths exist)
        ' and it either has several asterisks, a single asterisk in at most four characters (at
        ' most three if the asterisk is first or last), or no asterisk in under four characters.
        ' With lengths 5-6, "12**34" fails and "1234*5" passes.
        If blnIsCCNoValid AndAlso ((highestCC >= cnNumberReceiptReference.Length OrElse ccLength.Count = 0) AndAlso (cnNumberReceiptReference.LastIndexOf("*") <> cnNumberReceiptReference.IndexOf("*") OrElse cnNumberReceiptReference.IndexOf("*") = 0 OrElse cnNumberReceiptReference.IndexOf("*") = cnNumberReceiptReference.Length - 1 OrElse Not cnNumberReceiptReferenceWithoutAstericks.Length >= 4) AndAlso (cnNumberReceiptReference.LastIndexOf("*") <> cnNumberReceiptReference.IndexOf("*") OrElse (cnNumberReceiptReference.IndexOf("*") <> 0 AndAlso cnNumberReceiptReference.IndexOf("*") <> cnNumberReceiptReference.Length - 1 OrElse cnNumberReceiptReference.Length < 4))) Then
            blnIsCCNoValid = False
        Else
            blnIsCCNoValid = True
        End If

        Return blnIsCCNoValid

    End Function


    ''' <summary>
    ''' Shortens the reference for validation, depending on where its asterisks sit. It assumes
    ''' ReceiptTypeInfo is set.
    ''' </summary>
    Public Overrides Function ExtractPartialCCNo() As String
        Dim ccLengths As ArrayList = GetCCLength()
        Dim partialCCNumber As String = String.Empty
        Dim highestCC As Integer = 0
        Dim tempCCNo As String = ReceiptReference

        ' With no lengths configured the whole reference is the default result. An all-asterisk
        ' reference keeps this value, or an empty string when lengths exist.
        If String.IsNullOrEmpty(Me.ReceiptTypeInfo.CCLength) Then
            partialCCNumber = tempCCNo
        End If

        For Each Value As Integer In ccLengths
            If highestCC < Value Then
                highestCC = Value
            End If
        Next


        'If the number of digits are less then proceed to extract the last four digit values eg: 4444444******6666[highestCC - highest ccLength 14 and CCNumber 4444444******6666 contains 14 characters] and return 444444*626378
        If ReceiptReference.IndexOf("*") > 0 AndAlso ReceiptReference.LastIndexOf("*") <> _
         ReceiptReference.IndexOf("*") AndAlso ReceiptReference.LastIndexOf("*") < ReceiptReference.Length - 1 AndAlso ReceiptReference.Length = highestCC Then
            ' For a full-length reference with several asterisks that neither starts nor ends with
            ' one, keeps the first six characters and the last four joined by one asterisk. With a
            ' longest length of 14, "444444****1234" gives "444444*1234".
            partialCCNumber = ReceiptReference.Substring(0, 6).TrimEnd(New Char() {"*"}) & "*" & ReceiptReference.Substring(ReceiptReference.Length - 4).TrimStart(New Char() {"*"})


        ElseIf ReceiptReference.IndexOf("*") = 0 Then
            'If the number of digits are less then proceed to extract the last non-empty digit eg: [6666666] and return 6666666 
            For intCCCounter As Integer = 0 To ReceiptReference.Length - 1
                ' For a reference starting with asterisks, returns everything from the first
                ' non-asterisk character, so "****5678" gives "5678".
                If Not Utilities.StringsEqual(ReceiptReference.Chars(intCCCounter), "*") Then
                    partialCCNumber = ReceiptReference.Substring(intCCCounter)
                    Exit For
                End If
            Next


        Else
            ' Any other layout is validated as entered.
            partialCCNumber = ReceiptReference
        End If
        Return partialCCNumber
    End Function

#End Region

End Class

End Namespace
