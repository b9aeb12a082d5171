' Extends the generated customer-certification business object with the rules for one customer's
' enrollment in a certification. Property setters check new values against the certification
' definition, the customer and the current user, and push changes into dependent dates and into
' read-only and required flags. Status drives the lifecycle: assigning CertificationCode picks a
' starting status, and the CertificationStatusCode setter fills the registration,
' process-expiration and completion dates. Certify, DeCertify, CalculateCertificationStatus and
' CancelRegistration write status through MyBase and so skip those cascades. Validate checks date
' ordering and committee consistency, and creates requirement rows for a pending record that has
' none. CreateAnOrder links a CRT product order whose first line number GetCommands writes back on
' save, while reanalysis, requirement refresh, renewal and expiration lookup run stored procedures
' and turn failures into validation issues.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ApplicationInfo

Namespace CertificationInfo
    <Serializable()>
    Public Class CertificationCustomerCertification
        Inherits CALNENIX.API.Generated.CertificationInfo.CertificationCustomerCertification

        ''' <summary>
        ''' Order created by CreateAnOrder; GetCommands reads it to decide whether to append an
        ''' order-line update, so it stays Nothing unless CreateAnOrder found a matching product.
        ''' </summary>
        Private _OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
        ''' <summary>
        ''' Backing list for CommitteeTypeList, built on first read and then reused for the life of
        ''' the instance.
        ''' </summary>
        Private _MappedValueList As CALNENIX.API.Core.ICodeList = Nothing
        ''' <summary>
        ''' Last certification code list returned by CertificationCodeList; the
        ''' CertificationTypeCode setter also refreshes it when the type changes.
        ''' </summary>
        Private _CertificationCodeList As CALNENIX.API.Core.ICodeList
        ''' <summary>
        ''' Set to True only while the ProcessExpirationDate setter moves an EXPIRED record back to
        ''' PENDING, so that the PENDING branch of the status setter does not recompute the process
        ''' dates just entered.
        ''' </summary>
        Private _IsProcessExpirationDateManuallyChanged As Boolean

#Region "Constructors"
        ''' <summary>
        ''' Deserialization constructor; all stored state is restored by the generated base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its owning collection instead of building
        ''' a new row.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region 'Constructors

