Imports CALNENIX.API.CustomerInfo
Imports System.Text
Imports CALNENIX.API.CartInfo
Imports CALNENIX.Common.Validation
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Client.Implementation
Imports CALNENIX.API.Base.AwardInfo
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.Enumerations
Imports System.Collections.Specialized

Namespace AwardInfo
    ''' <summary>
    ''' Adds rules over the generated award program. It ties flags to the program master, caches
    ''' nomination and nominee counts, and validates dates, product, the nominee limit, files and
    ''' winner type.
    ''' </summary>
    <Serializable()>
    Public Class AwardProgram
        Inherits CALNENIX.API.Generated.AwardInfo.AwardProgram

#Region " Attributes "

        ''' <summary>
        ''' Stays Nothing until the first read of NominationsReceived, then holds the cached count.
        ''' Setting the property to -1 clears it so the next read queries again.
        ''' </summary>
        Private _NominationsReceived As Int32?

        Private _OversightCommitteeName As String

        Private _StaffContactName As String

        ''' <summary>
        ''' When this id is non-empty, every read of CustomersCollection queries customers filtered
        ''' on it and on _NewCustomerSubCustomerId.
        ''' </summary>
        Private _NewCustomerMasterCustomerId As String = String.Empty
        Private _NewCustomerSubCustomerId As Integer = 0

        Private _RecursiveCall As Boolean = False
        ''' <summary>
        ''' Cache for TotalNominees, filled on first read and cleared by setting -1.
        ''' </summary>
        Private _NomineesReceived As Int32?

        ''' <summary>
        ''' Built once, on first read, from ReviewProcessList. It is never reset in this class, so
        ''' later stage changes are not reflected.
        ''' </summary>
        Dim _ReviewStageCodeListForIndividual As ICodeList = Nothing

#End Region

#Region " Constructor "

        ''' <summary>
        '''   called for de-serialization
        ''' </summary>
        ''' <param name="info">info</param>
        ''' <param name="context">context</param>
        ''' <remarks>
        '''   Used during deserialization when .NET remoting is used.
        ''' </remarks>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        '''   default constructor
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Overloaded constructor that takes the container
        ''' </summary>
        ''' <param name="Container">The object that holds all the business objects</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        ''' <summary>
        ''' Constructor used when creating from a DataRow
        ''' </summary>
        ''' <param name="Container">The container that holds all available business objects</param>
        ''' <param name="Row">The data row to use when creating this browser object</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub

        ''' <summary>
        ''' Overloaded constructor that takes the schema
        ''' </summary>
        ''' <param name="Schema">The schema that holds all the properties</param>
        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)

        End Sub


#End Region

