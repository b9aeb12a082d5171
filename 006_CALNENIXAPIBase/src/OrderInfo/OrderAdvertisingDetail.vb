' Extends the generated advertising detail of an order line with the rules for advertising orders:
' defaults drawn from the parent order line, its product, media, contract and ship customer, plus
' field locking and value propagation. SetDefaults picks master or surcharge defaults and then
' locks fields, and every rule reads the owning IOrderDetail that ParentDetailObject resolves and
' caches. On a master line, property setters copy each new value to the other related lines that
' share its insertion order number, through UpdateChangesToRelatedLines. IsParentUpdate is raised
' around such pushes so that the guarded setters on the receiving line accept them. Choosing an
' advertisement pulls in its text, received dates and first and last used dates, and GetCommands
' appends a stored-procedure call that writes those dates back when any of them changed.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.AdvertisingInfo


Namespace OrderInfo

    ''' <summary>
    ''' Order-line advertising detail whose overridden setters enforce the master and surcharge
    ''' rules and keep related lines in step. It keeps the base class's serialization constructor so
    ''' the object can still be serialized.
    ''' </summary>
    <Serializable()> _
    Public Class OrderAdvertisingDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderAdvertisingDetail


#Region " Interface Extensions "

        ''' <summary>
        ''' Cached owning order detail, filled lazily by ParentDetailObject. Once it is set, that
        ''' property returns it without resolving it again.
        ''' </summary>
        Private oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        ''' <summary>
        ''' Record whether SetDefaults ran the read-only and required-field setups. Validate checks
        ''' the required-field flag so that setup still runs on objects whose SetDefaults did not
        ''' reach it.
        ''' </summary>
        Private boolSetConditionalReadOnlyFields As Boolean = False
        Private boolSetConditionalRequiredFields As Boolean = False
        ''' <summary>
        ''' Subscription issue last found by the IssueSeq setter. The IssueDate setter reuses it for
        ''' due dates and the fulfill date, and looks one up by the current IssueSeq only while this
        ''' is Nothing.
        ''' </summary>
        Private oSubscriptionIssue As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue = Nothing
        ''' <summary>
        ''' First-used date computed by SetAdvertisementIDRelatedFields when the chosen
        ''' advertisement has none. MinValue means not computed; any other value makes
        ''' HasAdvOrderDatesChanged report a change and is written by the date update command.
        ''' </summary>
        Private ADVFirstUsedDate As Date = Date.MinValue
        ''' <summary>
        ''' Last-used date computed for the chosen advertisement. It stays MinValue when none of the
        ''' issue, cycle-begin or order dates is later than the advertisement's own last-used date.
        ''' </summary>
        Private ADVLastUsedDate As Date = Date.MinValue
        ''' <summary>
        ''' Agency pair last accepted by the AgencySubCustomerID setter, starting as an empty id and
        ''' 0. It is written back when a later assignment names an agency that is missing or not
        ''' ACTIVE.
        ''' </summary>
        Private prevAgencyMasterCustomer As String = ""
        Private prevAgencySubCustomer As Long = 0
        ''' <summary>
        ''' This property will be used when there is a need to manually set the Advertising Rate card year code. By doing so the component can skip the calls to compute pricing ADV 
        ''' </summary>
        ''' <value>True when Advertising Rate Card is set from the ADV Screen, else False</value>
        ''' <remarks></remarks>
        Private computePricing As Boolean = True


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Deserialization constructor that hands the stream state to the generated base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

            MyBase.New()
        End Sub

        ''' <summary>
        ''' The container-based constructors give the object a Container, whose ParentObject is what
        ''' SetDefaults checks and what ParentDetailObject tries first.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
                       ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

            MyBase.New(Schema)

        End Sub

#End Region


        ''' <summary>
        ''' Fills advertising defaults for a new line, and only when it belongs to an ADV order
        ''' detail. It copies the ad type and size from the product, branches on master versus
        ''' surcharge, and then applies the conditional read-only and required-field setups.
        ''' </summary>
        Public Overrides Sub SetDefaults()

            Try

                MyBase.SetDefaults()

                ' Every step below reads the parent order detail, so an orphan or non-order
                ' container keeps just the generated defaults.
                If Me.Container.ParentObject Is Nothing Then Exit Sub

                If Not (TypeOf Me.Container.ParentObject Is CALNENIX.API.OrderInfo.IOrderDetail) Then Exit Sub

                If Not ParentDetailObject.Subsystem = "ADV" Then Exit Sub

                ' The advertising product is optional here. Without it the ad type and size stay
                ' at the generated defaults.
                If Not ParentDetailObject.Product.AdvertisingProduct Is Nothing Then

                    ' AdSizeCode goes through the overridden setter. Because IsMasterProduct reads
                    ' the parent product's flag rather than this object's MasterProductFlag, a
                    ' master product's size percent and credits can already be filled at this
                    ' point.
                    Me.AdTypeCode = ParentDetailObject.Product.AdvertisingProduct.AdTypeCodeString
                    Me.AdSizeCode = ParentDetailObject.Product.AdvertisingProduct.AdSizeCodeString

                End If

                ' Copies the product's master flag onto the row. The branch below still decides
                ' through IsMasterProduct, which reads the parent product and IsParentUpdate.
                Me.MasterProductFlag = ParentDetailObject.Product.MasterProductFlag

                ' Master lines take their defaults from the product, media, contract and customer.
                ' Surcharge lines copy the advertising detail of their parent line.
                If Me.IsMasterProduct Then

                    Call Me.SetMasterDetailDefaults()

                Else

                    Call Me.SetSurchargeDetailDefaults()

                End If

                ' The locks are set after the defaults because their rules read AdvertisementId,
                ' the linked advertisement's received dates and the invoice rule that the defaults
                ' have just filled.
                boolSetConditionalReadOnlyFields = Me.SetConditionalReadOnlyFields
                boolSetConditionalRequiredFields = Me.SetConditionalRequiredFields

            Catch ex As ApplicationException

                ' Only ApplicationException is caught, and it is thrown again. Other exceptions
                ' propagate without passing through this handler.
                Throw ex

            Finally

            End Try

        End Sub

        ''' <summary>
        ''' Adds one extra request to the base save commands, a call that writes this line's
        ''' received and used dates onto the advertisement record. It is added after the base
        ''' requests and only when a linked Advertisement exists.
        ''' </summary>
        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet

            Dim objRequestSet As IRequestSet

            objRequestSet = MyBase.GetCommands()

            Dim oSimpleRequest As SimpleRequest = Nothing

            ' HasAdvOrderDatesChanged is evaluated first. The request is built only when one of
            ' the four received dates changed or a first or last used date was computed.
            If HasAdvOrderDatesChanged() AndAlso Not Advertisement Is Nothing Then

                oSimpleRequest = New SimpleRequest("Update Advertisement Dates", GetCommandForUpdateAdvertisementDates(), Nothing)

                If Not oSimpleRequest Is Nothing Then

                    objRequestSet.Add(oSimpleRequest)

                End If

            End If

            Return objRequestSet

        End Function

        ''' <summary>
        ''' Turns property-change notification off while the base finishes filling, so that values
        ''' loaded from storage do not run the notification path. It is turned back on afterwards.
        ''' </summary>
        Public Overrides Sub OnFillComplete()

            Me.DisableNotifyPropertyChange = True

            MyBase.OnFillComplete()

            Me.DisableNotifyPropertyChange = False

        End Sub

        ''' <summary>
        ''' Runs the required-field setup before the base validation when SetDefaults did not record
        ''' it. The result is not stored here, so on such objects the setup runs again on each
        ''' Validate.
        ''' </summary>
        Public Overrides Sub Validate()

            If Not boolSetConditionalRequiredFields Then
                SetConditionalRequiredFields()
            End If

            MyBase.Validate()

        End Sub

        ''' <summary>
        ''' Asks AdvertisingCommon whether an ADV_ADVERTISEMENT row exists, using a one-entry
        ''' primary-key table that holds this line's AdvertisementId.
        ''' </summary>
        Private Function IsAdvertisementExists() As Boolean

            Dim boolReturnValue As Boolean = False
            Dim htPrimaryKeys As New Hashtable

            htPrimaryKeys.Add("ADVERTISEMENT_ID", Me.AdvertisementId)

            boolReturnValue = CALNENIX.API.Base.AdvertisingInfo.AdvertisingCommon.IsRecordExist("ADV_ADVERTISEMENT", htPrimaryKeys, Nothing)

            Return boolReturnValue

        End Function

        ''' <summary>
        ''' Reports True when any of the four received dates changed since the last fill, or when
        ''' SetAdvertisementIDRelatedFields computed a first or last used date, whose non-MinValue
        ''' values count as changes.
        ''' </summary>
        Private Function HasAdvOrderDatesChanged() As Boolean

            Dim boolReturnValue As Boolean = False

            If Me.IsPropertyValueChanged("DigitalFileReceivedDate") OrElse _
                Me.IsPropertyValueChanged("ArtReceivedDate") OrElse _
                Me.IsPropertyValueChanged("CopyReceivedDate") OrElse _
                Me.IsPropertyValueChanged("CameraReadyReceivedDate") OrElse _
                Me.ADVFirstUsedDate <> Date.MinValue OrElse _
                Me.ADVLastUsedDate <> Date.MinValue Then
                boolReturnValue = True
            End If

            Return boolReturnValue

        End Function

        ''' <summary>
        ''' Builds a stored-procedure call whose arguments are, in order, the digital file, art,
        ''' copy and camera-ready received dates, the first and last used dates, and the
        ''' advertisement id. An empty date becomes the bare word NULL; any other date is written in
        ''' invariant format and quoted.
        ''' </summary>
        Private Function GetCommandForUpdateAdvertisementDates() As String

            Dim strNullString As String = "NULL"
            Dim strDelimiter As String = ","

            With New Text.StringBuilder

                ' Example: with only the art date set and AdvertisementId 42, the text is the
                ' procedure name followed by NULL, the quoted art date, NULL, NULL, NULL, NULL and
                ' 42, joined by commas. The argument order must match the procedure's parameter
                ' list.
                With .Append("Update_Adv_Advertisement_Dates ")

                    'Digital File Received Date
                    If Functions.IsNullDate(Me.DigitalFileReceivedDate) Then
                        .Append(strNullString)
                    Else
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(Me.DigitalFileReceivedDate)))
                    End If
                    .Append(strDelimiter)

                    'Art Received Date
                    If Functions.IsNullDate(Me.ArtReceivedDate) Then
                        .Append(strNullString)
                    Else
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(Me.ArtReceivedDate)))
                    End If
                    .Append(strDelimiter)

                    'Copy Received Date
                    If Functions.IsNullDate(Me.CopyReceivedDate) Then
                        .Append(strNullString)
                    Else
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(Me.CopyReceivedDate)))
                    End If
                    .Append(strDelimiter)

                    'Camera Ready Received Date
                    If Functions.IsNullDate(Me.CameraReadyReceivedDate) Then
                        .Append(strNullString)
                    Else
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(Me.CameraReadyReceivedDate)))
                    End If
                    .Append(strDelimiter)

                    If Functions.IsNullDate(Me.ADVFirstUsedDate) Then
                        .Append(strNullString)
                    Else
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(Me.ADVFirstUsedDate)))
                    End If
                    .Append(strDelimiter)


                    If Functions.IsNullDate(Me.ADVLastUsedDate) Then
                        .Append(strNullString)
                    Else
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(Me.ADVLastUsedDate)))
                    End If
                    .Append(strDelimiter)

                    ' The id is appended unquoted as the last argument and keys the row to update.
                    .Append(Me.AdvertisementId)

                End With

                Return .ToString

            End With

        End Function

        ''' <summary>
        ''' Copies one named property from this master line to every other line of the same order
        ''' listed by GetRelatedLineNos that shares this line's InsertionOrderNumber. On each
        ''' target, IsParentUpdate is raised and the property's read-only lock is lifted for the
        ''' assignment, then both are put back.
        ''' </summary>
        Private Sub UpdateChangesToRelatedLines(ByVal strPropertyName As String)

            ' Only master lines push values. Because IsMasterProduct is also True while
            ' IsParentUpdate is set, a line that is itself receiving a push runs this loop too.
            If Me.IsMasterProduct Then

                Dim strLineNos As String = Me.ParentDetailObject.OrderMaster.GetRelatedLineNos(Me.ParentDetailObject.OrderLineNumber)

                Dim arrLineNos() As String = strLineNos.Split(","c)
                Dim i As Integer
                Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
                Dim boolCurrentValue As Boolean

                For i = 0 To arrLineNos.Length - 1

                    'if line is not the current line
                    If Not Me.ParentDetailObject.OrderLineNumber = Integer.Parse(arrLineNos(i)) Then

                        ' The target is looked up by OrderLineNumber in the order master's Details
                        ' collection. Lines missing from that collection, or lacking an
                        ' advertising detail, are skipped.
                        oOrderDetail = CType(Me.ParentDetailObject.OrderMaster.Details.FindObject("OrderLineNumber", Integer.Parse(arrLineNos(i))), CALNENIX.API.OrderInfo.IOrderDetail)

                        ' Sharing the insertion order number is what groups lines together. A
                        ' surcharge line gets it from its parent line in
                        ' SetSurchargeDetailDefaults.
                        If Not oOrderDetail Is Nothing AndAlso Not oOrderDetail.OrderAdvertisingDetail Is Nothing AndAlso _
                            Utilities.StringsEqual(Me.InsertionOrderNumber, oOrderDetail.OrderAdvertisingDetail.InsertionOrderNumber) Then

                            With oOrderDetail.OrderAdvertisingDetail

                                ' With IsParentUpdate set, the target's master-only and
                                ' received-date guards pass, so its overridden setter accepts the
                                ' value and runs its own side effects.
                                .IsParentUpdate = True
                                ' The target's current lock is saved so it can be restored after
                                ' the copy. A locked field can then still be pushed without being
                                ' left editable.
                                boolCurrentValue = .ReadOnly(strPropertyName)
                                .ReadOnly(strPropertyName) = False

                                ' Property names are compared in upper case. A name not listed
                                ' here changes nothing, although the lock is still lifted and
                                ' restored.
                                Select Case strPropertyName.ToUpper

                                    Case "HOUSEADFLAG"

                                        .HouseAdFlag = Me.HouseAdFlag

                                    Case "PSAADFLAG"

                                        .PsaAdFlag = Me.PsaAdFlag

                                    Case "ISSUESEQ"

                                        .IssueSeq = Me.IssueSeq

                                    Case "SUPPLEMENTSEQ"
                                        .SupplementSeq = Me.SupplementSeq

                                    Case "ISSUEDESCRIPTION"

                                        .IssueDescription = Me.IssueDescription

                                    Case "ISSUEDATE"

                                        .IssueDate = Me.IssueDate

                                    Case "ADDATE"

                                        .AdDate = Me.AdDate

                                    Case "AVAILABLETOINVOICEDATE"

                                        .AvailableToInvoiceDate = Me.AvailableToInvoiceDate

                                    Case "ADVERTISEMENTID"

                                        .AdvertisementId = Me.AdvertisementId

                                    Case "ADVERTISEMENTSTATUSCODE"

                                        .AdvertisementStatusCode = Me.AdvertisementStatusCode

                                    Case "SIGNATUREDATE"

                                        .SignatureDate = Me.SignatureDate

                                    Case "ARTRECEIVEDDATE"

                                        .ArtReceivedDate = Me.ArtReceivedDate

                                    Case "COPYRECEIVEDDATE"

                                        .CopyReceivedDate = Me.CopyReceivedDate

                                    Case "CAMERAREADYRECEIVEDDATE"

                                        .CameraReadyReceivedDate = Me.CameraReadyReceivedDate

                                    Case "DIGITALFILERECEIVEDDATE"

                                        .DigitalFileReceivedDate = Me.DigitalFileReceivedDate

                                    Case "PROOFSHEETSENTDATE"

                                        .ProofSheetSentDate = Me.ProofSheetSentDate

                                    Case "TEARSHEETSENTDATE"

                                        .TearSheetSentDate = Me.TearSheetSentDate

                                    Case "PAGEPOSITIONCODE"

                                        .PagePositionCode = Me.PagePositionCode

                                    Case "STARTPAGE"

                                        .StartPage = Me.StartPage

                                    Case "ENDPAGE"

                                        .EndPage = Me.EndPage

                                End Select

                                ' Restoring the lock and clearing IsParentUpdate hands control of
                                ' the target back to its own rules.
                                .ReadOnly(strPropertyName) = boolCurrentValue
                                .IsParentUpdate = False

                            End With

                        End If

                        oOrderDetail = Nothing

                    End If

                Next

            End If

        End Sub

        ''' <summary>
        ''' By operator precedence the test reads as parent present and its product's
        ''' MasterProductFlag set, or else IsParentUpdate. A surcharge line therefore counts as
        ''' master for as long as a parent push is in progress.
        ''' </summary>
        Private Function IsMasterProduct() As Boolean

            Dim boolReturnValue As Boolean = False

            If Not Me.ParentDetailObject Is Nothing AndAlso Me.ParentDetailObject.Product.MasterProductFlag OrElse Me.IsParentUpdate Then
                boolReturnValue = True
            Else
                boolReturnValue = False
            End If

            Return boolReturnValue

        End Function

        ''' <summary>
        ''' Surcharge lines get every advertising field read-only. IssueSeq and SupplementSeq are
        ''' editable only on master lines with ISSUE_BASED media. The web delivery method is
        ''' editable only for TERM_BASED internet media on any line. Fields that depend on the
        ''' parent's AdvertisingMedia stay read-only when it is not set. Returns True so SetDefaults
        ''' records that the setup ran.
        ''' </summary>
        Private Function SetConditionalReadOnlyFields() As Boolean

            MyBase.ReadOnly("HouseAdFlag") = Not Me.IsMasterProduct

            MyBase.ReadOnly("PsaAdFlag") = Not Me.IsMasterProduct

            MyBase.ReadOnly("IssueSeq") = Not (Me.IsMasterProduct AndAlso Me.ParentDetailObject.AdvertisingMedia IsNot Nothing AndAlso _
                                    Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "ISSUE_BASED"))

            MyBase.ReadOnly("SupplementSeq") = Not (Me.IsMasterProduct AndAlso Me.ParentDetailObject.AdvertisingMedia IsNot Nothing AndAlso _
                                               Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "ISSUE_BASED"))


            MyBase.ReadOnly("AdvertisementId") = Not Me.IsMasterProduct

            MyBase.ReadOnly("WebDeliveryMethodCode") = Not (Me.ParentDetailObject.AdvertisingMedia IsNot Nothing AndAlso Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "TERM_BASED") _
                                                        AndAlso Me.ParentDetailObject.AdvertisingMedia.InternetMediaFlag)

            MyBase.ReadOnly("AdvertisementStatusCode") = Not Me.IsMasterProduct
            MyBase.ReadOnly("SignatureDate") = Not Me.IsMasterProduct
            ' Each received date is editable only while CanUpdateReceivedDate allows it. A date
            ' already recorded on the linked advertisement stays locked on master lines too.
            MyBase.ReadOnly("ArtReceivedDate") = Not Me.CanUpdateReceivedDate("ArtReceivedDate")
            MyBase.ReadOnly("CopyReceivedDate") = Not Me.CanUpdateReceivedDate("CopyReceivedDate")
            MyBase.ReadOnly("CameraReadyReceivedDate") = Not Me.CanUpdateReceivedDate("CameraReadyReceivedDate")
            MyBase.ReadOnly("DigitalFileReceivedDate") = Not Me.CanUpdateReceivedDate("DigitalFileReceivedDate")
            MyBase.ReadOnly("ProofSheetSentDate") = Not Me.IsMasterProduct
            MyBase.ReadOnly("TearSheetSentDate") = Not Me.IsMasterProduct

            ' On master lines, the invoice date is editable only when this line's own invoice rule
            ' is CUSTOM. SetMasterDetailDefaults copies that rule from the advertising product.
            MyBase.ReadOnly("AvailableToInvoiceDate") = Not (Me.IsMasterProduct AndAlso _
                                                        Utilities.StringsEqual(MyBase.InvoiceRuleCodeString, "CUSTOM"))

            MyBase.ReadOnly("PageOrientationCode") = Not Me.IsMasterProduct
            MyBase.ReadOnly("PagePositionCode") = Not Me.IsMasterProduct
            MyBase.ReadOnly("StartPage") = Not Me.IsMasterProduct
            MyBase.ReadOnly("EndPage") = Not Me.IsMasterProduct

            Return True

        End Function

        ''' <summary>
        ''' Placeholder setup that adds no required fields and reports True. SetMasterDetailDefaults
        ''' and the IssueSeq setter set the requirements directly.
        ''' </summary>
        Private Function SetConditionalRequiredFields() As Boolean

            Return True

        End Function

        Private Function GetInsertionOrderNumber() As String

            Return ParentDetailObject.OrderNumber & ParentDetailObject.OrderLineNumber.ToString.PadLeft(3, "0"c)

        End Function

        ''' <summary>
        ''' Derives the ad date from the media type. STANDALONE_ADV uses the media's invoice date.
        ''' PRODUCT_BASED, MEETING_BASED and EXHIBITION_BASED use the linked product's available or
        ''' start date. Every other type, or a line with no linked product, yields MinValue.
        ''' </summary>
        Public Function GetAdDate(ByVal strMediaTypeCode As String) As Date

            Dim dtReturnValue As Date = Date.MinValue

            If Utilities.StringsEqual(strMediaTypeCode, "STANDALONE_ADV") Then

                dtReturnValue = ParentDetailObject.AdvertisingMedia.AvailableToInvoiceDate

            ElseIf Not Me.LinkedProductId <= 0 AndAlso Not Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo Is Nothing Then

                Select Case strMediaTypeCode

                    Case "PRODUCT_BASED"
                        dtReturnValue = Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo.AvailableDate

                    Case "MEETING_BASED"
                        dtReturnValue = Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo.MeetingProduct.StartDate

                    Case "EXHIBITION_BASED"
                        dtReturnValue = Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo.ExhibitionProduct.StartDate

                End Select

            End If

            Return dtReturnValue

        End Function

        ''' <summary>
        ''' Finds the linked subscription product's issue with the given IssueSeq. Callers treat a
        ''' Nothing result as an issue that is not defined.
        ''' </summary>
        Private Function GetSubscriptionIssue(ByVal IssueSeqId As Long) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
            Dim objSubscriptionIssue As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue = Nothing
            objSubscriptionIssue = CType(Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo.SubscriptionProduct.Issues.FindObject("IssueSeq", IssueSeqId), CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)

            Return objSubscriptionIssue

        End Function

        ''' <summary>
        ''' Raises or refreshes one InvalidSubscriptionIssue for this line, keyed by
        ''' InvalidSubscriptionIssue.GetKey. The flag marks either a restricted issue or an
        ''' undefined one, and the product name comes from the media's linked product.
        ''' </summary>
        Private Sub AddInvalidSubscriptionValidationIssue(ByVal boolIsRestricted As Boolean)

            Dim boolExists As Boolean
            Dim oInvalidSubscriptionIssue As InvalidSubscriptionIssue = Nothing
            Dim strKey As String = InvalidSubscriptionIssue.GetKey(Me)

            ' Reusing the existing entry keeps the user's earlier response on it, so repeated bad
            ' assignments do not pile up duplicate issues.
            If Me.ValidationIssues.Contains(strKey) Then
                'Locate the issue in the collection based on the unique key.
                oInvalidSubscriptionIssue = CType(Me.ValidationIssues.Item(strKey), InvalidSubscriptionIssue)
                boolExists = True
            Else
                'Otherwise, create the validation object.
                oInvalidSubscriptionIssue = New InvalidSubscriptionIssue(Me)
            End If

            oInvalidSubscriptionIssue.ProductName = Me.ParentDetailObject.AdvertisingMedia.LinkedProductShortName

            If boolIsRestricted Then
                oInvalidSubscriptionIssue.IssueSeqIsRestricted = True
            Else
                oInvalidSubscriptionIssue.IssueSeqNotDefined = True
            End If

            'Add the validation (if already in the collection, then this will do
            'nothing).
            Me.ValidationIssues.Add(CType(oInvalidSubscriptionIssue, CALNENIX.API.Core.Validation.IIssue))

            ' An issue the user has already responded to is dropped at once, so the same rejection
            ' is not raised again.
            If Me.ValidationIssues.Item(strKey).Responded Then
                'Remove the issue if the user responded to it.
                Me.ValidationIssues.Remove(strKey)
            End If

        End Sub

        ''' <summary>
        ''' Pulls the fields of a newly chosen advertisement onto this line. These are the URL and
        ''' text, the received dates, orientation, type, bleed instructions, description, section
        ''' and the house and PSA flags, and it also classifies the ad as NEW or USED.
        ''' </summary>
        Private Sub SetAdvertisementIDRelatedFields()

            Dim boolParentUpdate As Boolean = False

            If Advertisement Is Nothing Then Exit Sub

            ' The redirect URL and the advertisement text are filled only when blank, so values
            ' the user typed on the line are kept.
            If Me.RedirectUrl.Length = 0 Then
                Me.RedirectUrl = Me.Advertisement.AdvertisingUrl
            End If

            ' Without an AdvertisementText child, the plain AdvText is used when it is non-empty.
            ' With the child, its special instructions are copied in any case and its text only
            ' fills a blank line text.
            If Me.Advertisement.AdvertisementText Is Nothing Then

                If Me.Advertisement.AdvText.Length > 0 Then
                    Me.AdvertisementText = Me.Advertisement.AdvText
                End If

            Else

                Me.SpecialInstructions = Me.Advertisement.AdvertisementText.SpecialInstructions

                If Me.AdvertisementText.Length = 0 AndAlso Me.Advertisement.AdvertisementText.AdvertisementText.Length > 0 Then
                    Me.AdvertisementText = Me.Advertisement.AdvertisementText.AdvertisementText
                End If

            End If

            ' Received dates are copied only when the advertisement has them. They pass the setter
            ' guards because the AdvertisementId setter raises IsParentUpdate around this call.
            If Not Date.Compare(Me.Advertisement.ArtReceivedDate, Date.MinValue) = 0 Then
                Me.ArtReceivedDate = Me.Advertisement.ArtReceivedDate
            End If

            If Not Date.Compare(Me.Advertisement.CopyReceivedDate, Date.MinValue) = 0 Then
                Me.CopyReceivedDate = Me.Advertisement.CopyReceivedDate
            End If

            If Not Date.Compare(Me.Advertisement.DigitalFileReceivedDate, Date.MinValue) = 0 Then
                Me.DigitalFileReceivedDate = Me.Advertisement.DigitalFileReceivedDate
            End If

            If Not Date.Compare(Me.Advertisement.CameraReadyReceivedDate, Date.MinValue) = 0 Then
                Me.CameraReadyReceivedDate = Me.Advertisement.CameraReadyReceivedDate
            End If

            ' The code object is updated through the getter, so the master-only guard in the
            ' PageOrientationCode setter does not run here.
            Me.PageOrientationCode.Code = Me.Advertisement.PageOrientationCodeString

            ' always set the join field when given an advertisement id ( allowing for new ad types to be added after the ad was created)
            boolParentUpdate = Me.IsParentUpdate
            ' The AdvertisementTypeCode setter refuses changes once an AdvertisementId is set,
            ' unless IsParentUpdate is raised. The saved flag is then put back.
            Me.IsParentUpdate = True
            Me.AdvertisementTypeCode = Me.Advertisement.AdvertisementTypeCode
            Me.IsParentUpdate = boolParentUpdate

            'set fields from orders_advertisement

            Me.BleedInstructions = Me.Advertisement.BleedInstructions

            Me.AdvertisementDescription = Me.Advertisement.Description

            Me.SectionCode = Me.Advertisement.MediaSectionCode

            Me.HouseAdFlag = Me.Advertisement.HouseAdFlag

            Me.PsaAdFlag = Me.Advertisement.PsaAdFlag

            ' An advertisement with no first-used date is NEW and gets a computed first-used date.
            ' Any other is USED and keeps its own.
            If Date.Compare(Me.Advertisement.FirstUsedDate, Date.MinValue) = 0 Then
                Me.NewReuseCode.Code = "NEW"
                ADVFirstUsedDate = Me.GetFirstUsedDate
            Else
                Me.NewReuseCode.Code = "USED"
            End If
            ' The last-used date is recomputed on every pick and is MinValue when nothing is later
            ' than the advertisement's stored value.
            ADVLastUsedDate = Me.GetLastUsedDate

        End Sub

        ''' <summary>
        ''' Picks the first available of IssueDate, the parent's CycleBeginDate and the parent's
        ''' OrderDate. For example, with no issue date but a cycle begin date set, the cycle begin
        ''' date is returned.
        ''' </summary>
        Private Function GetFirstUsedDate() As Date

            If Date.Compare(Me.IssueDate, Date.MinValue) <> 0 Then
                Return IssueDate
            ElseIf Date.Compare(Me.ParentDetailObject.CycleBeginDate, Date.MinValue) <> 0 Then
                Return Me.ParentDetailObject.CycleBeginDate
            Else
                Return Me.ParentDetailObject.OrderDate
            End If

        End Function

        ''' <summary>
        ''' Returns the first of IssueDate, CycleBeginDate and OrderDate that is set and later than
        ''' the advertisement's LastUsedDate. If the issue date is earlier but the order date is
        ''' later, the order date wins; if none is later, the result is MinValue.
        ''' </summary>
        Private Function GetLastUsedDate() As Date

            If Date.Compare(Me.IssueDate, Date.MinValue) <> 0 AndAlso Date.Compare(Me.IssueDate, Me.Advertisement.LastUsedDate) > 0 Then
                Return IssueDate
            ElseIf Date.Compare(Me.ParentDetailObject.CycleBeginDate, Date.MinValue) <> 0 AndAlso Date.Compare(Me.ParentDetailObject.CycleBeginDate, Me.Advertisement.LastUsedDate) > 0 Then
                Return Me.ParentDetailObject.CycleBeginDate
            ElseIf Date.Compare(Me.ParentDetailObject.OrderDate, Me.Advertisement.LastUsedDate) > 0 Then
                Return Me.ParentDetailObject.OrderDate
            End If

            Return Date.MinValue

        End Function

        ''' <summary>
        ''' Decides whether a received date may be written. A parent push is always allowed.
        ''' Otherwise the line must be master, and either no advertisement is linked or the linked
        ''' advertisement lacks that date.
        ''' </summary>
        Private Function CanUpdateReceivedDate(ByVal strPropertyName As String) As Boolean

            Dim boolReturnValue As Boolean = False

            If Me.IsParentUpdate Then

                boolReturnValue = True

            Else

                Select Case strPropertyName.ToUpper

                    Case "ARTRECEIVEDDATE"
                        ' Example: on a master line with AdvertisementId 42 whose advertisement
                        ' already has an art received date, this returns False, so the field locks
                        ' and the setter ignores new values. A negative id also returns False, and
                        ' an unknown property name falls through to False.
                        If Me.IsMasterProduct AndAlso _
                            (Me.AdvertisementId = 0 OrElse (Me.AdvertisementId > 0 AndAlso Date.Compare(Me.Advertisement.ArtReceivedDate, Date.MinValue) = 0)) Then
                            boolReturnValue = True
                        End If

                    Case "COPYRECEIVEDDATE"
                        If Me.IsMasterProduct AndAlso _
                            (Me.AdvertisementId = 0 OrElse (Me.AdvertisementId > 0 AndAlso Date.Compare(Me.Advertisement.CopyReceivedDate, Date.MinValue) = 0)) Then
                            boolReturnValue = True
                        End If

                    Case "CAMERAREADYRECEIVEDDATE"
                        If Me.IsMasterProduct AndAlso _
                            (Me.AdvertisementId = 0 OrElse (Me.AdvertisementId > 0 AndAlso Date.Compare(Me.Advertisement.CameraReadyReceivedDate, Date.MinValue) = 0)) Then
                            boolReturnValue = True
                        End If

                    Case "DIGITALFILERECEIVEDDATE"
                        If Me.IsMasterProduct AndAlso _
                            (Me.AdvertisementId = 0 OrElse (Me.AdvertisementId > 0 AndAlso Date.Compare(Me.Advertisement.DigitalFileReceivedDate, Date.MinValue) = 0)) Then
                            boolReturnValue = True
                        End If

                End Select

            End If

            Return boolReturnValue

        End Function

        ''' <summary>
        ''' Fills a master line from its product, the order's advertising contract, the media, the
        ''' rate code item and the ship customer. Each source is copied only when present or
        ''' positive, so missing data leaves the generated defaults.
        ''' </summary>
        Private Sub SetMasterDetailDefaults()

            ' A new insertion order number starts a new group of related lines. Surcharge lines
            ' copy it from this line.
            Me.InsertionOrderNumber = Me.GetInsertionOrderNumber

            If Not ParentDetailObject.Product.AdvertisingProduct Is Nothing Then

                Me.AdColorWebmediaCode = ParentDetailObject.Product.AdvertisingProduct.AdColorWebmediaCodeString
                Me.AdPremiumPositionCode = ParentDetailObject.Product.AdvertisingProduct.AdPremiumPositionCodeString
                Me.AssociatedProductTypeCode = ParentDetailObject.Product.AdvertisingProduct.AssociatedProductTypeCodeString

                ' Earned page and frequency credit need both an ad size code and the product's
                ' AdSize. Earned page also needs the rate code item's earned-page flag.
                If Me.AdSizeCode.Length > 0 AndAlso Not ParentDetailObject.Product.AdvertisingProduct.AdSize Is Nothing Then

                    If Not ParentDetailObject.RateCodeItem Is Nothing AndAlso ParentDetailObject.RateCodeItem.CreditsAdvertisingEarnedPageFlag Then
                        Me.EarnedPagePercent = ParentDetailObject.Product.AdvertisingProduct.AdSize.AdSizePercent
                    End If

                    Me.FrequencyCreditQuantity = ParentDetailObject.Product.AdvertisingProduct.AdSize.FrequencyCreditQuantity

                End If

            End If

            ' Tear sheet quantities come from the contract only when one is attached and its
            ' quantity is above zero.
            If ParentDetailObject.OrderMaster.AdvertisingContractId > 0 Then

                If ParentDetailObject.OrderMaster.AdvertisingContract.TearSheetAdvertiserQuantity > 0 Then
                    Me.AdvertiserTearSheetQuantity = ParentDetailObject.OrderMaster.AdvertisingContract.TearSheetAdvertiserQuantity
                End If

                If ParentDetailObject.OrderMaster.AdvertisingContract.TearSheetAgencyQuantity > 0 Then
                    Me.AgencyTearSheetQuantity = ParentDetailObject.OrderMaster.AdvertisingContract.TearSheetAgencyQuantity
                End If
            End If

            If Not ParentDetailObject.AdvertisingMedia Is Nothing Then

                ' The invoice rule is copied from the product, but the choice of invoice date
                ' below reads the media's own invoice rule.
                If Not ParentDetailObject.Product.AdvertisingProduct Is Nothing Then Me.InvoiceRuleCode.Code = ParentDetailObject.Product.AdvertisingProduct.InvoiceRuleCodeString

                ' LinkedProductId is set before the GetAdDate calls below, because GetAdDate
                ' returns MinValue while it is not positive.
                If ParentDetailObject.AdvertisingMedia.LinkedProductId > 0 Then
                    Me.LinkedProductId = ParentDetailObject.AdvertisingMedia.LinkedProductId
                End If

                ' A CUSTOM rule on the media takes the media's fixed invoice date. Any other rule
                ' invoices on the ad date derived from the media type.
                If Utilities.StringsEqual(ParentDetailObject.AdvertisingMedia.InvoiceRuleCodeString, "CUSTOM") Then

                    Me.AvailableToInvoiceDate = ParentDetailObject.AdvertisingMedia.AvailableToInvoiceDate

                Else

                    Me.AvailableToInvoiceDate = Me.GetAdDate(ParentDetailObject.AdvertisingMedia.MediaTypeCodeString)

                End If

                Me.AdDate = Me.GetAdDate(ParentDetailObject.AdvertisingMedia.MediaTypeCodeString)

                ' Issue-based media require a linked product, the subscription whose issues
                ' IssueSeq draws from.
                If Utilities.StringsEqual(ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "ISSUE_BASED") Then
                    MyBase.Required("LinkedProductId") = True
                End If

                Dim strDontIncludeDueDateMediaTypeCodes() As String = New String() {"ISSUE_BASED", "TERM_BASED"}

                ' For ISSUE_BASED and TERM_BASED media the due dates are not taken from the media.
                ' For issue-based lines, the IssueDate setter fills them from the chosen
                ' subscription issue.
                If Not Utilities.StringInArr(ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, strDontIncludeDueDateMediaTypeCodes) Then

                    Me.ArtDueDate = ParentDetailObject.AdvertisingMedia.ArtDueDate
                    Me.CopyDueDate = ParentDetailObject.AdvertisingMedia.CopyDueDate
                    Me.CameraReadyDueDate = ParentDetailObject.AdvertisingMedia.CameraReadyDueDate
                    Me.DigitalFileDueDate = ParentDetailObject.AdvertisingMedia.DigitalFileDueDate

                End If

            End If

            If Not ParentDetailObject.RateCodeItem Is Nothing Then
                Me.CreditsFulfillFreqFlag = ParentDetailObject.RateCodeItem.AdvertisingFulfillsFrequencyFlag
            End If

            ' The directory name prefers the ship customer's advertising directory name and falls
            ' back to its label name.
            If ParentDetailObject.ShipMasterCustomerId.Length > 0 Then

                If Not ParentDetailObject.ShipCustomer.AdvertisingCustomer Is Nothing AndAlso _
                    Not Utilities.StringsEqual(ParentDetailObject.ShipCustomer.AdvertisingCustomer.DirectoryName, String.Empty) Then
                    Me.DirectoryName = ParentDetailObject.ShipCustomer.AdvertisingCustomer.DirectoryName
                Else
                    Me.DirectoryName = ParentDetailObject.ShipCustomer.LabelName
                End If

            End If

            If ParentDetailObject.ShipMasterCustomerId.Length > 0 AndAlso Not ParentDetailObject.ShipCustomer.AdvertisingCustomer Is Nothing AndAlso _
                    Not Utilities.StringsEqual(ParentDetailObject.ShipCustomer.AdvertisingCustomer.DirectoryDescription, String.Empty) Then
                Me.DirectoryDescription = ParentDetailObject.ShipCustomer.AdvertisingCustomer.DirectoryDescription
            End If

            ' computePricing is cleared so the rate card setter does not flag a rate card change
            ' on the parent while the default is applied.
            If ParentDetailObject.OrderMaster.AdvertisingRateCardYearCodeString.Length > 0 Then
                computePricing = False
                Me.AdvertisingRateCardYearCode = ParentDetailObject.OrderMaster.AdvertisingRateCardYearCode
                computePricing = True
            End If

            ' The master id is assigned first because the AgencySubCustomerID setter checks the
            ' agency built from both ids and records them as the fallback pair. That setter can
            ' also trigger pricing on the parent.
            If (ParentDetailObject.OrderMaster.AdvertisingAgencyMasterCustomerId.Length > 0) Then
                Me.AgencyMasterCustomerID = ParentDetailObject.OrderMaster.AdvertisingAgencyMasterCustomerId
                Me.AgencySubCustomerID = ParentDetailObject.OrderMaster.AdvertisingAgencySubCustomerId
            End If


        End Sub

        ''' <summary>
        ''' Makes a surcharge line mirror the advertising detail of its parent line. Guarded setters
        ''' accept the copies because IsParentUpdate is raised for the whole block.
        ''' </summary>
        Private Sub SetSurchargeDetailDefaults()

            If Not ParentDetailObject.ParentDetail Is Nothing AndAlso Not ParentDetailObject.ParentDetail.OrderAdvertisingDetail Is Nothing Then

                Me.IsParentUpdate = True

                With ParentDetailObject.ParentDetail.OrderAdvertisingDetail

                    Me.InsertionOrderNumber = .InsertionOrderNumber

                    ' Ids and quantities are copied only when positive, so a parent that lacks
                    ' them does not wipe values this line already holds.
                    If .IssueSeq > 0 Then
                        Me.IssueSeq = .IssueSeq
                    End If

                    Me.SupplementSeq = .SupplementSeq

                    If .LinkedProductId > 0 Then
                        Me.LinkedProductId = .LinkedProductId
                    End If

                    Me.SectionCode = .SectionCode

                    If .AdvertisementId > 0 Then
                        Me.AdvertisementId = .AdvertisementId
                    End If

                    If .AdvertisementText.Length > 0 Then
                        Me.AdvertisementText = .AdvertisementText
                    End If

                    Me.SignatureDate = .SignatureDate

                    Me.ArtDueDate = .ArtDueDate
                    Me.ArtReceivedDate = .ArtReceivedDate
                    Me.CopyDueDate = .CopyDueDate
                    Me.CopyReceivedDate = .CopyReceivedDate
                    Me.CameraReadyDueDate = .CameraReadyDueDate
                    Me.CameraReadyReceivedDate = .CameraReadyReceivedDate

                    Me.ProofSheetSentDate = .ProofSheetSentDate
                    Me.TearSheetSentDate = .TearSheetSentDate

                    If .AdvertiserTearSheetQuantity > 0 Then
                        Me.AdvertiserTearSheetQuantity = .AdvertiserTearSheetQuantity
                    End If

                    If .AgencyTearSheetQuantity > 0 Then
                        Me.AgencyTearSheetQuantity = .AgencyTearSheetQuantity
                    End If

                    If Not ParentDetailObject.Product Is Nothing AndAlso Not ParentDetailObject.Product.AdvertisingProduct Is Nothing Then
                        Me.InvoiceRuleCode.Code = ParentDetailObject.Product.AdvertisingProduct.InvoiceRuleCodeString
                    End If
                    Me.AvailableToInvoiceDate = .AvailableToInvoiceDate

                    Me.AgencyMasterCustomerID = .AgencyMasterCustomerID
                    Me.AgencySubCustomerID = .AgencySubCustomerID
                    Me.PageOrientationCode = .PageOrientationCode
                    Me.PagePositionCode = .PagePositionCode
                    Me.StartPage = .StartPage
                    Me.EndPage = .EndPage
                    Me.AdDate = .AdDate
                    Me.DigitalFileDueDate = .DigitalFileDueDate
                    Me.DigitalFileReceivedDate = .DigitalFileReceivedDate
                    Me.DirectoryName = .DirectoryName

                End With

                ' Surcharge lines carry no house or PSA flag and earn no frequency credit,
                ' whatever the parent holds.
                Me.HouseAdFlag = False
                Me.PsaAdFlag = False
                Me.CreditsFulfillFreqFlag = False

                Me.IsParentUpdate = False

            End If

        End Sub

        ''' <summary>
        ''' Reads the parent's product code and gives an empty string when there is no parent or
        ''' product.
        ''' </summary>
        Public Overrides ReadOnly Property ProductCodeString() As String
            Get
                Dim strReturnValue As String = String.Empty

                If Me.ParentDetailObject IsNot Nothing AndAlso Me.ParentDetailObject.Product IsNot Nothing Then
                    strReturnValue = Me.ParentDetailObject.Product.ProductCode
                End If

                Return strReturnValue
            End Get
        End Property

        Public Overrides ReadOnly Property ProductTypeCodeString() As String
            Get
                Dim strReturnValue As String = String.Empty

                If Me.ParentDetailObject IsNot Nothing AndAlso Me.ParentDetailObject.Product IsNot Nothing Then
                    strReturnValue = Me.ParentDetailObject.Product.ProductTypeCode.Description
                End If

                Return strReturnValue
            End Get
        End Property

        ''' <summary>
        ''' The order date comes from the parent order detail and is MinValue without one.
        ''' </summary>
        Public Overrides ReadOnly Property OrderDate() As Date
            Get
                Dim dtReturnValue As Date = Date.MinValue

                If Me.ParentDetailObject IsNot Nothing Then
                    dtReturnValue = Me.ParentDetailObject.OrderDate
                End If

                Return dtReturnValue
            End Get
        End Property

        ''' <summary>
        ''' The ad date is accepted only on master lines. It is set when still empty, for standalone
        ''' media, during a parent push, or while AllowAdDateSet is raised, so a later direct change
        ''' on other media is ignored.
        ''' </summary>
        Public Overrides Property AdDate() As Date
            Get
                Return MyBase.AdDate
            End Get
            Set(ByVal Value As Date)
                If Me.IsMasterProduct Then
                    ' By precedence, an empty current date alone is enough, and the media is only
                    ' read when a date already exists.
                    If Date.Compare(MyBase.AdDate, Date.MinValue) = 0 OrElse _
                        (Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "STANDALONE_ADV") OrElse _
                         Me.IsParentUpdate OrElse AllowAdDateSet) Then
                        MyBase.AdDate = Value
                        Me.UpdateChangesToRelatedLines("AdDate")
                    End If
                End If
            End Set
        End Property


        Public Overrides Property AvailableToInvoiceDate() As Date
            Get
                Return MyBase.AvailableToInvoiceDate
            End Get
            Set(ByVal Value As Date)
                ' The invoice date is stored without a guard and then pushed to the related lines.
                MyBase.AvailableToInvoiceDate = Value

                Me.UpdateChangesToRelatedLines("AvailableToInvoiceDate")
            End Set
        End Property

        Public Overrides Property AdvertisementTypeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdvertisementTypeCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)

                ' Once an advertisement is linked, its type is fixed unless a parent push or
                ' SetAdvertisementIDRelatedFields supplies it.
                If (Me.AdvertisementId = 0 OrElse Me.IsParentUpdate) Then
                    MyBase.AdvertisementTypeCode = Value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Gets or sets Advertising Rate Card Year code for the order. This will recompute the pricing for 
        ''' the order on Advertising .
        ''' </summary>
        ''' <value>Code object containing the Advertising Rate Card Year Code</value>
        ''' <remarks></remarks>

        Public Overrides Property AdvertisingRateCardYearCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdvertisingRateCardYearCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.AdvertisingRateCardYearCode = Value
                ' After the value is stored, the parent's IsADVRateCardChanged is assigned True
                ' and then False. This is skipped while computePricing is cleared or when there is
                ' no parent.
                If Me.ParentDetailObject IsNot Nothing AndAlso computePricing = True Then
                    Me.ParentDetailObject.IsADVRateCardChanged = True
                    Me.ParentDetailObject.IsADVRateCardChanged = False
                End If
            End Set
        End Property


        Public Overrides Property AdSizeCode() As String
            Get
                Return MyBase.AdSizeCode
            End Get
            Set(ByVal Value As String)

                MyBase.AdSizeCode = Value

                ' Size percent, earned page and frequency credit follow the ad size only on master
                ' lines. Earned page and frequency credit also need the parent's RateCodeItem.
                If Me.IsMasterProduct AndAlso Not Me.AdvertisingAdSize Is Nothing Then

                    Me.AdSizePercent = AdvertisingAdSize.AdSizePercent

                    If Me.ParentDetailObject.RateCodeItem IsNot Nothing AndAlso Me.ParentDetailObject.RateCodeItem.CreditsAdvertisingEarnedPageFlag Then
                        Me.EarnedPagePercent = AdvertisingAdSize.AdSizePercent
                    End If

                    If Me.ParentDetailObject.RateCodeItem IsNot Nothing AndAlso Me.ParentDetailObject.RateCodeItem.AdvertisingFulfillsFrequencyFlag Then
                        Me.FrequencyCreditQuantity = AdvertisingAdSize.FrequencyCreditQuantity
                    End If

                End If

            End Set
        End Property

        Public Overrides Property HouseAdFlag() As Boolean
            Get
                Return MyBase.HouseAdFlag
            End Get
            Set(ByVal Value As Boolean)

                If Me.IsMasterProduct Then

                    ' A linked advertisement whose house flag is set overrides the incoming value.
                    ' For example, an assignment of False still stores True. Non-master lines
                    ' ignore the assignment.
                    If Me.AdvertisementId > 0 AndAlso Not Me.Advertisement Is Nothing AndAlso Me.Advertisement.HouseAdFlag Then
                        MyBase.HouseAdFlag = Me.Advertisement.HouseAdFlag
                    Else
                        MyBase.HouseAdFlag = Value
                    End If

                    Me.UpdateChangesToRelatedLines("HouseAdFlag")

                End If

            End Set
        End Property

        Public Overrides Property PsaAdFlag() As Boolean
            Get
                Return MyBase.PsaAdFlag
            End Get
            Set(ByVal Value As Boolean)

                If Me.IsMasterProduct Then

                    ' Same rule as HouseAdFlag: a linked advertisement with the PSA flag set
                    ' forces it on, and only master lines accept the value.
                    If Me.AdvertisementId > 0 AndAlso Not Me.Advertisement Is Nothing AndAlso Me.Advertisement.PsaAdFlag Then
                        MyBase.PsaAdFlag = Me.Advertisement.PsaAdFlag
                    Else
                        MyBase.PsaAdFlag = Value
                    End If

                    Me.UpdateChangesToRelatedLines("PsaAdFlag")

                End If

            End Set
        End Property

        Public Overrides Property IssueSeq() As Long
            Get
                Return MyBase.IssueSeq
            End Get
            Set(ByVal Value As Long)
                ' By precedence, the guard is a master line and either issue-based media on an
                ' uninvoiced line or a parent push. Outside it, the assignment is ignored.
                If Me.IsMasterProduct AndAlso _
                    (Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "ISSUE_BASED") AndAlso Utilities.StringsEqual(Me.ParentDetailObject.InvoiceNumber, "") OrElse _
                    Me.IsParentUpdate) Then

                    Dim objAdvProductQty_Issue As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView

                    ' The found issue is kept in the field so the IssueDate setter, triggered
                    ' below, reuses it for due dates and the fulfill date.
                    oSubscriptionIssue = Me.GetSubscriptionIssue(Value)

                    If Not oSubscriptionIssue Is Nothing Then

                        ' When the product has no quantity row for this issue, nothing is stored
                        ' and no validation issue is raised.
                        objAdvProductQty_Issue = CType(Me.ParentDetailObject.Product.AdvertisingProduct.AdvertisingProductQuantityByIssueViewList.FindObject("IssueSeq", Value), CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueView)

                        If Not objAdvProductQty_Issue Is Nothing Then
                            ' An issue is sold out only when it has a restricted quantity and none
                            ' remains. For example, 5 restricted with 0 remaining is rejected, 5
                            ' with 2 remaining is accepted, and 0 restricted is accepted as
                            ' unrestricted.
                            If objAdvProductQty_Issue.RestrictedSaleQuantity > 0 AndAlso objAdvProductQty_Issue.RestrictedRemainingForSaleQuantity = 0 Then
                                Me.AddInvalidSubscriptionValidationIssue(True)
                            Else
                                ' The sequence is stored before IssueDate is set because the
                                ' IssueDate setter falls back to looking up the issue by
                                ' MyBase.IssueSeq.
                                MyBase.IssueSeq = Value
                                Me.IssueDate = oSubscriptionIssue.IssueDate
                                Me.IssueDescription = oSubscriptionIssue.Description
                                Me.ParentDetailObject.SetAdvertisingValues()

                                ' A chosen issue locks the date and description it supplied and
                                ' makes them required. A zero sequence unlocks them for manual
                                ' entry.
                                If MyBase.IssueSeq > 0 Then
                                    MyBase.Required("IssueDate") = True
                                    MyBase.ReadOnly("IssueDate") = True
                                    MyBase.Required("IssueDescription") = True
                                    MyBase.ReadOnly("IssueDescription") = True
                                Else
                                    MyBase.Required("IssueDate") = False
                                    MyBase.ReadOnly("IssueDate") = False
                                    MyBase.Required("IssueDescription") = False
                                    MyBase.ReadOnly("IssueDescription") = False
                                End If

                                Me.UpdateChangesToRelatedLines("IssueSeq")
                            End If

                        End If

                    Else
                        ' The value is not stored. The line gets an issue-not-defined validation
                        ' issue instead.
                        Me.AddInvalidSubscriptionValidationIssue(False)
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Runs a select request through App.GetData and unpacks the result set into a DataSet.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As BaseRequest) As DataSet
            Dim returnValue As DataSet
            Dim ItemSet As New RequestSet
            Dim item As IResultSet

            item = App.GetData(pSelectRequest)
            returnValue = item.Unpack
            Return returnValue
        End Function

        ''' <summary>
        ''' Fetches the description of the issue and supplement pair from sub_issue and stores the
        ''' first row's descr as IssueDescription. Nothing happens while SupplementSeq is zero.
        ''' </summary>
        Private Sub UpdateIssueDescription()

            Dim dsIssueDescriptions As DataSet = Nothing

            If Me.SupplementSeq > 0 Then

                With New Text.StringBuilder

                    With .Append("SELECT descr ")
                        ' Only numeric ids are appended, so the query text is built from the
                        ' linked product id and the two sequences.
                        .Append("FROM sub_issue WHERE Product_id = ").Append(Me.ParentDetailObject.AdvertisingMedia.LinkedProductId)
                        .Append(" and issue_seq = ").Append(Me.IssueSeq)
                        .Append(" and supplement_seq = ").Append(Me.SupplementSeq)
                    End With

                    Dim TheRequest As New SimpleRequest("sub_issue", .ToString, Nothing)

                    dsIssueDescriptions = Me.ReturnDataTableQuery(TheRequest)

                End With

                Try

                    ' An empty result leaves the current description unchanged.
                    If dsIssueDescriptions.Tables.Count > 0 AndAlso dsIssueDescriptions.Tables(0).Rows.Count > 0 Then

                        Me.IssueDescription = CStr(dsIssueDescriptions.Tables(0).Rows(0).Item("descr"))

                    End If

                Finally

                    ' The DataSet is disposed even when the description assignment throws.
                    If Not dsIssueDescriptions Is Nothing Then
                        dsIssueDescriptions.Dispose()
                        dsIssueDescriptions = Nothing
                    End If

                End Try

            End If

        End Sub

        Public Overrides Property SupplementSeq() As Long
            Get
                Return MyBase.SupplementSeq
            End Get
            Set(ByVal Value As Long)
                ' Same guard as IssueSeq: a master line with issue-based media on an uninvoiced
                ' line, or a parent push.
                If Me.IsMasterProduct AndAlso _
                    (Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.MediaTypeCodeString, "ISSUE_BASED") AndAlso Utilities.StringsEqual(Me.ParentDetailObject.InvoiceNumber, "") OrElse _
                     Me.IsParentUpdate) Then

                    MyBase.SupplementSeq = Value

                    ' The IssueSeq setter may have locked IssueDescription, so the lock is lifted
                    ' while the lookup writes the description and then put back.
                    If Me.ReadOnly("IssueDescription") Then
                        Me.ReadOnly("IssueDescription") = False
                        Me.UpdateIssueDescription()
                        Me.ReadOnly("IssueDescription") = True
                    Else
                        Me.UpdateIssueDescription()
                    End If

                    ' The parent order detail is refreshed after the supplement changes, as the
                    ' IssueSeq setter does after a change of issue.
                    Me.ParentDetailObject.SetAdvertisingValues()

                    Me.UpdateChangesToRelatedLines("SupplementSeq")

                End If

            End Set
        End Property

        Public Overrides Property IssueDescription() As String
            Get
                Return MyBase.IssueDescription
            End Get
            Set(ByVal Value As String)

                MyBase.IssueDescription = Value

                Me.UpdateChangesToRelatedLines("IssueDescription")

            End Set
        End Property


        ''' <summary>
        ''' Storing an issue date moves the ad date with it and, when a subscription issue is known,
        ''' copies that issue's due dates and fulfill date. The new date is then pushed to related
        ''' lines.
        ''' </summary>
        Public Overrides Property IssueDate() As Date
            Get
                Return MyBase.IssueDate
            End Get
            Set(ByVal Value As Date)

                MyBase.IssueDate = Value

                ' AllowAdDateSet lets the AdDate setter overwrite an existing ad date on media
                ' other than standalone. It is cleared straight after.
                Me.AllowAdDateSet = True
                Me.AdDate = Value
                Me.AllowAdDateSet = False

                ' The cached issue from the last IssueSeq assignment is used when present.
                ' Otherwise the issue is looked up by the stored IssueSeq.
                If oSubscriptionIssue Is Nothing Then
                    oSubscriptionIssue = Me.GetSubscriptionIssue(MyBase.IssueSeq)
                End If

                If Not oSubscriptionIssue Is Nothing Then

                    Me.ArtDueDate = oSubscriptionIssue.ArtDueDate
                    Me.CopyDueDate = oSubscriptionIssue.CopyDueDate
                    Me.CameraReadyDueDate = oSubscriptionIssue.CameraReadyDueDate
                    Me.DigitalFileDueDate = oSubscriptionIssue.DigitalFileDueDate

                    ' The invoice date's lock is lifted so the fulfill date can be written, then
                    ' restored.
                    Dim boolAvailableToInvoiceDateIsReadOnly As Boolean = MyBase.ReadOnly("AvailableToInvoiceDate")
                    MyBase.ReadOnly("AvailableToInvoiceDate") = False

                    Me.AvailableToInvoiceDate = oSubscriptionIssue.FulfillDate

                    MyBase.ReadOnly("AvailableToInvoiceDate") = boolAvailableToInvoiceDateIsReadOnly

                    ' An unknown fulfill date, or one after the order date, makes a
                    ' FULFILL_DATE-invoiced line not yet fulfilled. The parent's status becomes
                    ' "N" unless it already is.
                    If Date.Compare(oSubscriptionIssue.FulfillDate, Date.MinValue) = 0 OrElse Date.Compare(oSubscriptionIssue.FulfillDate, Me.ParentDetailObject.OrderDate) > 0 Then
                        If Utilities.StringsEqual(Me.ParentDetailObject.AdvertisingMedia.InvoiceRuleCodeString, "FULFILL_DATE") AndAlso Not Utilities.StringsEqual(Me.ParentDetailObject.FulfillStatusCodeString, "N") Then
                            Me.ParentDetailObject.FulfillStatusCode.Code = "N"
                        End If
                    End If

                End If

                Me.UpdateChangesToRelatedLines("IssueDate")

            End Set
        End Property

        ''' <summary>
        ''' The id is stored, then the linked product's parent, code, subsystem and type are copied
        ''' from the parent's AdvertisingMedia rather than looked up by the new value.
        ''' </summary>
        Public Overrides Property LinkedProductId() As Long
            Get
                Return MyBase.LinkedProductId
            End Get
            Set(ByVal Value As Long)

                MyBase.LinkedProductId = Value

                If Not Me.ParentDetailObject.AdvertisingMedia Is Nothing AndAlso Not Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo Is Nothing Then

                    Me.LinkedParentProduct = Me.ParentDetailObject.AdvertisingMedia.LinkedParentProduct
                    Me.LinkedProductCode = Me.ParentDetailObject.AdvertisingMedia.LinkedProductCode
                    Me.LinkedProductSubsystem = Me.ParentDetailObject.AdvertisingMedia.LinkedProductSubsystem
                    Me.LinkedProductTypeCode.Code = Me.ParentDetailObject.AdvertisingMedia.LinkedProductInfo.ProductTypeCodeString

                End If

            End Set
        End Property

        ''' <summary>
        ''' Accepts a sub-product only when a linked product is set and lists it among its
        ''' SubProducts. Otherwise it raises an InvalidLinkedSubProductIssue and keeps the old
        ''' value.
        ''' </summary>
        Public Overrides Property LinkedSubProductId() As Long
            Get
                Return MyBase.LinkedSubProductId
            End Get
            Set(ByVal Value As Long)

                Dim boolContainsValue As Boolean = False

                ' Zero means no linked product yet. A negative id, or one whose LinkedProductInfo
                ' is missing, falls to the last message.
                If Me.LinkedProductId = 0 Then

                    InvalidLinkedSubProductIssue.Assert(True, Me.ValidationIssues, _
                                                        Me, _
                                                        "The Linked Product has to be defined on this order line before the Linked Sub Product can be set")

                ElseIf LinkedProductId > 0 AndAlso Not Me.LinkedProductInfo Is Nothing Then

                    ' With no sub-products at all, the value cannot match and is rejected in the
                    ' same way as an unknown id.
                    If Me.LinkedProductInfo.SubProducts.Count > 0 Then

                        Dim oLinkedSubProduct As CALNENIX.API.ProductInfo.IProduct = Nothing
                        oLinkedSubProduct = CType(Me.LinkedProductInfo.SubProducts.FindObject("ProductId", Value), CALNENIX.API.ProductInfo.IProduct)

                        If Not oLinkedSubProduct Is Nothing Then
                            boolContainsValue = True
                        End If

                    End If

                    If boolContainsValue Then
                        MyBase.LinkedSubProductId = Value
                    Else
                        InvalidLinkedSubProductIssue.Assert(True, Me.ValidationIssues, _
                                                            Me, _
                                                            "The Linked Product either does not have any Sub Products or is not a Parent Product of the selected Sub Product")
                    End If

                Else

                    InvalidLinkedSubProductIssue.Assert(True, Me.ValidationIssues, _
                                                        Me, _
                                                        "The specified Linked Product is invalid therefore the Sub Product can't be set")

                End If

            End Set
        End Property


        ''' <summary>
        ''' After the id is stored, IsParentUpdate is raised so that the advertisement's fields land
        ''' despite the master, type and received-date guards, and so that the id is pushed to
        ''' related lines even from a surcharge line.
        ''' </summary>
        Public Overrides Property AdvertisementId() As Long
            Get
                Return MyBase.AdvertisementId
            End Get
            Set(ByVal Value As Long)

                MyBase.AdvertisementId = Value

                Dim boolParentUpdate As Boolean = Me.IsParentUpdate
                Me.IsParentUpdate = True

                If Not Me.Advertisement Is Nothing Then
                    Me.SetAdvertisementIDRelatedFields()
                End If

                Me.UpdateChangesToRelatedLines("AdvertisementId")

                ' The caller's IsParentUpdate state is restored, so a push that is already running
                ' is not cut short.
                Me.IsParentUpdate = boolParentUpdate

            End Set
        End Property

        ''' <summary>
        ''' The status code is stored unguarded and pushed to the related lines.
        ''' </summary>
        Public Overrides Property AdvertisementStatusCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AdvertisementStatusCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)

                MyBase.AdvertisementStatusCode = Value

                Me.UpdateChangesToRelatedLines("AdvertisementStatusCode")

            End Set
        End Property

        Public Overrides Property SignatureDate() As Date
            Get
                Return MyBase.SignatureDate
            End Get
            Set(ByVal Value As Date)

                MyBase.SignatureDate = Value

                Me.UpdateChangesToRelatedLines("SignatureDate")

            End Set
        End Property

        Public Overrides Property ArtReceivedDate() As Date
            Get
                Return MyBase.ArtReceivedDate
            End Get
            Set(ByVal Value As Date)

                ' A date the linked advertisement already has cannot be replaced here, except
                ' during a parent push.
                If Me.CanUpdateReceivedDate("ArtReceivedDate") Then
                    MyBase.ArtReceivedDate = Value

                    Me.UpdateChangesToRelatedLines("ArtReceivedDate")

                End If

            End Set
        End Property

        Public Overrides Property CopyReceivedDate() As Date
            Get
                Return MyBase.CopyReceivedDate
            End Get
            Set(ByVal Value As Date)

                If Me.CanUpdateReceivedDate("CopyReceivedDate") Then
                    MyBase.CopyReceivedDate = Value

                    Me.UpdateChangesToRelatedLines("CopyReceivedDate")
                End If

            End Set
        End Property

        Public Overrides Property CameraReadyReceivedDate() As Date
            Get
                Return MyBase.CameraReadyReceivedDate
            End Get
            Set(ByVal Value As Date)

                If Me.CanUpdateReceivedDate("CameraReadyReceivedDate") Then
                    MyBase.CameraReadyReceivedDate = Value

                    Me.UpdateChangesToRelatedLines("CameraReadyReceivedDate")
                End If

            End Set
        End Property

        ''' <summary>
        ''' The proof sheet date, and the tear sheet date below, are stored without a guard and
        ''' pushed to related lines.
        ''' </summary>
        Public Overrides Property ProofSheetSentDate() As Date
            Get
                Return MyBase.ProofSheetSentDate
            End Get
            Set(ByVal Value As Date)
                MyBase.ProofSheetSentDate = Value

                Me.UpdateChangesToRelatedLines("ProofSheetSentDate")

            End Set
        End Property

        Public Overrides Property TearSheetSentDate() As Date
            Get
                Return MyBase.TearSheetSentDate
            End Get
            Set(ByVal Value As Date)

                MyBase.TearSheetSentDate = Value

                Me.UpdateChangesToRelatedLines("TearSheetSentDate")

            End Set
        End Property


        ''' <summary>
        ''' Passes through to the base without extra rules.
        ''' </summary>
        Public Overrides Property InvoiceRuleCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.InvoiceRuleCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)

                MyBase.InvoiceRuleCode = Value

            End Set
        End Property

        Public Overrides Property PageOrientationCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.PageOrientationCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' Only master lines accept an orientation, and it is not pushed to related lines.
                If Me.IsMasterProduct Then
                    MyBase.PageOrientationCode = Value
                End If
            End Set
        End Property

        Public Overrides Property PagePositionCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.PagePositionCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)

                MyBase.PagePositionCode = Value

                Me.UpdateChangesToRelatedLines("PagePositionCode")

            End Set
        End Property

        Public Overrides Property StartPage() As String
            Get
                Return MyBase.StartPage
            End Get
            Set(ByVal Value As String)

                MyBase.StartPage = Value

                ' Setting StartPage also sets EndPage to the same value, giving a one-page range.
                ' For example, "12" gives pages 12 to 12. Assign EndPage afterwards to widen the
                ' range.
                Me.EndPage = Value

                Me.UpdateChangesToRelatedLines("StartPage")

            End Set
        End Property

        Public Overrides Property EndPage() As String
            Get
                Return MyBase.EndPage
            End Get
            Set(ByVal Value As String)

                MyBase.EndPage = Value

                Me.UpdateChangesToRelatedLines("EndPage")

            End Set
        End Property

        ''' <summary>
        ''' Uses the same received-date guard as the other received dates.
        ''' </summary>
        Public Overrides Property DigitalFileReceivedDate() As Date
            Get
                Return MyBase.DigitalFileReceivedDate
            End Get
            Set(ByVal Value As Date)
                If Me.CanUpdateReceivedDate("DigitalFileReceivedDate") Then
                    MyBase.DigitalFileReceivedDate = Value

                    Me.UpdateChangesToRelatedLines("DigitalFileReceivedDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stores the sub-customer id and checks the resulting agency. An ACTIVE agency is
        ''' remembered and triggers a pricing pass with agency discount recalculation on the parent.
        ''' Any other result puts back the last accepted pair.
        ''' </summary>
        Public Overrides Property AgencySubCustomerID() As Integer
            Get
                Return MyBase.AgencySubCustomerID
            End Get
            Set(ByVal value As Integer)
                MyBase.AgencySubCustomerID = value
                If Me.AgencyCustomerInfo IsNot Nothing AndAlso Me.AgencyCustomerInfo.AdvertisingAgencyCustomer IsNot Nothing AndAlso _
                    Utilities.StringsEqual(Me.AgencyCustomerInfo.AdvertisingAgencyCustomer.AgencyStatusCodeString, "ACTIVE") Then
                    Dim prevCPUState As Boolean = False
                    ' The accepted pair is saved so a later rejected agency can be rolled back to
                    ' it.
                    prevAgencyMasterCustomer = MyBase.AgencyMasterCustomerID
                    prevAgencySubCustomer = MyBase.AgencySubCustomerID
                    If Me.ParentDetailObject IsNot Nothing Then
                        ' RecalculateAgencyDiscount is raised only for this ComputePricing call
                        ' and cleared afterwards.
                        Me.ParentDetailObject.RecalculateAgencyDiscount = True
                        prevCPUState = Me.ParentDetailObject.ComputePricing()
                        Me.ParentDetailObject.RecalculateAgencyDiscount = False
                    End If

                Else
                    ' A missing or inactive agency reverts both ids. Before any agency has been
                    ' accepted, that means an empty master id and 0.
                    MyBase.AgencyMasterCustomerID = prevAgencyMasterCustomer
                    MyBase.AgencySubCustomerID = CInt(prevAgencySubCustomer)

                End If
            End Set
        End Property

        ''' <summary>
        ''' Resolves the owning order detail. It tries the container's parent first, then the root
        ''' object, then loads OrderDetails by this row's order and line numbers. The first hit is
        ''' cached; when none is found the result is Nothing and the search repeats on the next
        ''' call.
        ''' </summary>
        Private ReadOnly Property ParentDetailObject() As CALNENIX.API.OrderInfo.IOrderDetail
            Get
                If Me.oParentDetail Is Nothing Then
                    If Not Me.Container.ParentObject Is Nothing AndAlso TypeOf (Me.Container.ParentObject) Is CALNENIX.API.OrderInfo.IOrderDetail Then
                        Me.oParentDetail = CType(Me.Container.ParentObject, CALNENIX.API.OrderInfo.IOrderDetail)
                    ElseIf TypeOf Me.RootObject Is CALNENIX.API.OrderInfo.IOrderDetail Then
                        'When adding new line and then saving order, fetching the rootobject
                        'which is OrderDetail object
                        Me.oParentDetail = CType(Me.RootObject, CALNENIX.API.OrderInfo.IOrderDetail)
                    ElseIf Me.OrderNumber.Length > 0 AndAlso Me.OrderLineNumber > 0 Then
                        ' The load path needs a non-empty order number and a positive line number,
                        ' and takes the first row filled for that key.
                        Dim oCollection As CALNENIX.API.OrderInfo.IOrderDetails = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), CALNENIX.API.OrderInfo.IOrderDetails)
                        oCollection.Fill(Me.OrderNumber, Integer.Parse(Me.OrderLineNumber.ToString))
                        If oCollection.Count > 0 Then
                            Me.oParentDetail = oCollection.Item(0)
                        End If
                    End If
                End If
                Return Me.oParentDetail
            End Get
        End Property

    End Class

End Namespace