#Region "Public Overridable Properties"
        ''' <summary>
        ''' This property needs to be overridden if we want to specify the value/member list.
        ''' </summary>
        ''' <value>Nothing</value>
        ''' <returns>If CommitteeType exists</returns>
        ''' <remarks></remarks>
        Public Overrides Property CommitteeType As String
            Get
                ' CommitteeType has no storage of its own and is derived from AdhocCommitteeFlag,
                ' so the two always agree.
                If AdhocCommitteeFlag = True Then
                    Return "ADHOC"
                Else
                    Return "USECOMSYS"
                End If
            End Get
            Set(value As String)
                ' Any value other than exactly ADHOC, Nothing included, selects the committee
                ' system, and the flag's setter then removes adhoc committee rows.
                If value = "ADHOC" Then
                    AdhocCommitteeFlag = True
                Else
                    AdhocCommitteeFlag = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns the list of comittee types.
        ''' </summary>
        ''' <value></value>
        ''' <returns>List  possible contexts for mapping.</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CommitteeTypeList() As ICodeList
            Get
                ' The codes added here are the same two strings the CommitteeType getter returns,
                ' so a bound list always contains the current value.
                If _MappedValueList Is Nothing Then
                    _MappedValueList = New CodeList
                    _MappedValueList.Add("ADHOC", "Ad hoc")
                    _MappedValueList.Add("USECOMSYS", "Use Committee System")
                End If
                Return _MappedValueList
            End Get
        End Property

        ''' <summary>
        ''' Returns the list of valid certification codes for a particular Certification Type
        ''' </summary>
        ''' <value>List of valid title codes.</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CertificationCodeList() As ICodeList
            Get
                Dim cert As CALNENIX.API.Core.CertificationCode = Nothing
                ' Falls back to the generic CERTIFICATION context when no certification type has
                ' been chosen yet.
                Dim context As String = "CERTIFICATION"
                ' Only a new record with a resolved customer gets a freshly built list; a loaded
                ' record returns whatever list its CertificationCode object already holds.
                If Me.IsNewObjectFlag AndAlso Me.CustomerInfo IsNot Nothing Then
                    If Not String.IsNullOrWhiteSpace(CertificationTypeCodeString) Then
                        context = CertificationTypeCodeString
                    End If
                    ' Builds a fresh code list from this object, the customer's RecordType and the
                    ' chosen context.
                    cert = New CALNENIX.API.Core.CertificationCode(Nothing, Nothing, Me, Me.CustomerInfo.RecordType, context)
                    _CertificationCodeList = cert.List

                    ' The code object's list is replaced only when the new list has entries. An
                    ' empty or Nothing result leaves CertificationCode.List unchanged, but that
                    ' empty result is still what this property returns.
                    If _CertificationCodeList IsNot Nothing Then
                        If _CertificationCodeList.Count > 0 Then
                            ' Clear and Add are applied to the existing List object, so
                            ' CertificationCode keeps the same list instance while its contents
                            ' now match the new list.
                            CertificationCode.List.Clear()
                            For Each oCodeEntry As CodeEntry In _CertificationCodeList
                                CertificationCode.List.Add(oCodeEntry)
                            Next
                        End If
                    End If
                Else
                    _CertificationCodeList = CertificationCode.List
                End If
                Return _CertificationCodeList
            End Get
        End Property

        ''' <summary>
        ''' Allows the property to return values that require additional information
        ''' such as decriptions that are not on the same object.
        ''' </summary>
        ''' <returns>String value of the label</returns>
        ''' <remarks>String</remarks>
        Public Overrides ReadOnly Property CommitteeLabelNameInfo() As String
            Get
                ' Yields an empty string rather than Nothing when no committee is resolved.
                If CommitteeInfo IsNot Nothing Then
                    Return CommitteeInfo.LabelName
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' Allows the property to return values that require additional information
        ''' such as decriptions that are not on the same object.
        ''' </summary>
        ''' <returns>String value of the label</returns>
        ''' <remarks>String</remarks>
        Public Overrides ReadOnly Property CertificationTypeDescription() As String
            Get
                ' The description is the raw type code string itself; no lookup of a longer text
                ' is made.
                Return Me.CertificationTypeCodeString
            End Get
        End Property

        ''' <summary>
        ''' Allows the property to return values that require additional information
        ''' such as decriptions that are not on the same object.
        ''' </summary>
        ''' <returns>String value of the label</returns>
        ''' <remarks>String</remarks>
        Public Overrides ReadOnly Property CertificationStatusDescription() As String
            Get
                ' As with the type description, the raw status code string is returned unchanged.
                Return Me.CertificationStatusCodeString
            End Get
        End Property

        ''' <summary>
        ''' Holds the id of the order in which the item is ordered from.
        ''' </summary>
        ''' <value>A string max 30 characters value of OrderNumber</value>
        ''' <remarks>OrderNumber as string</remarks>
        Public Overrides Property OrderNumber() As String
            Get
                Return MyBase.OrderNumber
            End Get
            Set(ByVal value As String)
                ' The base value is stored first so that the check below reads the new order
                ' number.
                MyBase.OrderNumber = value
                ' The order-line check is skipped until both parts of the order reference are set,
                ' that is, a non-empty number and a line number above zero.
                If OrderNumber.Length > 0 AndAlso OrderLineNumber > 0 Then
                    ' The asserted condition is the failing case. The issue applies when the order
                    ' line is outside the CRT subsystem, its status is not A, or its parent
                    ' product differs from the certification code.
                    InvalidOrderDetailIssue.Assert(Not OrderDetail.Subsystem = "CRT" OrElse OrderDetail.LineStatusCodeString <> "A" OrElse OrderDetail.ParentProduct <> CertificationCodeString, Me, "InValidOrderDetail")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the Id number of the order line on which the subscription is ordered from.
        ''' </summary>
        ''' <value>A int Numeric value of OrderLineNumber</value>
        ''' <remarks>OrderLineNumber as int</remarks>
        Public Overrides Property OrderLineNumber() As Integer
            Get
                Return MyBase.OrderLineNumber
            End Get
            Set(ByVal value As Integer)
                ' Mirrors the OrderNumber setter, so the same order-line check runs whichever half
                ' of the reference is assigned last.
                MyBase.OrderLineNumber = value
                If OrderNumber.Length > 0 AndAlso OrderLineNumber > 0 Then
                    InvalidOrderDetailIssue.Assert(Not OrderDetail.Subsystem = "CRT" OrElse OrderDetail.LineStatusCodeString <> "A" OrElse OrderDetail.ParentProduct <> CertificationCodeString, Me, "InValidOrderDetail")
                End If
            End Set
        End Property

        ''' <summary>
        '''Contains the user Id of the person that approved this certification.
        ''' </summary>
        ''' <value>A string max 30 characters value of ApprovedBy</value>
        ''' <remarks>ApprovedBy as string</remarks>
        Public Overrides Property ApprovedBy() As String
            Get
                Return MyBase.ApprovedBy
            End Get
            Set(ByVal value As String)
                MyBase.ApprovedBy = value
                ' The approver must equal the current user's id, and the check runs after the
                ' value is stored. Certify and ModifyCertificationDate write ApprovedBy through
                ' MyBase and so never reach this assertion.
                InvalidCertificationIssue.Assert(Not CALNENIX.Common.Utilities.StringsEqual(ApprovedBy, [Global].App.Context.UserId), Me, "Certification Approved By must be same with User Id.", "ApprovedBy")
            End Set
        End Property

        ''' <summary>
        ''' Contains the application date for a certification.
        ''' </summary>
        ''' <value>A datetime value of ApplicationDate</value>
        ''' <remarks>ApplicationDate as datetime</remarks>
        Public Overrides Property ApplicationDate() As Date
            Get
                Return MyBase.ApplicationDate
            End Get
            Set(ByVal value As Date)
                MyBase.ApplicationDate = value
                ' Without an application process, the registration date follows the application
                ' date. Assigning it through the RegistrationDate property also recalculates the
                ' process expiration and grace dates.
                If (Not Me.CertificationInfo Is Nothing) AndAlso (Not Me.CertificationInfo.ApplicationProcessFlag) Then
                    RegistrationDate = ApplicationDate
                End If
            End Set
        End Property

        ''' <summary>
        ''' Indicates whether or not the certification is handled completely  through a custom committee functionality.
        ''' </summary>
        ''' <value>A boolen value of AdhocCommitteeFlag</value>
        ''' <remarks>AdhocCommitteeFlag as boolean</remarks>
        Public Overrides Property AdhocCommitteeFlag() As Boolean
            Get
                Return MyBase.AdhocCommitteeFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.AdhocCommitteeFlag = value
                ' Switching to adhoc clears and locks the committee customer fields. Clearing them
                ' goes through their setters, which validate only when CommitteeInfo resolves.
                If AdhocCommitteeFlag = True Then
                    CommitteeMasterCustomer = ""
                    CommitteeSubCustomer = 0
                    MyBase.ReadOnly("CommitteeMasterCustomer") = True
                    MyBase.ReadOnly("CommitteeSubCustomer") = True
                Else
                    If Committees.Count > 0 Then
                        ' Adhoc committee rows are removed back to front so each RemoveAt index
                        ' stays valid. Validate rejects a non-adhoc certification that still has
                        ' committee rows.
                        For i As Integer = Committees.Count - 1 To 0 Step -1
                            Committees.RemoveAt(i)
                        Next
                    End If
                    MyBase.ReadOnly("CommitteeMasterCustomer") = False
                    MyBase.ReadOnly("CommitteeSubCustomer") = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the foreign id of the Product.
        ''' </summary>
        ''' <value>A long numeric value for ProductId</value>
        ''' <remarks>ProductId As long</remarks>
        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                MyBase.ProductId = value
                ' A ProductId of zero or less means no product, and the product check is skipped.
                If MyBase.ProductId > 0 Then
                    ' The issue applies when the product is outside CRT, not valid, not available
                    ' to orders, not in status A, or has a parent product other than the
                    ' certification code. GetProductInfo filters on the same parent-product rule.
                    InvalidProductIssue.Assert(Not Product.SubsystemString = "CRT" OrElse Not Product.ValidFlag OrElse Not Product.AvailableToOrdersFlag OrElse Product.ProductStatusCodeString <> "A" OrElse Product.ParentProduct <> CertificationCodeString, Me,
                                           "InValidProduct")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Contains the value of Certification Code that uniquely identify a certification.
        ''' </summary>
        ''' <value>Code object of Corresonding certification code</value>
        ''' <remarks>Code object of certification code</remarks>
        Public Overrides Property CertificationCode() As ICode
            Get
                Return MyBase.CertificationCode
            End Get
            Set(ByVal value As ICode)
                MyBase.CertificationCode = value
                ' An empty code skips every check and only raises a change notification, so
                ' clearing the code leaves the type and status as they are.
                If Not String.IsNullOrEmpty(MyBase.CertificationCodeString) Then
                    ' Each check keeps its failing condition in a local, so the three assertions
                    ' report separately and the defaulting below runs only when all three pass.
                    Dim isOrganizationInvalid As Boolean
                    Dim isCustomerTypeInvalid As Boolean
                    Dim isCertificationInvalid As Boolean

                    isOrganizationInvalid = Not (CALNENIX.Common.Utilities.StringsEqual(OrganizationId, Me.BusinessContext.OrgId) AndAlso CALNENIX.Common.Utilities.StringsEqual(OrganizationUnitId, Me.BusinessContext.OrgUnitId))
                    InvalidCertificationIssue.Assert(isOrganizationInvalid,
                                                Me, "Certification organizationId and OrganizationUnitId must be same with organizationId and OrganizationUnitId.", "OrganizationId")

                    ' The customer's record type must match the definition's customer type. A
                    ' mismatch reports a message that names the required type, and the field
                    ' reported is RecordType.
                    isCustomerTypeInvalid = Not (CALNENIX.Common.Utilities.StringsEqual(Me.CustomerInfo.RecordType,
                                                Me.CertificationInfo.CustomerTypeCodeString))
                    InvalidCertificationIssue.Assert(isCustomerTypeInvalid, Me, MyBase.CertificationCodeString + " can be registered only by customer of type " + Me.CertificationInfo.CustomerTypeCodeString + ".", "RecordType")

                    isCertificationInvalid = Not ((CALNENIX.Common.Utilities.StringsEqual(CertificationCodeString,
                        Me.CertificationInfo.CertificationCode)))
                    InvalidCertificationIssue.Assert(isCertificationInvalid, Me, MyBase.CertificationCodeString + " is an invalid certification.", "CertificationCode")

                    ' Only a fully valid code copies the definition's type and picks the starting
                    ' status.
                    If (Not isOrganizationInvalid) AndAlso (Not isCustomerTypeInvalid) AndAlso (Not isCertificationInvalid) Then
                        ' Assigned through the CertificationTypeCode property. When the type
                        ' differs, that setter resets the code object and rebuilds the code list.
                        CertificationTypeCode = Me.CertificationInfo.CertificationTypeCode

                        ' Status is assigned through the overridden setter rather than MyBase, so
                        ' its checks and date cascades apply to the starting status. The starting
                        ' status is UNDER_REVIEW under an application process and PENDING
                        ' otherwise.
                        If (Not Me.CertificationInfo Is Nothing) AndAlso Me.CertificationInfo.ApplicationProcessFlag Then
                            CertificationStatusCode = CertificationStatusCode.List("UNDER_REVIEW").ToCodeObject
                        Else
                            CertificationStatusCode = CertificationStatusCode.List("PENDING").ToCodeObject
                        End If
                    End If
                Else
                    MyBase.NotifyPropertyChanged("CertificationCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Contains the value of CertificationType.
        ''' </summary>
        ''' <value>Code object of Corresponding certification type</value>
        ''' <remarks>Code object of certification type</remarks>
        Public Overrides Property CertificationTypeCode() As ICode
            Get
                Return MyBase.CertificationTypeCode
            End Get
            Set(ByVal value As ICode)
                ' Compares the current type code with value.ToString() ignoring case. Only a real
                ' change resets the chosen code and rebuilds the list, so assigning the same type
                ' again keeps the code.
                If String.Compare(MyBase.CertificationTypeCode.Code, value.ToString(), True) <> 0 Then
                    MyBase.CertificationTypeCode = value
                    CertificationCode.ResetCodeValue()
                    ' Reading CertificationCodeList rebuilds the list for the new type on new
                    ' records; on loaded records it just returns the code object's list.
                    _CertificationCodeList = CertificationCodeList
                End If
                ' After any assignment, the type must equal the definition's type. The check is
                ' skipped while the type is empty or no definition is loaded.
                If CertificationTypeCodeString.Length > 0 Then
                    If Not Me.CertificationInfo Is Nothing Then
                        InvalidCertificationIssue.Assert(Not CALNENIX.Common.Utilities.StringsEqual(CertificationTypeCodeString,
                                                   Me.CertificationInfo.CertificationTypeCodeString), Me, MyBase.CertificationTypeCodeString + " is an invalid certification type.", "CertificationTypeCode")
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Contains the certification status code like Pending,Under Review,Not Approved etc.
        ''' </summary>
        ''' <value>Code object of Corresponding certification status code</value>
        ''' <remarks>Code object of certification status code</remarks>
        Public Overrides Property CertificationStatusCode() As ICode
            Get
                Return MyBase.CertificationStatusCode
            End Get
            Set(ByVal value As ICode)
                Dim CertificationStatusValid As Boolean
                ' The previous status is captured before the base is updated, because the PENDING
                ' branch treats a return from UNDER_REVIEW or NOT_APPROVED differently.
                Dim OldCertificationStatusCode As String = ""
                OldCertificationStatusCode = MyBase.CertificationStatusCodeString
                MyBase.CertificationStatusCode = value

                ' The IsCertificationStatusValid functions return True when the new status is not
                ' allowed, and that is the condition the assertion reports.
                CertificationStatusValid = IsCertificationStatusValidForNewRecord()
                InvalidCertificationIssue.Assert(CertificationStatusValid,
                                                Me,
                                                "certification status can't set to " + MyBase.CertificationStatusCodeString + " .", "CertificationStatusCode")

                ' For a new record the second check always returns False, which overwrites the
                ' first result. So the cascade below is skipped only when an existing record under
                ' an application process moves to a status other than PENDING or NOT_APPROVED.
                If Not CertificationStatusValid Then
                    CertificationStatusValid = IsCertificationStatusValidForExistingRecord()
                    InvalidCertificationIssue.Assert(CertificationStatusValid,
                                                Me,
                                                "certification status can't set to " + MyBase.CertificationStatusCodeString + " .", "CertificationStatusCode")
                End If

                If Not (CertificationStatusValid) Then
                    ' The registration date becomes required by default, and only the UNDER_REVIEW
                    ' case lifts that again.
                    If Not Me.Required("RegistrationDate") Then
                        Me.Required("RegistrationDate") = True
                    End If
                    Select Case CertificationStatusCodeString
                        ' These statuses have no registration yet. Clearing the date through the
                        ' property also reruns CalculateProcessExpirationDate, which for a
                        ' non-PENDING status only clears process dates under an UNLIMITED or empty
                        ' completion option.
                        Case "UNDER_REVIEW", "NOT_APPROVED"
                            RegistrationDate = Nothing
                            If CertificationStatusCodeString = "UNDER_REVIEW" Then
                                Me.Required("RegistrationDate") = False
                            End If
                        Case "PENDING"
                            ' Coming back from review or rejection only reopens the registration
                            ' date for entry and leaves the process dates alone.
                            If OldCertificationStatusCode = "UNDER_REVIEW" OrElse OldCertificationStatusCode = "NOT_APPROVED" Then
                                Me.ReadOnly("RegistrationDate") = False
                            Else
                                ' A Date set to Nothing equals Date.MinValue, so an unset
                                ' registration defaults to the application date. That assignment
                                ' itself recalculates the process dates through the
                                ' RegistrationDate setter.
                                If RegistrationDate = Nothing Then
                                    RegistrationDate = ApplicationDate
                                End If
                                ' Loaded records lock the registration date once they are pending,
                                ' while new records keep it editable.
                                If Not IsNewObjectFlag Then
                                    Me.ReadOnly("RegistrationDate") = True
                                Else
                                    Me.ReadOnly("RegistrationDate") = False
                                End If
                                ' Skipped while the ProcessExpirationDate setter is reviving an
                                ' EXPIRED record, so a manually entered expiration is not
                                ' overwritten.
                                If Not _IsProcessExpirationDateManuallyChanged Then
                                    CalculateProcessExpirationDate()
                                End If
                            End If
                        Case "COMPLETED"
                            ' The completion date uses the date of the open financial batch for
                            ' the organization and unit, falling back to server time. The
                            ' expiration date is computed afterwards because
                            ' CalculateCertificationExpirationDate compares its result with this
                            ' completion date.
                            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                                CertificationCompletionDate =
                                    [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                            Else
                                CertificationCompletionDate = [Global].App.ServerDateTime
                            End If
                            CertificationExpirationDate = CalculateCertificationExpirationDate()

                    End Select

                    ' The status date is stamped on every change that reaches this point. The
                    ' field is unlocked just long enough to write it through MyBase and is then
                    ' locked again.
                    Me.ReadOnly("CertificationStatusDate") = False
                    MyBase.CertificationStatusDate = [Global].App.ServerDateTime
                    Me.ReadOnly("CertificationStatusDate") = True
                End If
            End Set
        End Property


        ''' <summary>
        ''' Contains the certification registration date. This is the date it is accepted as a valid claim. It is changed automatically based on logic associted with CertificatoinStatusCode property.
        ''' </summary>
        ''' <value>A datetime value of RegistrationDate</value>
        ''' <remarks>RegistrationDate as datetime</remarks>
        Public Overrides Property RegistrationDate() As Date
            Get
                Return MyBase.RegistrationDate
            End Get
            Set(ByVal value As Date)
                ' Every registration change, including clearing it to Date.MinValue, recalculates
                ' the process expiration and grace dates.
                MyBase.RegistrationDate = value
                CalculateProcessExpirationDate()
            End Set
        End Property

        ''' <summary>
        ''' Contains the completion date for the certification. If the completion date is manually controlled by the certification the certification can set  change the date through UI otherwise the data is populated by the system when the certification is marked completed.
        ''' </summary>
        ''' <value>A datetime value of CertificationCompletionDate</value>
        ''' <remarks>CertificationCompletionDate as datetime</remarks>
        Public Overrides Property CertificationCompletionDate() As Date
            Get
                Return MyBase.CertificationCompletionDate
            End Get
            Set(ByVal Value As Date)
                ' The field is unlocked before the write so system assignments succeed. Afterwards
                ' it stays editable only when the definition marks completion manually.
                Me.ReadOnly("CertificationCompletionDate") = False
                MyBase.CertificationCompletionDate = Value
                Me.ReadOnly("CertificationCompletionDate") = Not Me.CertificationInfo.MarkCompletionManuallyFlag
            End Set
        End Property

        ''' <summary>
        ''' Contains the CustomerId of the CertificationCustomerCertification.
        ''' </summary>
        ''' <value>A string of max 30 characters long value of MasterCustomerId</value>
        ''' <remarks>MasterCustomerId as string</remarks>
        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.MasterCustomerId = value
                ' Validation waits until the customer resolves. These checks mirror those in
                ' SubCustomerId, so either half of the customer id can be set last.
                If (Not Me.CustomerInfo Is Nothing) Then
                    ' IsActiveCustomer maps the status through the CUSTOMER_STATUS application
                    ' code. The issue applies when that code is missing or its Option2 is not
                    ' ACTIVE.
                    InvalidCustomerIssue.Assert(Not IsActiveCustomer(Me.CustomerInfo.CustomerStatusCodeString), Me, "ActiveCustomer")

                    ' The record-type check applies only when the parent object is a
                    ' certification; without such a parent it is skipped.
                    If (Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ICertification) Then
                        Dim certificationCustomerType As String = DirectCast(Me.ParentObject, ICertification).CustomerTypeCodeString
                        InvalidCustomerIssue.Assert(Not CALNENIX.Common.Utilities.StringsEqual(Me.CustomerInfo.RecordType, certificationCustomerType), Me, "CustomerRecordType")
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Contains the sub CustomerId of the CertificationCustomerCertification.
        ''' </summary>
        ''' <value>A numeric value of SubCustomerId</value>
        ''' <remarks>SubCustomerId as int</remarks>
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal value As Integer)
                MyBase.SubCustomerId = value
                ' Runs the same active-status and record-type checks as the MasterCustomerId
                ' setter.
                If (Not Me.CustomerInfo Is Nothing) Then
                    InvalidCustomerIssue.Assert(Not IsActiveCustomer(Me.CustomerInfo.CustomerStatusCodeString), Me, "ActiveCustomer")

                    If (Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ICertification) Then
                        Dim certificationCustomerType As String = DirectCast(Me.ParentObject, ICertification).CustomerTypeCodeString
                        InvalidCustomerIssue.Assert(Not CALNENIX.Common.Utilities.StringsEqual(Me.CustomerInfo.RecordType, certificationCustomerType), Me, "CustomerRecordType")
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Contains the CustomerId of the certification committee.
        ''' </summary>
        ''' <value>A string  max 30 characters long value of CommitteeMasterCustomerId</value>
        ''' <remarks>CommitteeMasterCustomerId as string</remarks>
        Public Overrides Property CommitteeMasterCustomer() As String
            Get
                Return MyBase.CommitteeMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.CommitteeMasterCustomer = value
                ' Once the committee customer resolves, it must be active and must be flagged as a
                ' committee.
                If (Not Me.CommitteeInfo Is Nothing) Then
                    InvalidCustomerIssue.Assert(Not IsActiveCustomer(Me.CommitteeInfo.CustomerStatusCodeString), Me, "ActiveCommittee")
                    InvalidCustomerIssue.Assert(Not Me.CommitteeInfo.IsCustomerACommittee, Me, "CommitteeRecordType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Contains the Subcustomer Id of the certification committee.
        ''' </summary>
        ''' <value>A numeric value of CommitteeSubCustomerId</value>
        ''' <remarks>CommitteeSubCustomerId as int</remarks>
        Public Overrides Property CommitteeSubCustomer() As Integer
            Get
                Return MyBase.CommitteeSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.CommitteeSubCustomer = value
                ' Runs the same two committee checks as CommitteeMasterCustomer.
                If (Not Me.CommitteeInfo Is Nothing) Then
                    InvalidCustomerIssue.Assert(Not IsActiveCustomer(Me.CommitteeInfo.CustomerStatusCodeString), Me, "ActiveCommittee")
                    InvalidCustomerIssue.Assert(Not Me.CommitteeInfo.IsCustomerACommittee, Me, "CommitteeRecordType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Contains the date process or expiration take place for a certification.
        ''' </summary>
        ''' <value>A datetime value of ProcessExpirationDate</value>
        ''' <remarks>ProcessExpirationDate as datetime</remarks>
        Public Overrides Property ProcessExpirationDate() As Date
            Get
                Return MyBase.ProcessExpirationDate
            End Get
            Set(ByVal value As Date)
                Dim ReadOnlyStatus As Boolean = False
                MyBase.ProcessExpirationDate = value
                ' Only a future date can revive an expired certification. Moving the process
                ' expiration past the current server time on an EXPIRED record sets it back to
                ' PENDING, while a past or cleared date leaves the status alone.
                If MyBase.ProcessExpirationDate > [Global].App.ServerDateTime Then
                    If CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "EXPIRED") Then
                        ' The status lock is saved and restored around the change, so this path
                        ' works even when the field is read-only and leaves the lock as it found
                        ' it.
                        ReadOnlyStatus = Me.ReadOnly("CertificationStatusCode")
                        _IsProcessExpirationDateManuallyChanged = True
                        Me.ReadOnly("CertificationStatusCode") = False
                        ' Changes the Code of the existing status object rather than assigning a
                        ' new code object.
                        CertificationStatusCode.Code = CertificationStatusCode.List("PENDING").Code
                        Me.ReadOnly("CertificationStatusCode") = ReadOnlyStatus
                        _IsProcessExpirationDateManuallyChanged = False
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read-only flags are applied after the base builds the row. SetReadOnlyProperty also runs
        ''' after a fill in OnFillComplete.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetReadOnlyProperty()
        End Sub

#End Region 'Public Overridable Properties

#Region "Private Methods"

        ''' <summary>
        ''' Validates date fields.
        ''' </summary>
        ''' <remarks></remarks>
        ''' 
        Private Sub ValidateDates()
            ' An unset date is Date.MinValue throughout, and each assertion receives the condition
            ' for the failing case. Registration is required except while the status is
            ' UNDER_REVIEW or NOT_APPROVED.
            InvalidCertificationIssue.Assert((DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0) AndAlso Not CALNENIX.Common.Utilities.StringInArr(CertificationStatusCodeString, New String() {"UNDER_REVIEW", "NOT_APPROVED"}), Me, "Registration date cannot be null if CertificationStatusCode not in ('UNDER_REVIEW','NOT_APPROVED')", "RegistrationDate")
            ' Ordering rules checked below: registration not before application, process
            ' expiration not before registration, grace not before process expiration, and both
            ' certification expiration and completion not before registration.
            InvalidDateIssue.Assert(((Not (DateTime.Compare(ApplicationDate, DateTime.MinValue) = 0) AndAlso Not (DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(RegistrationDate, ApplicationDate) < 0)), Me, "Application-Registration")
            InvalidDateIssue.Assert(((Not (DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(RegistrationDate, ApplicationDate) < 0)), Me, "Registration-Application")
            InvalidDateIssue.Assert(((Not (DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0) AndAlso Not (DateTime.Compare(ProcessExpirationDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(ProcessExpirationDate, RegistrationDate) < 0)), Me, "Registration-ProcessExpiration")
            InvalidDateIssue.Assert(((Not (DateTime.Compare(ProcessExpirationDate, DateTime.MinValue) = 0) AndAlso Not (DateTime.Compare(ProcessGraceDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(ProcessGraceDate, ProcessExpirationDate) < 0)), Me, "ProcessExpiration-ProcessGrace")
            InvalidDateIssue.Assert(((Not (DateTime.Compare(ProcessGraceDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(ProcessGraceDate, ProcessExpirationDate) < 0)), Me, "ProcessGrace-ProcessExpiration")
            InvalidDateIssue.Assert(((Not (DateTime.Compare(CertificationExpirationDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(CertificationExpirationDate, RegistrationDate) < 0)), Me, "Expiration-Registration")

            InvalidDateIssue.Assert(((Not (DateTime.Compare(CertificationCompletionDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(CertificationCompletionDate, RegistrationDate) < 0)), Me, "Completion-Registration")

            ' Completion is bounded by the grace date when one exists, otherwise by the process
            ' expiration, and only the date part of completion is compared. For example, grace
            ' date D with completion on D plus one day raises Completion-ProcessGrace.
            If DateTime.Compare(ProcessGraceDate, DateTime.MinValue) <> 0 Then
                InvalidDateIssue.Assert(((Not (DateTime.Compare(CertificationCompletionDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(ProcessGraceDate, CertificationCompletionDate.Date) < 0)), Me, "Completion-ProcessGrace")
            Else
                ' An unset completion date compares as Date.MinValue and so never fails this
                ' check.
                InvalidDateIssue.Assert(((Not (DateTime.Compare(ProcessExpirationDate, DateTime.MinValue) = 0)) AndAlso (Date.Compare(ProcessExpirationDate, CertificationCompletionDate.Date) < 0)), Me, "Completion-ProcessExpiration")
            End If
        End Sub

        Public Overrides Sub Validate()
            ' Base validation runs first and the date rules second, so ValidationIssues holds both
            ' before the requirement-generation test below reads its count.
            MyBase.Validate()
            ValidateDates()
            ' The committee flag and the committee rows must agree: adhoc needs at least one
            ' committee row, and the committee system allows none.
            InvalidCertificationIssue.Assert((AdhocCommitteeFlag = True AndAlso Committees.Count = 0), Me, "For Committee type 'Adhoc' adhoc commtitee members should exists.", "AdhocCommitteeFlag")
            InvalidCertificationIssue.Assert((AdhocCommitteeFlag <> True AndAlso Committees.Count > 0), Me, "For Committee type 'Committee' adhoc commtitee members should not exists.", "oAdhocCommitteeFlagIssue")
            ' Requirements are generated only for a PENDING record that has none and has raised no
            ' issue so far, so an invalid record never gains requirement rows.
            If Requirements.Count = 0 AndAlso CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "PENDING") AndAlso Me.ValidationIssues.Count = 0 Then
                CreateCustomerCertificationRequirement()
            End If
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Property-change notifications stay off for the rest of the fill, including the
            ' read-only setup, and are turned back on at the end.
            Me.DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetReadOnlyProperty()
            ' SetReadOnlyProperty unlocks the type, so it is locked again here and a loaded
            ' certification's type cannot be edited.
            Me.ReadOnly("CertificationTypeCode") = True
            Me.DisableNotifyPropertyChange = False
        End Sub
        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet

            ' Any extra command is appended after the base set's own commands.
            Dim Rs As CALNENIX.DataAccess.RequestSet = MyBase.GetCommands()
            If Not _OrderMaster Is Nothing Then
                ' The line number is written only while this object still has none and the order
                ' from CreateAnOrder has at least one line.
                If OrderLineNumber = 0 AndAlso _OrderMaster.Details.Count > 0 Then
                    Rs.Add(GetUpdateCommandToUpdateCRTOrderLineNo())
                End If
            End If

            ' The cached CertificationCode list is cleared on every save so later lookups reload
            ' it.
            [Global].App.CodeCache.Clear("CertificationCode")

            Return Rs
        End Function

#End Region 'Private Methods

#Region "Public Methods"

        ''' <summary>
        ''' Creates an order to hold the Product.
        ''' </summary>
        Public Overrides Function CreateAnOrder() As Boolean
            ' The product must be a CRT product whose code and parent product both equal the
            ' certification code.
            Dim oProduct As IProduct = GetProductInfo(CertificationCodeString, CertificationCodeString)
            If Not oProduct Is Nothing Then
                ' Creates the order for this customer through the Orders collection. Dirty lines
                ' are removed before the details are counted.
                _OrderMaster = Orders.CreateNewOrder(oProduct.ProductId, MasterCustomerId, SubCustomerId, 0)
                If _OrderMaster.IsDirtyLineExists Then
                    _OrderMaster.RemoveDirtyOrderLines()
                End If

                If Not _OrderMaster Is Nothing Then
                    ' Success requires at least one order line. Product and order fields are
                    ' unlocked only while they are copied. OrderNumber is set while
                    ' OrderLineNumber is still zero, so its order-line check is skipped, and
                    ' GetCommands later stores the first line's number.
                    If _OrderMaster.Details.Count > 0 Then
                        SetProductReadOnly(False)
                        ' ProductId goes through its overridden setter, so the product check runs
                        ' against the product just found.
                        ProductId = oProduct.ProductId
                        ProductCode = oProduct.ProductCode
                        ParentProduct = oProduct.ParentProduct
                        Subsystem = oProduct.SubsystemString
                        SetProductReadOnly(True)

                        SetOrderReadOnly(False)
                        OrderNumber = _OrderMaster.OrderNumber
                        SetOrderReadOnly(True)
                        Return True
                    ElseIf _OrderMaster.Details.Count = 0 Then
                        Orders.Remove(_OrderMaster)
                    End If

                End If

            End If
            Return False
        End Function
        ''' <summary>
        ''' ModifyCertificationDate method modifies the certification completion date 
        ''' and approvedby field when all the requirements has been either waived or completed.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ModifyCertificationDate() As Boolean
            ' Collects the requirements in COMPLETED status. The approver is stamped only when
            ' every requirement is completed and the certification itself is COMPLETED.
            Dim FoundCompletedCertification() As CALNENIX.API.Core.IBusinessObject = Requirements.FindAll("RequirementStatusCode", "COMPLETED")
            If FoundCompletedCertification IsNot Nothing Then
                If FoundCompletedCertification.Length = Requirements.Count AndAlso CALNENIX.Common.Utilities.StringsEqual(MyBase.CertificationStatusCodeString.ToString(), "COMPLETED") Then
                    ' ApprovedBy is written through MyBase, which bypasses the current-user
                    ' assertion in the overridden setter. The completion date is unlocked here and
                    ' left editable.
                    MyBase.ReadOnly("CertificationCompletionDate") = False
                    MyBase.ReadOnly("ApprovedBy") = False
                    MyBase.ApprovedBy = [Global].App.Context.UserId
                    MyBase.ReadOnly("ApprovedBy") = True
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Certify method marks all of the requirements for a certification as
        ''' Completed or Waived  then sets the CertificationCompletionDate, CertificationStatusCode and ApprovedBy.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Certify() As Boolean
            ' The expiration-date lock is saved so it can be restored exactly; the other fields
            ' are relocked to fixed states at the end.
            Dim CertificationExpirationDateReadOnlyStatus As Boolean = Me.ReadOnly("CertificationExpirationDate")
            ' Holds the requirements whose status is COMPLETED. Certify proceeds only when their
            ' number equals Requirements.Count.
            Dim UnCompletedCertification() As CALNENIX.API.Core.IBusinessObject = Requirements.FindAll("RequirementStatusCode", "COMPLETED")

            If UnCompletedCertification IsNot Nothing Then
                If UnCompletedCertification.Length = Requirements.Count Then
                    MyBase.ReadOnly("CertificationStatusCode") = False
                    MyBase.ReadOnly("CertificationStatusDate") = False
                    MyBase.ReadOnly("CertificationCompletionDate") = False
                    MyBase.ReadOnly("ApprovedBy") = False
                    MyBase.ReadOnly("CertificationExpirationDate") = False
                    ' Status and completion date are written through MyBase, which skips the
                    ' setter cascades. Both must be set before
                    ' CalculateCertificationExpirationDate runs, because it reads both.
                    MyBase.CertificationStatusCode = MyBase.CertificationStatusCode.List("COMPLETED").ToCodeObject
                    MyBase.CertificationStatusDate = [Global].App.ServerDateTime
                    If CertificationInfo.MarkCompletionManuallyFlag Then
                        ' With manual completion, the date is the latest CompletedDate among the
                        ' requirement details; otherwise it is the server time.
                        MyBase.CertificationCompletionDate = CalculateCertificationCompletionDate(MyBase.Requirements)
                    Else
                        MyBase.CertificationCompletionDate = [Global].App.ServerDateTime
                    End If
                    MyBase.CertificationExpirationDate = CalculateCertificationExpirationDate()
                    MyBase.ApprovedBy = [Global].App.Context.UserId
                    MyBase.ReadOnly("CertificationExpirationDate") = CertificationExpirationDateReadOnlyStatus
                    MyBase.ReadOnly("CertificationStatusCode") = True
                    MyBase.ReadOnly("CertificationStatusDate") = True
                    ' The completion date stays editable only under manual completion, matching
                    ' the rule in the CertificationCompletionDate setter.
                    MyBase.ReadOnly("CertificationCompletionDate") = Not CertificationInfo.MarkCompletionManuallyFlag
                    MyBase.ReadOnly("ApprovedBy") = True
                    Return True
                End If
            End If
            Return False
        End Function
        ''' <summary>
        ''' Finds the latest CompletedDate across all requirement details and falls back to server
        ''' time when none is found.
        ''' </summary>
        Private Function CalculateCertificationCompletionDate(ByVal Requirments As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements) As Date
            Dim HodCertificationCompletionDate As Date
            Dim i As Integer
            Dim j As Integer
            If Requirments.Count > 0 Then
                For i = 0 To Requirments.Count - 1
                    If Not Requirments(i).Details Is Nothing Then
                        If Requirments(i).Details.Count > 0 Then
                            ' Sorting each requirement's details newest first puts its latest date
                            ' at index j, which is never assigned and stays 0. The sort reorders
                            ' the details collection itself.
                            Requirments(i).Details.Sort("CompletedDate", ListSortDirection.Descending)
                            ' The running maximum starts unset at Date.MinValue. For example,
                            ' requirements whose latest dates are D and D plus five days yield D
                            ' plus five days.
                            If Date.Compare(HodCertificationCompletionDate, DateTime.MinValue) = 0 Then
                                HodCertificationCompletionDate = Requirments(i).Details(j).CompletedDate
                            ElseIf HodCertificationCompletionDate < Requirments(i).Details(j).CompletedDate Then
                                HodCertificationCompletionDate = Requirments(i).Details(j).CompletedDate
                            End If
                        End If
                    End If
                Next
            End If
            ' With no details, or only unset dates, the result falls back to server time, so
            ' Certify never stores Date.MinValue from here.
            If HodCertificationCompletionDate = DateTime.MinValue Then
                HodCertificationCompletionDate = [Global].App.ServerDateTime
            End If
            Return HodCertificationCompletionDate
        End Function

        ''' <summary>
        ''' deCertify set certification status back to PENDING and clears all the certification status fields.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function DeCertify() As Boolean
            ' Reopens the status fields, resets the status to PENDING through MyBase without
            ' cascades, and clears the completion date, expiration date and approver. Always
            ' returns True.
            MyBase.ReadOnly("CertificationStatusCode") = False
            MyBase.ReadOnly("CertificationStatusDate") = False
            MyBase.ReadOnly("CertificationCompletionDate") = False
            MyBase.ReadOnly("ApprovedBy") = False

            MyBase.CertificationStatusCode = MyBase.CertificationStatusCode.List("PENDING").ToCodeObject
            MyBase.CertificationStatusDate = [Global].App.ServerDateTime
            MyBase.CertificationCompletionDate = DateTime.MinValue
            MyBase.CertificationExpirationDate = DateTime.MinValue
            MyBase.ApprovedBy = ""

            MyBase.ReadOnly("CertificationStatusCode") = True
            MyBase.ReadOnly("CertificationStatusDate") = True
            MyBase.ReadOnly("CertificationCompletionDate") = True
            MyBase.ReadOnly("ApprovedBy") = True

            Return True

        End Function

        ''' <summary>
        ''' ReAnlyzeCertification method compares the available requirements with the ones that the certifcation already has requirements of.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ReAnalyzeCertification() As Boolean
            ' Runs CrtReAnalyze_sp for this customer and certification. False means the procedure
            ' failed and a validation issue was added.
            If PopulateReanalyzeInformation(MasterCustomerId, SubCustomerId, CertificationCodeString, RegistrationDate, ApplicationDate, ApprovedBy) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' UpdateCertificationToCurrentRequirement compares the available requirements to the certificaiton requirement records
        ''' and adds requirements for all missing requirements, it excludes requirement category or certifications.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function UpdateCertificationToCurrentRequirement() As Boolean
            ' Runs CrtUpdReqtoCurrReq_SP. False means the call failed and a validation issue was
            ' added.
            If PopulateCurrentRequirements(MasterCustomerId, SubCustomerId, CertificationCodeString, RegistrationDate, ApplicationDate) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' CreateRenewal method creates an exact copy of the current certification with new application date and certification id.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function CreateRenewal() As Boolean
            ' Runs CRT_Renewal_SP. False is returned when the call fails or reports an error
            ' message.
            If CreateRenewalInformation(MasterCustomerId, SubCustomerId, CertificationCodeString, RegistrationDate, ApplicationDate) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' IsCertificationStatusValidForExistingRecord checks if CertificationStatusCode can be changed to given code.
        ''' </summary>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Overrides Function IsCertificationStatusValidForExistingRecord() As Boolean
            Dim CertificationStatusValid As Boolean = False

            ' New records always yield False. For an existing record under an application process,
            ' True, the not-allowed case, means any status except PENDING or NOT_APPROVED. Without
            ' an application process the result is always False.
            If Not IsNewObjectFlag Then
                If (Not Me.CertificationInfo Is Nothing) AndAlso Me.CertificationInfo.ApplicationProcessFlag Then
                    CertificationStatusValid = Not CALNENIX.Common.Utilities.StringInArr(CertificationStatusCodeString, New String() {"PENDING", "NOT_APPROVED"})
                End If
            End If
            Return CertificationStatusValid
        End Function

        ''' <summary>
        ''' IsCertificationStatusValidForNewRecord checks if CertificationStatusCode can be set to given code while inserting.
        ''' </summary>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Overrides Function IsCertificationStatusValidForNewRecord() As Boolean
            Dim CertificationStatusValid As Boolean = False
            ' Existing records always yield False. A new record under an application process may
            ' take PENDING, UNDER_REVIEW or NOT_APPROVED, and otherwise only PENDING. True marks
            ' any other status.
            If IsNewObjectFlag Then
                If (Not Me.CertificationInfo Is Nothing) AndAlso Me.CertificationInfo.ApplicationProcessFlag Then
                    CertificationStatusValid =
                            Not CALNENIX.Common.Utilities.StringInArr(CertificationStatusCodeString, New String() {"PENDING", "UNDER_REVIEW", "NOT_APPROVED"})
                Else
                    CertificationStatusValid = Not CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "PENDING")
                End If
            End If
            Return CertificationStatusValid
        End Function

        ''' <summary>
        ''' CalculateCertificationStatus reanalyzes and certificaiton status date if there is gap between certifcation requirements 
        ''' and certificationCustomerRequirements.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function CalculateCertificationStatus() As Boolean
            ' A process expiration before today's server date, with the time dropped, marks the
            ' record EXPIRED through MyBase with a fresh status date. An unset date, or one of
            ' today or later, reanalyzes instead and returns that result; for example, yesterday
            ' expires, today reanalyzes.
            If Not ProcessExpirationDate = DateTime.MinValue AndAlso ProcessExpirationDate < [Global].App.ServerDateTime.Date Then
                MyBase.ReadOnly("CertificationStatusCode") = False
                MyBase.ReadOnly("CertificationStatusDate") = False
                MyBase.CertificationStatusCode = MyBase.CertificationStatusCode.List("EXPIRED").ToCodeObject
                MyBase.CertificationStatusDate = [Global].App.ServerDateTime
                MyBase.ReadOnly("CertificationStatusCode") = True
                MyBase.ReadOnly("CertificationStatusDate") = True
            Else
                Return ReAnalyzeCertification()
            End If
            Return True
        End Function
        Public Overrides Function CancelRegistration() As Boolean
            ' A second cancel does nothing. The status date is stamped only on the first call, and
            ' True is returned either way.
            If Not CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "CANCELLED") Then
                MyBase.ReadOnly("CertificationStatusCode") = False
                MyBase.ReadOnly("CertificationStatusDate") = False
                MyBase.CertificationStatusCode = MyBase.CertificationStatusCode.List("CANCELLED").ToCodeObject
                MyBase.CertificationStatusDate = [Global].App.ServerDateTime
                MyBase.ReadOnly("CertificationStatusCode") = True
                MyBase.ReadOnly("CertificationStatusDate") = True
            End If
            Return True
        End Function

        ''' <summary>
        ''' Returns Update Request to sql table
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetUpdateCommandToUpdateCRTOrderLineNo() As CALNENIX.Interfaces.IRequest
            Dim oUR As New CALNENIX.DataAccess.UpdateRequest()

            ' Updates Order_Line_No in this object's table to the first order line's number. The
            ' row is matched on certification code, customer ids, order number and product; string
            ' values go through QuoteString and numeric ids are appended as text.
            With oUR
                .TableName = Schema.TableName
                .AddColumn("Order_Line_No", CStr(_OrderMaster.Details(0).OrderLineNumber))
                .AddCondition("certification_code =" & CALNENIX.Common.Functions.QuoteString(CertificationCodeString))
                .AddCondition("master_customer_id =" & CALNENIX.Common.Functions.QuoteString(MasterCustomerId.ToString()))
                .AddCondition("sub_customer_id =" & SubCustomerId.ToString())
                .AddCondition("Order_No =" & CALNENIX.Common.Functions.QuoteString(OrderNumber))
                .AddCondition("product_id =" & ProductId.ToString())
            End With
            Return oUR
        End Function

        ''' <summary>
        ''' Sets Read only properties if needed 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadOnlyProperty()
            ' Baseline locks applied on build and after fill: product, order, approver, status
            ' date and completion date are locked, and the type is editable. Status-specific flags
            ' for inserts or updates follow.
            SetProductReadOnly(True)
            SetOrderReadOnly(True)
            Me.ReadOnly("ApprovedBy") = True
            Me.ReadOnly("CertificationTypeCode") = False
            Me.ReadOnly("CertificationStatusDate") = True
            Me.ReadOnly("CertificationCompletionDate") = True
            If IsNewObjectFlag Then
                SetReadOnlyOnInsert()
            Else
                SetReadOnlyOnUpdate()
            End If
        End Sub

        Private Sub SetOrderReadOnly(ByVal Disabled As Boolean)
            ' Locks or unlocks both parts of the order reference together; CreateAnOrder opens
            ' them only while it writes them.
            Me.ReadOnly("OrderNumber") = Disabled
            Me.ReadOnly("OrderLineNumber") = Disabled
        End Sub

        Private Sub SetProductReadOnly(ByVal Disabled As Boolean)
            ' Locks or unlocks the four product fields as a group, as CreateAnOrder needs when it
            ' copies a product.
            Me.ReadOnly("ProductId") = Disabled
            Me.ReadOnly("ProductCode") = Disabled
            Me.ReadOnly("ParentProduct") = Disabled
            Me.ReadOnly("Subsystem") = Disabled
        End Sub

        ''' <summary>
        ''' Sets read only property for an insert
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadOnlyOnInsert()
            Me.ReadOnly("CertificationStatusDate") = True
            ' Insert rules: process expiration stays locked until a registration date exists;
            ' registration is editable and required only for PENDING; grace is editable only with
            ' a registration date and PENDING status.
            Me.ReadOnly("ProcessExpirationDate") = (DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0)
            Me.ReadOnly("RegistrationDate") = Not CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "PENDING")
            Me.Required("RegistrationDate") = CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "PENDING")
            Me.ReadOnly("ProcessGraceDate") = Not (DateTime.Compare(RegistrationDate, DateTime.MinValue) <> 0 AndAlso CertificationStatusCodeString = "PENDING")
        End Sub

        Private Sub SetReadOnlyOnUpdate()
            Dim parentCertification As ICertification = Nothing
            ' The rules use the parent certification when the parent is one, or CertificationInfo
            ' when there is no parent. Any other parent type skips every flag below.
            If (Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ICertification) Then
                parentCertification = DirectCast(Me.ParentObject, ICertification)
            ElseIf (Me.ParentObject Is Nothing) Then
                parentCertification = Me.CertificationInfo
            End If
            If Not parentCertification Is Nothing Then
                ' Status is editable only while UNDER_REVIEW or NOT_APPROVED, and the application
                ' date only while registration is unset.
                Me.ReadOnly("CertificationStatusCode") = Not CALNENIX.Common.Utilities.StringInArr(CertificationStatusCodeString, New String() {"UNDER_REVIEW", "NOT_APPROVED"})
                Me.ReadOnly("ApplicationDate") = Not (DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0)
                ' Registration is editable when it is unset and PENDING, or when the status is
                ' UNDER_REVIEW under an application process.
                Me.ReadOnly("RegistrationDate") = Not ((DateTime.Compare(RegistrationDate, DateTime.MinValue) = 0 AndAlso CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "PENDING")) OrElse (parentCertification.ApplicationProcessFlag AndAlso CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "UNDER_REVIEW")))
                Me.ReadOnly("ProcessGraceDate") = True
                ' Process expiration becomes editable and required once registration is set under
                ' the SPECIFIC completion option. Certification expiration is editable when
                ' already set or under SPECIFIC.
                Me.ReadOnly("ProcessExpirationDate") = Not (DateTime.Compare(RegistrationDate, DateTime.MinValue) <> 0 AndAlso CALNENIX.Common.Utilities.StringsEqual(parentCertification.CompletionOptionCodeString, "SPECIFIC"))
                Me.Required("ProcessExpirationDate") = (DateTime.Compare(RegistrationDate, DateTime.MinValue) <> 0 AndAlso CALNENIX.Common.Utilities.StringsEqual(parentCertification.CompletionOptionCodeString, "SPECIFIC"))
                Me.ReadOnly("CertificationExpirationDate") = Not (DateTime.Compare(CertificationExpirationDate, DateTime.MinValue) <> 0 OrElse CALNENIX.Common.Utilities.StringsEqual(parentCertification.CompletionOptionCodeString, "SPECIFIC"))
                ' A transcript id is editable and required only for COMPLETED certifications.
                Me.ReadOnly("TrnCusTranscriptId") = Not CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "COMPLETED")
                Me.Required("TrnCusTranscriptId") = CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "COMPLETED")
            End If
        End Sub

        Private Function GetProductInfo(ByVal ProductCode As String, ByVal ParentProduct As String) As IProduct
            ' Fills a read-only Products collection filtered to subsystem CRT and the given code
            ' and parent. The first match is returned, or Nothing when there is none.
            Dim oProducts As IProducts = Me.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products")
            With oProducts
                .Filter.Add("Subsystem", "CRT")
                .Filter.Add("ProductCode", ProductCode)
                .Filter.Add("ParentProduct", ParentProduct)
                .Fill()
            End With
            If oProducts.Count > 0 Then
                Return oProducts(0)
            Else
                Return Nothing
            End If

        End Function

        Private Function IsActiveCustomer(CustomerStatus As String) As Boolean
            ' The status is upper-cased before the CUS/CUSTOMER_STATUS lookup. A customer is
            ' active only when that code's Option2 equals ACTIVE, and an unknown status counts as
            ' inactive.
            Dim oCodeEntry As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode _
                ("CUS", "CUSTOMER_STATUS", CustomerStatus.ToUpper)
            If oCodeEntry Is Nothing OrElse Not CALNENIX.Common.Utilities.StringsEqual(oCodeEntry.Option2, "ACTIVE") Then Return False
            Return True
        End Function

        Private Sub CalculateProcessExpirationDate()
            ' Both dates are unlocked for the writes and locked again at the end on every path, so
            ' after this call they are read-only until SetReadOnlyProperty changes them.
            Me.ReadOnly("ProcessGraceDate") = False
            Me.ReadOnly("ProcessExpirationDate") = False
            If Not Me.CertificationInfo Is Nothing Then
                ' An UNLIMITED or empty completion option clears both process dates.
                If CALNENIX.Common.Utilities.StringInArr(CertificationInfo.CompletionOptionCodeString, New String() {"UNLIMITED", ""}) Then
                    ProcessExpirationDate = Nothing
                    ProcessGraceDate = Nothing
                End If
            End If
            ' Only PENDING certifications under a SPECIFIC completion option get computed dates.
            ' Expiration is registration plus CompletionOptionMonths, and grace is expiration plus
            ' GraceMonths, or the expiration itself when GraceMonths is not positive. For example,
            ' 12 and 3 months give expiration at 12 and grace at 15 months after registration.
            If CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "PENDING") AndAlso Not Me.CertificationInfo Is Nothing AndAlso CALNENIX.Common.Utilities.StringsEqual(CertificationInfo.CompletionOptionCodeString, "SPECIFIC") Then
                ' AddMonths clamps to the last day of a shorter month. The status is PENDING here,
                ' so the revival branch of the ProcessExpirationDate setter does not apply.
                ProcessExpirationDate = RegistrationDate.AddMonths(CertificationInfo.CompletionOptionMonths)
                If CertificationInfo.GraceMonths > 0 Then
                    ProcessGraceDate = ProcessExpirationDate.AddMonths(CertificationInfo.GraceMonths)
                Else
                    ProcessGraceDate = ProcessExpirationDate
                End If
            End If
            Me.ReadOnly("ProcessGraceDate") = True
            Me.ReadOnly("ProcessExpirationDate") = True
        End Sub

        Private Function CalculateCertificationExpirationDate() As DateTime
            ' This local shadows the property and is never assigned, so every fallback return is
            ' Date.MinValue.
            Dim CertificationExpirationDate As Date
            Dim NewCertificationExpirationDate As Date
            If CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "COMPLETED") Then
                ' The procedure runs only for COMPLETED status with a registration date set.
                If DateTime.Compare(RegistrationDate, DateTime.MinValue) <> 0 AndAlso DateTime.Compare(RegistrationDate, DateTime.MinValue) <> 0 Then
                    Dim Result As CALNENIX.SqlObjects.IQueryResult
                    Dim ExpirationDateRequest As CALNENIX.SqlObjects.IQueryRequest = GetStoredProcedureRequest()
                    Result = [Global].App.Execute(ExpirationDateRequest)
                    ' A failed call returns Nothing, which for a Date is Date.MinValue.
                    If Result.Success Then
                        ' The @op_exp_date output comes back as a row of the ParameterReturnValues
                        ' table; an empty value leaves the new date unset.
                        If CBool(Not (Result.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@op_exp_date'")(0)("ParameterValue") = "")) Then
                            NewCertificationExpirationDate = CDate(Result.DataSet.Tables("ParameterReturnValues").Select("ParameterName='@op_exp_date'")(0)("ParameterValue"))
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End If
            If CALNENIX.Common.Utilities.StringsEqual(CertificationStatusCodeString, "COMPLETED") Then
                ' The procedure's date is used only when it is not before the stored completion
                ' date. Completion D with a result of D plus two years returns that result, while
                ' an unset result falls through to Date.MinValue.
                If Date.Compare(NewCertificationExpirationDate, MyBase.CertificationCompletionDate) >= 0 Then
                    Return NewCertificationExpirationDate
                End If
            End If
            Return CertificationExpirationDate
        End Function

        Private Function GetStoredProcedureRequest() As CALNENIX.SqlObjects.IQueryRequest

            Dim procedureRequest As CALNENIX.SqlObjects.IStoredProcedureRequest
            Dim cert_Id As String = Nothing


            ' Inputs are the certification code, a reference date, and the organization and unit;
            ' the three outputs are read back by name from the result.
            procedureRequest = New StoredProcedureRequest("GetCrtExpDate_SP")

            procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_cert_code", CertificationCodeString, ParameterDirection.Input))

            ' The reference date is the expiration date of CertificationCustomerCertificationInfo
            ' when that object exists, otherwise this record's completion date.
            If Not CertificationCustomerCertificationInfo Is Nothing Then
                procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_cert_date", CertificationCustomerCertificationInfo.CertificationExpirationDate, ParameterDirection.Input))
            Else
                procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_cert_date", CertificationCompletionDate, ParameterDirection.Input))
            End If

            procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_org_id", OrganizationId, ParameterDirection.Input))

            procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_org_unit_id", OrganizationUnitId, ParameterDirection.Input))

            procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("@op_exp_date", "", ParameterDirection.Output))
            procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("op_ErrorNo", "", ParameterDirection.Output))
            procedureRequest.InvocationParameters.Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))

            ' Return reqest object
            Return New QueryRequest(procedureRequest, Nothing)

        End Function


        Private Sub CreateCustomerCertificationRequirement()
            Dim CertificationRequirement As ICertificationCustomerRequirement = Nothing
            Dim CertificationRequirementDetail As ICertificationCustomerRequirementDetail = Nothing
            ' Builds customer requirements from the definition, skipping any whose ValidToDate is
            ' set and before today's server date. One that ended yesterday is left out, while one
            ' ending today is kept.
            For Each Requirement As ICertificationRequirement In CertificationInfo.Requirements
                If Not Requirement.ValidToDate = DateTime.MinValue AndAlso Requirement.ValidToDate.Date < [Global].App.ServerDateTime.Date Then
                    Continue For
                End If
                CertificationRequirement = Requirements.AddNew
                With CertificationRequirement
                    .RequirementId = .RequirementId.List(Requirement.RequirementId).ToCodeObject
                    ' Each new requirement takes the certification's current status object, which
                    ' is PENDING when this is called from Validate.
                    .RequirementStatusCode = CertificationStatusCode
                End With
                ' Adds one detail row per option of the definition requirement, carrying only its
                ' OptionNumber.
                For Each RequirementDetail As ICertificationRequirementDetail In Requirement.Details
                    CertificationRequirementDetail = CertificationRequirement.Details.AddNew
                    With CertificationRequirementDetail
                        .OptionNumber = RequirementDetail.OptionNumber
                    End With
                Next
            Next
        End Sub
        ''' <summary>
        ''' Runs CrtReAnalyze_sp for the given customer and certification, and on failure records
        ''' the procedure's messages as a validation issue.
        ''' </summary>
        Private Function PopulateReanalyzeInformation(ByVal pMasterCustomerId As String, ByVal pSubCustomerId As Integer, ByVal pCertificationCode As String, _
                                           ByVal pRegistrationDate As Date, ByVal pApplicationDate As Date, _
                                           ByVal pApprovedBy As String) As Boolean

            Dim JobId As Long = 0
            Dim CertificationExpirationDateParameter As String = Nothing
            Dim ReanalyzeProcedureRequest As IQueryRequest
            Dim Result As IQueryResult
            Dim ReanalyzeParameters As IStoredProcedureParameterItems
            Dim ReanalyzeProcedure As New StoredProcedureRequest("CrtReAnalyze_sp")
            With ReanalyzeProcedure
                ReanalyzeParameters = .InvocationParameters
                With ReanalyzeParameters
                    ' Fixed inputs are job id 0, PROD run mode, the business context's
                    ' organization and unit, a certification date of Nothing and a match-all 1=1
                    ' filter; the caller's operator alias is passed as ip_called_from.
                    .Add(New StoredProcedureParameterItem("ip_JobId", JobId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_run_mode", "PROD", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_OrgID", BusinessContext.OrgId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_OrgUnitID", BusinessContext.OrgUnitId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_MasterCustomerId", pMasterCustomerId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_SubCustomerId", pSubCustomerId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_CertificationCode", pCertificationCode, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_RegistrationDate", pRegistrationDate, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_CertDate", CertificationExpirationDateParameter, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_extrafilter", "1=1", ParameterDirection.Input))


                    .Add(New StoredProcedureParameterItem("@ip_Renewal_Mode", "Y", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("op_error", 0, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("op_errmsg", "", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("approved_by", pApprovedBy, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ipapplication_date", pApplicationDate, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_called_from", AddModOperatorAlias, ParameterDirection.Input))

                End With
            End With

            ReanalyzeProcedureRequest = New QueryRequest(ReanalyzeProcedure, Nothing)
            Result = [Global].App.Execute(ReanalyzeProcedureRequest)
            ' On failure, all validation messages are joined one per line into a single
            ' StoredProcedureExecutionError tagged ReAnalyze, and False is returned.
            If Not Result.Success Then
                Dim errorText As New System.Text.StringBuilder
                For i As Integer = 0 To Result.ValidationMessages.Count - 1
                    errorText.Append(Result.ValidationMessages(i))
                    errorText.Append(Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError("ReAnalyze", errorText.ToString))
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Runs CrtUpdReqtoCurrReq_SP, which is given the customer, the certification and today's
        ''' date, and reports failure the same way as PopulateReanalyzeInformation.
        ''' </summary>
        Private Function PopulateCurrentRequirements(ByVal pMasterCustomerId As String, ByVal pSubCustomerId As Integer, ByVal pCertificationCode As String, _
                                           ByVal pRegistrationDate As Date, ByVal pApplicationDate As Date) As Boolean

            Dim JobId As Long = 0
            Dim NoError As Integer = 0
            ' DBNull.Value.ToString returns an empty string, so the output message parameter
            ' starts empty.
            Dim NoErrorMessage As String = System.DBNull.Value.ToString
            ' The as-of date is today's server date with the time part dropped.
            Dim AsOfDate As Date = [Global].App.ServerDateTime.Date
            Dim ReanalyzeProcedureRequest As IQueryRequest
            Dim Result As IQueryResult
            Dim ReanalyzeParameters As IStoredProcedureParameterItems
            Dim ReanalyzeProcedure As New StoredProcedureRequest("CrtUpdReqtoCurrReq_SP")
            With ReanalyzeProcedure
                ReanalyzeParameters = .InvocationParameters
                With ReanalyzeParameters
                    .Add(New StoredProcedureParameterItem("ip_OrgID", BusinessContext.OrgId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_OrgUnitID", BusinessContext.OrgUnitId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_CertificationCode", pCertificationCode, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_MastCusID", pMasterCustomerId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_SubCusID", pSubCustomerId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_RegisDate", pRegistrationDate, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_AddOper", AddModOperatorAlias, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_AsOfDate", AsOfDate, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_JobId", JobId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_Filter", "1=1", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_Called_From", "CRT002", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("op_ErrorNo", NoError, ParameterDirection.Output))
                    .Add(New StoredProcedureParameterItem("op_ErrorMessage", NoErrorMessage, ParameterDirection.Output))
                    .Add(New StoredProcedureParameterItem("ip_Application_Date", pApplicationDate, ParameterDirection.Input))
                End With
            End With

            ReanalyzeProcedureRequest = New QueryRequest(ReanalyzeProcedure, Nothing)
            Result = [Global].App.Execute(ReanalyzeProcedureRequest)
            ' Failure messages are joined one per line into one issue tagged with the procedure
            ' name.
            If Not Result.Success Then
                Dim errorText As New System.Text.StringBuilder
                For i As Integer = 0 To Result.ValidationMessages.Count - 1
                    errorText.Append(Result.ValidationMessages(i))
                    errorText.Append(Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError("CrtUpdReqtoCurrReq_SP", errorText.ToString))
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Runs CRT_Renewal_SP for this certification and treats both a failed call and any
        ''' returned error message as failure.
        ''' </summary>
        Private Function CreateRenewalInformation(ByVal pMasterCustomerId As String, ByVal pSubCustomerId As Integer, ByVal pCertificationCode As String, _
                                      ByVal pRegistrationDate As Date, ByVal pApplDate As Date) As Boolean
            Dim Index As Integer
            ' BatchDate stays Date.MinValue unless a financial batch is open for the organization
            ' and unit, and its time part is dropped.
            Dim BatchDate As DateTime = DateTime.MinValue
            Dim CertificationCodeExpirationDate As DateTime
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                BatchDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date
            End If

            ' The renewal's registration-date parameter is the current certification expiration
            ' date, or Date.MinValue when none is set.
            If DateTime.Compare(CertificationExpirationDate, DateTime.MinValue) <> 0 Then
                CertificationCodeExpirationDate = CertificationExpirationDate
            End If


            Dim CreateRenewalProcedureRequest As IQueryRequest
            Dim Result As IQueryResult
            Dim CreateRenewalParameters As IStoredProcedureParameterItems
            Dim CreateRenewalProcedure As New StoredProcedureRequest("CRT_Renewal_SP")

            With CreateRenewalProcedure
                CreateRenewalParameters = .InvocationParameters
                With CreateRenewalParameters
                    .Add(New StoredProcedureParameterItem("ip_run_mode", "PROD", ParameterDirection.Input))

                    .Add(New StoredProcedureParameterItem("ip_OrgID", BusinessContext.OrgId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_OrgUnitID", BusinessContext.OrgUnitId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_CertificationCode", pCertificationCode, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_MastCusID", pMasterCustomerId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_SubCusID", pSubCustomerId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_RegisDate", CertificationCodeExpirationDate, ParameterDirection.Input))


                    .Add(New StoredProcedureParameterItem("ip_called_from", "CRT002", ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_AddOper", AddModOperatorAlias, ParameterDirection.Input))
                    ' The current CertificationId is passed as the original certification id.
                    .Add(New StoredProcedureParameterItem("ip_OrigCertID", CertificationId, ParameterDirection.Input))
                    ' Batch id and date come from the open financial batch. Without one, an empty
                    ' batch id and Date.MinValue are sent.
                    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                        .Add(New StoredProcedureParameterItem("ip_batch", [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId, ParameterDirection.Input))
                    Else
                        .Add(New StoredProcedureParameterItem("ip_batch", System.String.Empty, ParameterDirection.Input))
                    End If
                    .Add(New StoredProcedureParameterItem("ip_batch_date", BatchDate, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("ip_AppDate", pApplDate, ParameterDirection.Input))

                    .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
                    .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))



                End With
            End With

            CreateRenewalProcedureRequest = New QueryRequest(CreateRenewalProcedure, Nothing)
            Result = [Global].App.Execute(CreateRenewalProcedureRequest)
            ' A failed call joins the validation messages one per line into a single issue and
            ' returns False.
            If Not Result.Success Then
                Dim errorText As New System.Text.StringBuilder
                For Index = 0 To Result.ValidationMessages.Count - 1
                    errorText.Append(Result.ValidationMessages(Index))
                    errorText.Append(Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError("CRT_Renewal_SP", errorText.ToString))
                Return False
            ElseIf Result.Success Then
                ' A successful call can still fail. Every returned parameter whose name ends with
                ' ErrorMessage and whose value is not null is concatenated, and any non-empty text
                ' becomes an issue with a False result, while an empty op_ErrorMessage leaves
                ' success intact.
                If Not Result.DataSet Is Nothing AndAlso Not Result.DataSet.Tables("ParameterReturnValues") Is Nothing Then
                    Dim errorText As New System.Text.StringBuilder
                    For Each row As DataRow In Result.DataSet.Tables("ParameterReturnValues").Rows
                        If row.ItemArray.Length > 1 AndAlso Not row.Item(0) Is DBNull.Value AndAlso Not row.Item(1) Is DBNull.Value AndAlso row.Item(0).ToString.EndsWith("ErrorMessage") Then
                            errorText.Append(row.Item(1).ToString)
                        End If
                    Next
                    If Not errorText.Length <= 0 Then
                        ValidationIssues.Add(New StoredProcedureExecutionError("CRT_Renewal_SP", errorText.ToString))
                        Return False
                    End If
                End If
            End If
            Return True

        End Function

#End Region ' Public Methods

    End Class
End Namespace