#Region " Properties "

        ''' <summary>
        '''   Product identifier for this award program. Can be zero if product not required
        ''' </summary>
        ''' <value>ProductId as long</value>
        ''' <returns>ProductId as long</returns>
        ''' <remarks>zero is allowed if product not supplied</remarks>
        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                'Don't allow Negative Values, if product id is 0 then set it a Null value for Db
                If value > 0 Then
                    MyBase.ProductId = value
                Else
                    MyBase.SetNull("ProductId")
                End If
            End Set
        End Property

        ''' <summary>Indicates whether award is active</summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks>
        ''' On client side all the properties of active, web award objects are enabled
        ''' </remarks>
        Public Overrides Property ActiveFlag() As Boolean
            Get
                Return MyBase.ActiveFlag
            End Get
            Set(ByVal value As Boolean)
                'Award can only be active if the award program master is active
                MyBase.ActiveFlag = If(value AndAlso AwardProgramMaster IsNot Nothing AndAlso AwardProgramMaster.ActiveFlag, True, False)

                ' Award date and year are editable only while the award is active.
                ' SetRequiredEnableDiasable applies the same rule on load.
                Me.ReadOnly("AwardDate") = Not MyBase.ActiveFlag
                Me.ReadOnly("AwardYear") = Not MyBase.ActiveFlag

                NotifyPropertyChanged("ActiveFlag")

            End Set

        End Property

        ''' <summary>Indicates whether award is web enabled</summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks>
        ''' On client side all the properties of web award objects are enabled
        ''' </remarks>
        Public Overrides Property WebEnabledFlag() As Boolean
            Get
                Return MyBase.WebEnabledFlag
            End Get
            Set(ByVal value As Boolean)
                'Award cannot be web enabled if the award program master is not web enabled
                MyBase.WebEnabledFlag = If(value AndAlso (AwardProgramMaster IsNot Nothing AndAlso AwardProgramMaster.WebEnabledFlag = False), False, value)
                ' The begin date is required exactly when web enabled. When not web enabled,
                ' Validate nulls both display dates.
                Me.Required("WebDisplayBeginDate") = MyBase.WebEnabledFlag

                Me.ReadOnly("WebDisplayBeginDate") = Not WebEnabledFlag
                Me.ReadOnly("WebDisplayEndDate") = Not WebEnabledFlag
                NotifyPropertyChanged("WebEnabledFlag")
            End Set
        End Property

        ''' <summary>Indicates whether award is payment required</summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks>
        ''' On client side readonly check extra added, if award is not payment required then readonly true other wise false
        ''' </remarks>
        Public Overrides Property PaymentRequiredFlag() As Boolean
            Get
                Return MyBase.PaymentRequiredFlag
            End Get
            Set(ByVal value As Boolean)
                Dim ValidationKey As String = String.Empty
                AwardPaymentRequiredYesNoIssueBase.Assert(False, Me)            'Just to remove yes or no option from issue as for next time one of them will be prefered
                ' Turning payment off while a product is set needs confirmation. The first call
                ' raises the yes/no issue and leaves the flag unchanged. A later call after the
                ' user responded applies the answer: Yes clears both the flag and the product, No
                ' keeps both. The issue is removed either way.
                If value Then
                    MyBase.PaymentRequiredFlag = value
                ElseIf ProductId > 0 Then
                    AwardPaymentRequiredYesNoIssueBase.Assert(True, Me)    'To show the payment required yes or no option
                    ValidationKey = AwardPaymentRequiredYesNoIssueBase.GetKey(Me)
                    If ValidationIssues(ValidationKey).Responded Then
                        If ValidationIssues(ValidationKey).Response.StandardResponseValue = StandardResponseEnum.Yes Then
                            MyBase.PaymentRequiredFlag = value
                            ' Passing 0 through the ProductId setter stores null.
                            ProductId = 0       'To signify that it's not valid
                        End If
                        ValidationIssues.Remove(ValidationKey)
                    End If
                Else
                    MyBase.PaymentRequiredFlag = value
                End If
                ' Reads the property rather than the requested value, so an unconfirmed change
                ' leaves ProductId editable.
                Me.ReadOnly("ProductId") = Not PaymentRequiredFlag
                NotifyPropertyChanged("PaymentRequiredFlag")
            End Set
        End Property

        ''' <summary>How many nominations have been recevied. This count doesn't include draft nominations</summary>
        ''' <value>Int32</value>
        ''' <returns>Int32</returns>
        ''' <remarks>Value computed on server side property. Set operation used on client side for resetting this value in order to show updated value</remarks>
        Public Overrides Property NominationsReceived() As Integer
            Get
                If Not _NominationsReceived.HasValue Then
                    _NominationsReceived = GetNominationsCount()
                End If
                Return _NominationsReceived.Value
            End Get
            Set(ByVal value As Integer)
                'Set with -1 is used from client side to make objet dirty
                If value = -1 Then
                    _NominationsReceived = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' total number of nominees
        ''' </summary>
        Public Overrides Property TotalNominees() As Integer
            Get
                If Not _NomineesReceived.HasValue Then
                    ' With nominations required, this counts distinct nominees having at least one
                    ' SUBMITTED or IN_REVIEW nomination. Otherwise it counts every nominee row of
                    ' the award. The branch is chosen at the first read only.
                    If NominationRequiredFlag Then
                        _NomineesReceived = GetNominatorNomineesCount()
                    Else
                        _NomineesReceived = GetNomineesCount()
                    End If

                End If
                Return _NomineesReceived.Value
            End Get
            Set(ByVal value As Integer)
                'Set with -1 is used from client side to make objet dirty
                If value = -1 Then
                    _NomineesReceived = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        '''   Sets the customer collection
        ''' </summary>
        ''' <param name="customers">The value of the customer collection</param>
        Protected Friend Shadows Sub SetCustomerCollection(ByRef customers As CustomerInfo.Customers)
            CustomersCollection = CType(customers, ICustomers)
        End Sub

        ''' <summary>
        '''   Collection of customers for this business objects
        ''' </summary>
        ''' <value>
        '''   The collection of customers
        ''' </value>
        ''' <returns>
        '''   The collection of customers
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Property CustomersCollection() As ICustomers
            Get
                ' If no customer matches, the collection already held is kept.
                If Not String.IsNullOrEmpty(NewCustomerMasterCustomerId) Then
                    Dim _Customers As ICustomers = Nothing
                    _Customers = Me.GetCollection(Of ICustomers)()
                    _Customers.Filter.Add("MasterCustomerId", NewCustomerMasterCustomerId)
                    _Customers.Filter.Add("SubCustomerId", NewCustomerSubCustomerId)
                    _Customers.Fill()

                    If _Customers.Count > 0 Then
                        MyBase.CustomersCollection = _Customers
                    End If

                End If
                If MyBase.CustomersCollection Is Nothing Then
                    ' When nothing is held yet, fall back to the collection from the container.
                    MyBase.CustomersCollection = CType(Me.GetCollection(Of CALNENIX.API.CustomerInfo.ICustomers), CALNENIX.API.CustomerInfo.ICustomers)
                End If
                Return MyBase.CustomersCollection
            End Get
            Set(ByVal value As ICustomers)
                MyBase.CustomersCollection = value
            End Set
        End Property

        Public Overrides Property NewCustomerMasterCustomerId() As String
            Get
                Return _NewCustomerMasterCustomerId
            End Get
            Set(ByVal value As String)
                _NewCustomerMasterCustomerId = value
            End Set
        End Property

        Public Overrides Property NewCustomerSubCustomerId() As Integer
            Get
                Return _NewCustomerSubCustomerId
            End Get
            Set(ByVal value As Integer)
                _NewCustomerSubCustomerId = value
            End Set
        End Property

        ''' <summary>
        '''   Award name
        ''' </summary>
        ''' <value>
        '''   String
        ''' </value>
        ''' <remarks>
        '''  Trailing spaces are trimmed
        ''' </remarks>
        Public Overrides Property AwardName As String
            Get
                Return MyBase.AwardName
            End Get

            Set(ByVal value As String)
                ' value must not be Nothing, since TrimEnd is called on it.
                MyBase.AwardName = value.TrimEnd()
            End Set
        End Property

        ''' <summary>
        '''   Award code
        ''' </summary>
        ''' <value>
        '''   String
        ''' </value>
        ''' <remarks>
        '''  Trailing spaces are trimmed
        ''' </remarks>
        Public Overrides Property AwardCode As String
            Get
                Return MyBase.AwardCode
            End Get

            Set(ByVal value As String)
                MyBase.AwardCode = value.TrimEnd()
            End Set
        End Property

        ''' <summary>
        '''   Indicates whether this object is able to be deleted
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks>
        ''' Function to check if a given award program can be deleted based on its relationship with other tables
        ''' If any detail is mapped then same can not be deleted
        ''' </remarks>
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim _CanDelete As Boolean = False
                'This function will be triggered from both form and filtered browser, so cases where this function is checked on to-be-inserted object and in browser
                If Me.IsNewObjectFlag Then Return MyBase.CanDelete
                _CanDelete = MyBase.CanDelete

                ' The database check runs only when the base class allows deletion. When details
                ' exist it also raises DeleteAwardObjectIssue.
                If _CanDelete AndAlso IsDetailExistForAward() Then
                    Return False
                End If

                Return _CanDelete

            End Get
        End Property

        Public Overrides ReadOnly Property ReviewStageCodeListForIndividual() As CALNENIX.API.Core.ICodeList
            Get
                If _ReviewStageCodeListForIndividual Is Nothing Then
                    _ReviewStageCodeListForIndividual = New CALNENIX.API.Core.CodeList

                    For Each Stage As IAwardProgramAwardReviewProcess In ReviewProcessList
                        ' Only stages whose reviewer type code is exactly "INDIVIDUAL" are listed.
                        If Stage.ReviewerTypeCodeString = "INDIVIDUAL" Then
                            _ReviewStageCodeListForIndividual.Add(Stage.ReviewStageCodeString, Stage.ReviewStageCode.Description)
                        End If
                    Next

                End If
                Return _ReviewStageCodeListForIndividual
            End Get
        End Property


#End Region

#Region "Methods"

        ''' <summary>
        '''  Called when a new object is being added 
        ''' </summary>
        ''' <remarks>
        ''' Set Year to current server year
        ''' </remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The award year defaults to the server clock's year.
            Me.AwardYear = [Global].App.ServerDateTime.Year
            ' Applies the flag-driven Required/ReadOnly state to a new row, as OnFillComplete does
            ' for loaded rows.
            SetRequiredEnableDiasable()
        End Sub

        ''' <summary>
        '''   Called after all properties  are filled
        ''' </summary>
        ''' <remarks>
        '''   This method is called in both lazy and non-lazy load scenarios
        ''' </remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetRequiredEnableDiasable()
        End Sub

        ''' <summary>
        '''   Sets defaults on a new award program
        ''' </summary>
        ''' <remarks>
        '''   Remember to call MyBase.SetDefaults if you override this method
        ''' </remarks>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            'Set Web enabled based on default setting in AwardProgramMaster
            If AwardProgramMaster IsNot Nothing Then
                ' This writes the base flag directly, bypassing the WebEnabledFlag setter. The
                ' Required/ReadOnly state of the display dates is therefore not updated here.
                MyBase.WebEnabledFlag = AwardProgramMaster.WebEnabledFlag
            End If
        End Sub

        ''' <summary>
        '''   Validates the object properties
        ''' </summary>
        ''' <remarks>
        '''   Remember to call MyBase.Validate
        ''' </remarks>
        Public Overrides Sub Validate()
            Dim ErrorMsg As StringBuilder = New StringBuilder

            CustomerInfo.CustomerValidator.Assert(Me, "OversightCommitteeId", "OversightCommitteeSubId", String.Empty, "OversightCommittee", Me.IsNewObjectFlag)

            ' Unset dates read as Date.MinValue. Mapping them to MaxValue lets an open date pass
            ' every "less than" check below. For example, with no nomination end date,
            ' NominationEndDate is MaxValue, so "end < begin" is False.
            Dim NominationEndDate As Date = Date.MaxValue
            Dim WebEndDate As Date = Date.MaxValue
            Dim InterimDecisionDate As Date = Date.MaxValue
            Dim FinalDecisionDate As Date = Date.MaxValue

            If Me.NominationEndDate <> Date.MinValue Then
                NominationEndDate = Me.NominationEndDate
            End If

            If Me.WebDisplayEndDate <> Date.MinValue Then
                WebEndDate = Me.WebDisplayEndDate
            End If

            'Raise validation error if nomination start date is of future and nominations are there fro award
            InvalidNominationDateIssue.Assert(If(Me.GetOriginalPropertyValue("NominationBeginDate") <> Me.NominationBeginDate AndAlso Me.NominationBeginDate > Date.Today AndAlso Me.Nominees.Count > 0, True, False), Me, "NominationBeginDate", "Nomination Begin Date cannot be greater than current date. Nominations exist for the Award.")

            If Me.InterimDecisionDate <> Date.MinValue Then
                InterimDecisionDate = Me.InterimDecisionDate
            End If

            ' With no final decision date, FinalDecisionDate stays MaxValue, so both the interim
            ' and the nomination-end checks pass.
            If Me.DecisionDate <> Date.MinValue Then
                FinalDecisionDate = Me.DecisionDate
            End If

            'Raise validation error if nomination end date is less than nomination start date
            InvalidNominationDateIssue.Assert(NominationEndDate < Me.NominationBeginDate, Me, "NominationEndDate", "Nomination End Date cannot be less than the Nomination Start Date.")

            'Raise validation error if final decision date is lesser than or equal to interim decision date 
            InvalidNominationDateIssue.Assert(If(Me.InterimDecisionDate <> Date.MinValue AndAlso (FinalDecisionDate <= InterimDecisionDate), True, False), _
                                              Me, "InterimDecisionDate", "Final Decision Date cannot be less than or equal to the Interim Decision Date.")

            'Raise validation error if decision date is less than Nomination End date
            InvalidNominationDateIssue.Assert(If(Me.NominationEndDate <> Date.MinValue AndAlso FinalDecisionDate < NominationEndDate, True, False), Me, "DecisionDate", "Final Decision Date cannot be less than the Nomination End Date.")


            ' ErrorMsg collects only web display date errors, and one issue is raised for all of
            ' them.
            If WebEnabledFlag Then
                'If award is web enabled then Web Display End date should not be less than Web Display Start date
                If WebEndDate.Date < WebDisplayBeginDate Then
                    ErrorMsg.Append("Web Display End Date cannot be less than Web Display Start Date.")
                End If
            Else
                'Web enabled is disabled then set undesired values as null
                Me.SetNull("WebDisplayBeginDate")
                Me.SetNull("WebDisplayEndDate")
            End If

            'Raise validation error if web enabled is true and web display dates are invalid
            InvalidWebDisplayDateIssue.Assert(If(WebEnabledFlag AndAlso ErrorMsg.Length > 0, True, False), Me, ErrorMsg.ToString)

            'Product is required if payment is required
            InvalidNominationDateIssue.Assert(If(PaymentRequiredFlag AndAlso ProductId <= 0, True, False), Me, "ProductID", "Product is required.")

            'If user changes MaxNomination field then trigger validation
            InvalidMaximumNomineesIssue.Assert(If(Me.GetOriginalPropertyValue("MaximumNominees") <> Me.MaximumNominees AndAlso Me.MaximumNominees > 0 AndAlso Me.MaximumNominees < Me.Nominees.Count, True, False), Me)

            ' The comparison runs only when Files is dirty. An empty string means no duplicates
            ' were found.
            Dim FileName As String = GetDuplicateFiles()
            'If File name already exists
            InvalidAwardPropertyValueIssue.Assert(Not String.IsNullOrEmpty(FileName), Me, "Files", String.Format("Duplicate File(s):{0}{1}", Environment.NewLine, FileName))

            'If user changes AwardWinnerCode field then trigger validation
            InvalidAwardPropertyValueIssue.Assert(If(String.IsNullOrEmpty(AwardWinnerTypeCodeString), False, Not IsValidWinnerTypeCode), Me, "AwardWinnerTypeCode", String.Format("Invalid AwardWinnerTypeCode. This Award {0} have nominee(s) other than {1}.", AwardName, AwardWinnerTypeCode.Description))

            ' Sponsors are cleared before base validation when the award is not sponsored.
            If Not SponsoredAwardFlag Then
                Me.Sponsors.RemoveAll()
            End If

            ' Base validation runs last, so it sees the nulled dates and the cleared sponsors.
            MyBase.Validate()

        End Sub

        Private Function IsValidWinnerTypeCode() As Boolean

            ' The query runs only when the winner type changed from its original value, the object
            ' is not being deleted, and nominees exist. In every other case the code is treated as
            ' valid.
            If Not Me.ObjectState = BusinessObjectState.Delete AndAlso Not String.IsNullOrEmpty(AwardWinnerTypeCodeString) _
                AndAlso Not CALNENIX.Common.Utilities.StringsEqual(AwardWinnerTypeCodeString, CALNENIX.Common.Functions.NVLString(Me.GetOriginalPropertyValue("AwardWinnerTypeCode"))) _
                AndAlso Nominees IsNot Nothing AndAlso Nominees.Count <> 0 Then

                Dim sql As New StringBuilder
                sql.Append("SELECT COUNT(1) FROM AWD_PROGRAM AP WITH (NOLOCK) ")                                                    'Select nominee type and nominee, join with customer
                sql.Append(" INNER JOIN AWD_NOMINEE AN WITH (NOLOCK) ON AN.AWARD_ID = AP.AWARD_ID ")
                sql.Append(" INNER JOIN CUSTOMER C WITH (NOLOCK) ON C.MASTER_CUSTOMER_ID = AN.MASTER_CUSTOMER_ID AND C.SUB_CUSTOMER_ID = AN.SUB_CUSTOMER_ID  ")
                sql.Append(" WHERE AP.AWARD_ID = " & Me.AwardId)

                'Count nominees whose record type does not match the winner type
                Select Case AwardWinnerTypeCodeString.ToUpper()
                    ' BOTH allows individuals and companies. ALL also allows subgroups.
                    Case "INDIVIDUAL"
                        sql.Append(" AND RECORD_TYPE <> 'I'")
                    Case "COMPANY"
                        sql.Append(" AND RECORD_TYPE <> 'C'")
                    Case "SUBGROUP"
                        sql.Append(" AND RECORD_TYPE <> 'S'")
                    Case "BOTH"
                        sql.Append(" AND RECORD_TYPE NOT IN ('I','C')")
                    Case "ALL"
                        sql.Append(" AND RECORD_TYPE NOT IN ('I','C','S')")
                    Case Else
                        ' Unrecognised winner type codes are accepted without a query.
                        Return True
                End Select

                Dim Result As Integer = AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(sql.ToString())
                ' Valid only when no nominee of this award has a record type outside the allowed
                ' set.
                Return Result = 0
            End If

            Return True

        End Function

        ''' <summary>
        ''' Add a nominee to the list of awarded award
        ''' </summary>
        ''' <param name="NomineeCustomerId">Nominee Master Customer id</param>
        ''' <param name="NomineeSubCustomerId">Nominee Sub Cust id</param>
        ''' <param name="RecognitionLevel">recognition level</param>
        ''' <remarks>On db this flow is already handled , Branches are added automatically on firing this procedure</remarks>
        Public Overrides Sub AddAwardedToAndSave(ByVal NomineeCustomerId As String, ByVal NomineeSubCustomerId As Integer, ByVal RecognitionLevel As String)

            ' A NomineeId of -1 selects the order flow, where the nominee is found or created by
            ' customer id rather than by nominee id.
            AddAwardedToAndSave(NomineeCustomerId, NomineeSubCustomerId, RecognitionLevel, -1)

        End Sub


        ''' <summary>
        ''' Save Award Nominee Info in DB
        ''' </summary>
        ''' <param name="NomineeCustomerId">Source master Customer ID</param>
        ''' <param name="NomineeSubCustomerId">Source Sub Customer ID</param>
        ''' <param name="RecognitionLevel">recognition level</param>
        ''' <param name="NomineeId">Nominee object ID get populated</param>
        ''' <remarks></remarks>
        Public Overrides Sub AddAwardedToAndSave(ByVal NomineeCustomerId As String, ByVal NomineeSubCustomerId As Integer, ByVal RecognitionLevel As String, ByVal NomineeId As Long)
            Dim _Nominee As IAwardNominee = Nothing
            Dim _FilterObjects As ListDictionary
            ' Nothing happens when the recognition level is not defined on this award.
            ' RecognitionLevel is used only for this check and is not stored on the nominee.
            Dim _recognition As IAwardProgramRecognition = Me.Recognitions.FindObject("RecognitionLevelCode", RecognitionLevel)

            If _recognition IsNot Nothing Then
                'Nominee Id is -1 that means Order Flow
                If NomineeId = -1 Then
                    ' Re-use an existing nominee object in new collection if it already exists
                    _FilterObjects = New ListDictionary()
                    _FilterObjects.Add("MasterCustomerId", NomineeCustomerId)
                    _FilterObjects.Add("SubCustomerId", NomineeSubCustomerId)

                    ' Loaded nominees are searched first. The database is consulted only on a
                    ' miss.
                    _Nominee = Me.Nominees.FindObject(_FilterObjects)

                    'Nominee is nothing because NomineeId is still -1 so need query db to insert it.
                    If _Nominee Is Nothing Then
                        If IsNomineeExist(NomineeCustomerId, NomineeSubCustomerId) Then
                            ' Refill the collection so an existing nominee row is reused instead
                            ' of being added a second time.
                            Me.Nominees.Fill(False, True, False)
                            _Nominee = Me.Nominees.FindObject(_FilterObjects)
                        End If
                        If _Nominee Is Nothing Then
                            'Save Nominee object with 'NomineeCustomerId' & 'NomineeSubCustomerId' passed in
                            _Nominee = Me.Nominees.AddNew()
                            _Nominee.MasterCustomerId = NomineeCustomerId
                            _Nominee.SubCustomerId = NomineeSubCustomerId
                            _Nominee.Conditions.RemoveAll()                     'If entered conditional object is not valid check on last save
                        End If
                    End If
                Else ' nominee Id is given 
                    ' When the given nominee id is not in the loaded Nominees, nothing is changed
                    ' or saved.
                    _Nominee = Me.Nominees.FindObject("AwardNomineeId", NomineeId)

                End If
                If _Nominee IsNot Nothing Then
                    ' The status is set and the nominees are saved immediately.
                    _Nominee.NomineeStatusCode.Code = "AWARDED"
                    Me.Nominees.Save()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Creates a new nomination for a Given Award
        ''' </summary>
        ''' <param name="NomineeMasterCustomerId">Master customer id of the nominee</param>
        ''' <param name="NomineeSubCustomerId">Sub customer id of the nominee</param>
        ''' <param name="NominatorMasterCustomerId">Master customer id of the nominator</param>
        ''' <param name="NominatorSubCustomerId">Sub customer id of the nominator</param>
        ''' <returns>Concatenated string of New NomineeID^new NominationID</returns>
        Public Overrides Function CreateNewNomination(ByVal NomineeMasterCustomerId As String, ByVal NomineeSubCustomerId As Integer, ByVal NominatorMasterCustomerId As String, ByVal NominatorSubCustomerId As Integer) As String

            Dim _Nomination As IAwardNomineeNomination = Nothing
            Dim _Nominee As IAwardNominee
            Dim _FilterObjects As ListDictionary
            Dim _newNominationIDString As String = String.Empty

            _FilterObjects = New ListDictionary()
            With _FilterObjects
                .Add("MasterCustomerId", NomineeMasterCustomerId)
                .Add("SubCustomerId", NomineeSubCustomerId)
                .Add("AwardId", AwardId)
            End With
            _Nominee = Me.Nominees.FindObject(_FilterObjects)
            _FilterObjects = Nothing

            'Add nominee if not available in nomination
            If _Nominee Is Nothing Then
                ' Nominees and nominations are only added in memory here. This method does not
                ' save them.
                _Nominee = Me.Nominees.AddNew()
                _Nominee.MasterCustomerId = NomineeMasterCustomerId
                _Nominee.SubCustomerId = NomineeSubCustomerId
                _Nominee.NomineeCreatedOnlineFlag = True
            Else
                'Nominee is available now check if nomination of given nominator is available
                _FilterObjects = New ListDictionary()
                With _FilterObjects
                    .Add("AwardNomineeId", _Nominee.AwardNomineeId)
                    .Add("MasterCustomerId", NominatorMasterCustomerId)
                    .Add("SubCustomerId", NominatorSubCustomerId)
                    .Add("AwardId", AwardId)
                End With
                _Nomination = _Nominee.Nominations.FindObject(_FilterObjects)
                _FilterObjects = Nothing
            End If

            ' When the nominator already has a nomination for this nominee, nothing is added and
            ' an empty string is returned.
            If _Nomination Is Nothing Then
                ' Do not set fields used for validation via code. Calling frm will do screen level blank validation as in nomination page.
                _Nomination = _Nominee.Nominations.AddNew()
                _Nomination.MasterCustomerId = NominatorMasterCustomerId
                _Nomination.SubCustomerId = NominatorSubCustomerId
                _Nomination.AddDefaultAttachments(False)
                _Nomination.AddDefaultQuestions()
                ' The result has the form nomineeId^nominationId. For example, nominee 12 and
                ' nomination 34 give "12^34".
                _newNominationIDString = _Nominee.AwardNomineeId & "^"
                _newNominationIDString = _newNominationIDString & _Nomination.AwardNomineeNominationId
            End If

            Return _newNominationIDString

        End Function

        Public Overrides Function CanCopyReviewers(ByVal ReviewStageFrom As String, ByVal ReviewStageTo As String) As Boolean

            Dim bValid As Boolean = False
            'Review stage from and to shouldn't be same
            bValid = String.Equals(ReviewStageFrom, ReviewStageTo, StringComparison.InvariantCultureIgnoreCase)

            InvalidAwardPropertyValueIssue.Assert(bValid, Me, "CopyReviewer", "Review Stage From and To cannot be same.")
            If bValid Then Return False

            ' True when the From stage has no INDIVIDUAL entry.
            bValid = Me.ReviewProcessList.Cast(Of CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess)().Where(Function(p) (p.ReviewStageCodeString = ReviewStageFrom AndAlso p.ReviewerTypeCodeString = "INDIVIDUAL")).FirstOrDefault() Is Nothing

            InvalidAwardPropertyValueIssue.Assert(bValid, Me, "ReviewerType", "Invalid 'Review Stage From'. It's reviewer type should be Individual.")
            If bValid Then Return False


            bValid = Me.ReviewProcessList.Cast(Of CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess)().Where(Function(p) (p.ReviewStageCodeString = ReviewStageTo AndAlso p.ReviewerTypeCodeString = "INDIVIDUAL")).FirstOrDefault() Is Nothing

            InvalidAwardPropertyValueIssue.Assert(bValid, Me, "ReviewerType", "Invalid 'Review Stage To'. It's reviewer type should be Individual.")
            ' Returns True only when the two stages differ and both have an INDIVIDUAL entry in
            ' ReviewProcessList. The From/To comparison ignores case, but the list lookups compare
            ' stage codes exactly.
            Return Not bValid

        End Function


        ''' <summary>
        ''' Add Reviewer to the given stage code
        ''' </summary>
        ''' <param name="TargetReviewStage">Stage code to be update on target</param>
        ''' <param name="MasterCustomerId">Master Customer Id</param>
        ''' <param name="SubCustomerId">sub customer id</param>
        ''' <returns>Boolean to indicate success and failure </returns>
        Public Overrides Function AddReviewerToProcessStage(ByVal TargetReviewStage As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
            Dim _Reviewer As IAwardProgramReviewer
            Dim _FoundReviewStage As IAwardProgramAwardReviewProcess

            'Check if review process exists
            _FoundReviewStage = Me.ReviewProcessList.Cast(Of CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcess)().Where(Function(p) (p.ReviewStageCodeString = TargetReviewStage)).FirstOrDefault()

            ' Nothing is added when the stage is not found or the reviewer is already on it.
            If _FoundReviewStage IsNot Nothing AndAlso Not _FoundReviewStage.IsReviewerExists(MasterCustomerId, SubCustomerId) Then
                'Add reviewer to that list
                _Reviewer = _FoundReviewStage.Reviewers.AddNew()
                _Reviewer.MasterCustomerId = MasterCustomerId
                _Reviewer.SubCustomerId = SubCustomerId
                'Add reviewer status
                If String.IsNullOrEmpty(_Reviewer.ReviewerStatusCodeString) Then
                    _Reviewer.ReviewerStatusCode.Code = "INVITED"
                End If
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Gets the number of nominees
        ''' </summary>
        ''' <returns>returns the integer with total number of nominees against award</returns>
        Public Overrides Function GetNomineesCount() As Integer

            Dim _RowCount As Integer
            Dim _QueryResult As IQueryResult = Nothing
            Dim RowCountRequest As RowCountRequest = New RowCountRequest("AWD_NOMINEE")
            With RowCountRequest
                .Tables.Add("AWD_NOMINEE", "AWD_NOMINEE")
                .QueryParameters.Add("AWD_NOMINEE", "AWARD_ID", "P_AWARD_ID", AwardId)
            End With

            _QueryResult = [Global].App.Execute(RowCountRequest)
            ' The count stays 0 when the query fails or does not return exactly one row.
            If _QueryResult.Success AndAlso _QueryResult.DataSet IsNot Nothing AndAlso _QueryResult.DataSet.Tables.Count > 0 AndAlso _QueryResult.DataSet.Tables(0).Rows.Count = 1 AndAlso _QueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                _RowCount = CInt(_QueryResult.DataSet.Tables(0).Rows(0)(0))
            End If
            Return _RowCount

        End Function

#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Keeps field state in line with the current flags. AwardDate and AwardYear are read-only
        ''' while inactive, ProductId while payment is not required.
        ''' </summary>
        Private Sub SetRequiredEnableDiasable()
            Me.Required("WebDisplayBeginDate") = WebEnabledFlag

            Me.ReadOnly("WebDisplayBeginDate") = Not WebEnabledFlag
            Me.ReadOnly("WebDisplayEndDate") = Not WebEnabledFlag
            Me.ReadOnly("ProductId") = Not PaymentRequiredFlag
            Me.ReadOnly("AwardYear") = Not ActiveFlag
            Me.ReadOnly("AwardDate") = Not ActiveFlag
        End Sub

        ''' <summary>
        '''   Used for checking relationships before deleting an award
        ''' </summary>
        ''' <remarks>Code inspired and modified from 8.7 Services availability- RelationshipChecker class</remarks>
        Private Function IsDetailExistForAward() As Boolean
            Dim _completed As Boolean

            Dim ds As DataSet = Nothing
            Dim rs As New CALNENIX.DataAccess.RequestSet
            rs.Add(New CALNENIX.DataAccess.SimpleRequest("CanDelete", "SELECT DBO.[udf_CanDeleteAwardDetail](" & CALNENIX.Common.Functions.QuoteString(OrganizationId) & ", " & CALNENIX.Common.Functions.QuoteString(OrganizationUnitId) & ", " & AwardId & ")", Nothing))

            ds = [Global].GetDataSet(rs)
            If ds.Tables(0).Rows.Count > 0 Then
                ' A result of "N" makes this return True, which means details exist and deletion
                ' is blocked. Any other value, or no row, returns False.
                _completed = (ds.Tables(0).Rows(0)(0) = "N")
            End If

            ' The issue is raised only when details exist.
            DeleteAwardObjectIssue.Assert(_completed, Me, "Award Detail", "Detail exist, cannot delete this Award.")

            Return _completed

        End Function

        ''' <summary>
        '''   Used for getting nominator Nominees Counts
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetNominatorNomineesCount() As Integer

            Dim sql As New StringBuilder
            sql.Append(" SELECT COUNT(DISTINCT AN.AWARD_NOMINEE_ID) FROM AWD_NOMINEE AN WITH (NOLOCK) INNER JOIN AWD_NOMINEE_NOMINATION ANN WITH (NOLOCK) ON AN.AWARD_NOMINEE_ID = ANN.AWARD_NOMINEE_ID ")
            sql.Append(" WHERE AN.AWARD_ID =" & AwardId)
            ' Only submitted and in-review nominations count, so drafts are excluded.
            sql.Append(" AND NOMINATION_STATUS_CODE IN ('SUBMITTED', 'IN_REVIEW') ")

            Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(sql.ToString())

        End Function

        ''' <summary>
        ''' Get the count of submitted and in-review nominations
        ''' </summary>
        ''' <returns>Returns nomination count</returns>
        Private Function GetNominationsCount() As Integer

            Dim _RowCount As Integer
            Dim _QueryResult As IQueryResult = Nothing
            Dim RowCountRequest As RowCountRequest = New RowCountRequest("AWD_NOMINEE_NOMINATION")
            With RowCountRequest
                .Tables.Add("AWD_NOMINEE_NOMINATION", "AWD_NOMINEE_NOMINATION")
                .QueryParameters.Add("AWD_NOMINEE_NOMINATION", "AWARD_ID", "P_AWARD_ID", AwardId)
                ' SUBMITTED or IN_REVIEW, the same statuses as the nominee count query.
                .QueryParameters.Add(New ParameterItem("AWD_NOMINEE_NOMINATION", "NOMINATION_STATUS_CODE", "NOMINATION_STATUS_CODE", "SUBMITTED", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.None, True))
                .QueryParameters.Add(New ParameterItem("AWD_NOMINEE_NOMINATION", "NOMINATION_STATUS_CODE", "NOMINATION_STATUS_CODE1", "IN_REVIEW", ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or, False, True))
            End With

            _QueryResult = [Global].App.Execute(RowCountRequest)
            If _QueryResult.Success AndAlso _QueryResult.DataSet IsNot Nothing AndAlso _QueryResult.DataSet.Tables.Count > 0 AndAlso _QueryResult.DataSet.Tables(0).Rows.Count = 1 AndAlso _QueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                _RowCount = CInt(_QueryResult.DataSet.Tables(0).Rows(0)(0))
            End If
            Return _RowCount

        End Function

        ''' <summary>
        ''' Find if Nominee is already there in Nominee list
        ''' </summary>
        ''' <param name="NomineeCustomerId">Master Customer Id to be search for</param>
        ''' <param name="NomineeSubCustomerId">sub customer id to be search for</param>
        ''' <returns></returns>
        Private Function IsNomineeExist(ByVal NomineeCustomerId As String, ByVal NomineeSubCustomerId As Integer) As Boolean
            Dim _Filter As New System.Collections.Hashtable
            ' Keys are database column names, unlike the property names used with FindObject.
            _Filter.Add("AWARD_ID", Me.AwardId)
            _Filter.Add("MASTER_CUSTOMER_ID", NomineeCustomerId)
            _Filter.Add("SUB_CUSTOMER_ID", NomineeSubCustomerId)
            Return AwardCommon.IsRecordExist("AWD_NOMINEE", _Filter, Nothing)
        End Function

        ''' <summary>
        ''' Gets the file name of duplicate files.
        ''' </summary>
        ''' <returns>Returns file names, one per line, against which duplicate files are noticed</returns>
        Private Function GetDuplicateFiles() As String

            'Prepare file name string for which duplicate file is exist
            If Files.IsDirty Then
                Dim FileName As StringBuilder = New StringBuilder

                ' Pairwise comparison of every file name with each later one. A name appearing
                ' three times is listed three times, once for each of the pairs (0,1), (0,2) and
                ' (1,2).
                For i As Integer = 0 To Me.Files.Count - 1
                    For j As Integer = i + 1 To Me.Files.Count - 1
                        If Files.Item(i).FileName = Files.Item(j).FileName Then
                            FileName.AppendFormat(" - {0}{1}", Files.Item(i).FileName, Environment.NewLine)
                        End If
                    Next
                Next

                Return FileName.ToString
            End If

            Return String.Empty

        End Function

#End Region

    End Class

End Namespace
