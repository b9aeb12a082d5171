' Business object for an award nominee, layered over a generated base class whose stored values it
' reaches through MyBase. It blocks status changes to and from AWARDED and caches the nominee's
' display names, fetched from AwardCommon.GetCustomerInfo. Once the award is known, it creates one
' nominee condition per program condition. It keeps the point-of-contact name required whenever
' any other contact detail is filled. Validate adds further checks for new nominees only:
' duplicates, membership, earlier wins under the same award code, the online nominee limit and an
' optional validation stored procedure.
Imports CALNENIX.API.Base.MemberInfo
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace AwardInfo
<Serializable()> Public Class AwardNominee
    Inherits Global.CALNENIX.API.Generated.AwardInfo.AwardNominee

    ''' <summary>
    ''' Cached names. Nothing means not yet loaded, and an empty string means loaded but not found.
    ''' A missing customer is therefore queried only once, until either customer id changes.
    ''' </summary>
    Private _LastFirstName As String
    Private _LabelName As String

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region
#Region " Properties "


    ''' <summary>
    ''' Set while NotifyPropertyChanged runs. If a listener writes the old status back through this
    ''' setter, the issue is not asserted a second time.
    ''' </summary>
    Private _RecursiveCall As Boolean = False
    Public Overrides Property NomineeStatusCode As Core.ICode
        Get
            Return MyBase.NomineeStatusCode
        End Get
        Set(value As Core.ICode)
            ' Codes are compared in upper case, so a value that equals the current code in any
            ' case is ignored. Both value and value.Code must not be Nothing because both are
            ' dereferenced here.
            If Utilities.StringsEqual(NomineeStatusCodeString.ToUpper, value.Code.ToUpper) = False Then
                ' Once a nominee is AWARDED its status is locked. The change is rejected with an
                ' issue and the base value stays as it was, but the change notification is still
                ' raised.
                If Utilities.StringsEqual(NomineeStatusCodeString, "AWARDED") Then
                    If _RecursiveCall = False Then
                        InvalidNomineeStatusIssue.Assert(True, Me, "Recognition exists. Cannot change the Nominee Status.")
                    End If
                    _RecursiveCall = True
                    NotifyPropertyChanged("NomineeStatusCode")
                    _RecursiveCall = False
                ElseIf Utilities.StringsEqual(value.Code.ToUpper, "AWARDED") Then
                    If _RecursiveCall = False Then
                        InvalidNomineeStatusIssue.Assert(True, Me, "Cannot change the Nominee Status to Awarded.")
                    End If
                    _RecursiveCall = True
                    NotifyPropertyChanged("NomineeStatusCode")
                    _RecursiveCall = False
                Else
                    ' An accepted change also stamps NomineeStatusDate with the server time.
                    MyBase.NomineeStatusCode = value
                    MyBase.NomineeStatusDate = [Global].App.ServerDateTime
                End If
            End If
        End Set
    End Property
    Public Overrides Property MasterCustomerId As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(value As String)
            ' Changing either customer id clears both cached names, so the next read of
            ' NomineeLastFirstName or NomineeLabelName loads them again.
            If MyBase.MasterCustomerId <> value Then
                _LabelName = Nothing
                _LastFirstName = Nothing
            End If
            MyBase.MasterCustomerId = value
        End Set
    End Property

    Public Overrides Property SubCustomerId As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(value As Integer)
            If MyBase.SubCustomerId <> value Then
                _LabelName = Nothing
                _LastFirstName = Nothing
            End If
            MyBase.SubCustomerId = value
        End Set
    End Property

    ''' <summary>
    ''' Loads both names through GetCustomerNames on the first read and returns the cached value
    ''' afterwards.
    ''' </summary>
    Public Overrides ReadOnly Property NomineeLastFirstName As String
        Get
            If _LastFirstName Is Nothing Then
                GetCustomerNames()
            End If
            Return _LastFirstName
        End Get
    End Property

    Public Overrides ReadOnly Property NomineeLabelName As String
        Get
            If _LabelName Is Nothing Then
                GetCustomerNames()
            End If
            Return _LabelName
        End Get
    End Property
    Public Overrides Property AwardId As Long
        Get
            Return MyBase.AwardId
        End Get
        Set(value As Long)
            ' Setting the award reruns the defaults. AddDefaultConditions only acts while
            ' Conditions is empty, so setting AwardId again does not add the conditions twice.
            MyBase.AwardId = value

            'Program was loaded; add nominee conditions and reviewers
            AddDefaultConditions()
            AddDefaultCommitteeReviewer()

        End Set
    End Property

    ''' <summary>
    ''' New property to determine whether Nominee is eligible for Recognition.
    ''' The NomineeStatusCode property is reserved as it can be set or pulled
    ''' in the UI.
    ''' </summary>
    Public Overrides ReadOnly Property IsEligibleForRecognition As Boolean
        Get
            'Nominee without a nomination should not be awarded
            ' even if the nominee status code is set to Approved.
            If AwardProgram.NominationRequiredFlag AndAlso
                Not Nominations.Cast(Of IAwardNomineeNomination).Any(
                    Function(oNominator)
                        Return String.Equals(oNominator.NominationStatusCodeString, "SUBMITTED")
                    End Function
                ) Then
                ' A nomination counts only if its status string is exactly "SUBMITTED", since
                ' String.Equals here is case-sensitive. With NominationRequiredFlag off, the
                ' getter returns True.
                Return False
            End If

            Return True
        End Get
    End Property

#End Region
#Region "Methods"

    ''' <summary>
    ''' A newly built row gets the program's default conditions and the initial Required state of
    ''' the contact name.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        AddDefaultConditions()
        AddDefaultCommitteeReviewer()
        SetRequired()
    End Sub

    ''' <summary>
    ''' Recomputes Required so that it matches the contact fields that were just loaded.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetRequired()
    End Sub

    Public Overrides Property PointofContactEmailAddress() As String
        Get
            Return MyBase.PointofContactEmailAddress
        End Get
        Set(ByVal value As String)
            ' Each contact setter recomputes whether PointofContactName is required.
            MyBase.PointofContactEmailAddress = value
            SetRequired()
        End Set
    End Property
    Public Overrides Property PointofContactPhone() As String
        Get
            Return MyBase.PointofContactPhone
        End Get
        Set(ByVal value As String)
            MyBase.PointofContactPhone = value
            SetRequired()
        End Set
    End Property
    Public Overrides Property PointofContactEmployer() As String
        Get
            Return MyBase.PointofContactEmployer
        End Get
        Set(ByVal value As String)
            MyBase.PointofContactEmployer = value
            SetRequired()
        End Set
    End Property
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' The customer check runs on every validation. The checks below run only for new nominees,
        ' so editing a saved nominee never triggers the duplicate, membership, previous-winner,
        ' limit or stored-procedure checks.
        Global.CALNENIX.API.Base.CustomerInfo.CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", String.Empty, "Nominee", IsNewObjectFlag)

        If IsNewObjectFlag Then
            DuplicateRecordIssue.Assert(IsDuplicateRecord(), Me, "Nominee")
            NomineeMustBeMemberIssue.Assert(MustBeMember(), Me)
            PreviousWinnerIssue.Assert(CannotBePreviousWinner(), Me)
            MaxNomineesCountReachedIssue.Assert(MaxNomineesCountReached(), Me)
            ExecuteValidationStoredProcedure()
        End If
    End Sub

#Region "Private"

    ''' <summary>
    ''' Uses an already filled CustomerInfo child when there is one, which avoids a query. Otherwise
    ''' it reads LAST_FIRST_NAME and LABEL_NAME from CUSTOMER; they come back in that column order,
    ''' which is why Item(0) and Item(1) are used.
    ''' </summary>
    Private Sub GetCustomerNames()

        If Not Me.Children.Item("CustomerInfo") Is Nothing AndAlso Me.Children.Item("CustomerInfo").IsFilled Then
            _LastFirstName = CustomerInfo.LastFirstName
            _LabelName = CustomerInfo.LabelName
        Else
            Dim oColumnList As New List(Of String)
            oColumnList.Add("LAST_FIRST_NAME")
            oColumnList.Add("LABEL_NAME")
            Dim ResultList As List(Of String) = AwardCommon.GetCustomerInfo(MasterCustomerId, SubCustomerId, oColumnList)
            If Not ResultList Is Nothing Then
                _LastFirstName = ResultList.Item(0)
                _LabelName = ResultList.Item(1)
            Else
                _LastFirstName = String.Empty
                _LabelName = String.Empty
            End If

        End If
    End Sub

    Private Sub AddDefaultConditions()
        ' Acts only when the nominee has no conditions yet, so existing conditions are never
        ' duplicated.
        If Not AwardProgram Is Nothing AndAlso Conditions.Count = 0 Then

            'Load the program conditions if required
            AwardProgram.Conditions.Fill(False, True, False)

            'Creat a nominee condition for every condition on the program
            For Each oProgramCondition As API.AwardInfo.IAwardProgramCondition In AwardProgram.Conditions
                With Conditions.AddNew()
                    ' Each new nominee condition is linked to its program condition only through
                    ' AwardConditionId.
                    .AwardConditionId = oProgramCondition.AwardConditionId
                End With
            Next

        End If
    End Sub

    Private Sub AddDefaultCommitteeReviewer()
    End Sub

    ''' <summary>
    ''' Returns True when the same award and customer pair appears twice among the sibling nominees
    ''' in memory, or already exists in AWD_NOMINEE. The database check also gives True when its
    ''' query fails.
    ''' </summary>
    Private Function IsDuplicateRecord() As Boolean
        Dim bRetVal As Boolean = False
        If Not String.IsNullOrEmpty(MasterCustomerId) Then
            If IsNewObjectFlag OrElse IsPropertyValueChanged("MasterCustomerId") OrElse IsPropertyValueChanged("SubCustomerId") Then

                If Not Container Is Nothing AndAlso Container.Count > 1 Then
                    Dim oNominees As IAwardNominees = CType(Container, IAwardNominees)
                    Dim oListDictionary As New System.Collections.Specialized.ListDictionary()
                    oListDictionary.Add("AwardId", AwardId)
                    oListDictionary.Add("MasterCustomerId", MasterCustomerId)
                    oListDictionary.Add("SubCustomerId", SubCustomerId)
                    ' The nominee itself is in the container, so one match is normal. For example,
                    ' two unsaved rows for award 7 and the same customer give a count of 2, which
                    ' is a duplicate.
                    If oNominees.FindAll(oListDictionary).Length > 1 Then
                        Return True
                    End If
                End If

                Dim htUniqueKey As New Hashtable
                htUniqueKey.Add("AWARD_ID", AwardId)
                htUniqueKey.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
                htUniqueKey.Add("SUB_CUSTOMER_ID", SubCustomerId)
                bRetVal = AwardCommon.IsRecordExist("AWD_NOMINEE", htUniqueKey, Nothing)
            End If
        End If
        Return bRetVal
    End Function

    ''' <summary>
    ''' Looks for an AWARDED AWD_NOMINEE row for the same customer in any program with this
    ''' program's AwardCode, joining AWD_NOMINEE to AWD_PROGRAM on AWARD_ID. AwardProgram must not
    ''' be Nothing; CannotBePreviousWinner checks this before calling.
    ''' </summary>
    Private Function IsPreviousWinner() As Boolean
        Dim bRetVal As Boolean = False
        Dim oExistsRequest As New SqlObjects.ExistsRequest("NOMINEE_AWARD_WINNER")
        Dim oTableJoin As ITableJoin = New TableJoin("NOMINEE_AWARD", "AWD_NOMINEE", "AWD_PROGRAM", JoinType.InnerJoin)
        oTableJoin.ColumnJoins.Add("AWARD_ID", "AWARD_ID", SqlObjects.QueryOperatorType.Equal)
        Dim oResult As IQueryResult

        'Table
        With oExistsRequest
            .Tables.Add("AWD_NOMINEE")
            .Tables.Add("AWD_PROGRAM")
            .TableJoins.Add(oTableJoin)
            .QueryParameters.Add("AWD_NOMINEE", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId)
            .QueryParameters.Add("AWD_NOMINEE", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId)
            .QueryParameters.Add("AWD_NOMINEE", "NOMINEE_STATUS_CODE", "NOMINEE_STATUS_CODE", "AWARDED")
            .QueryParameters.Add("AWD_PROGRAM", "AWARD_CODE", "AWARD_CODE", AwardProgram.AwardCode)
        End With

        oResult = [Global].App.Execute(oExistsRequest)
        If oResult.Success Then
            bRetVal = oResult.DataSet.Tables(0).Rows.Count > 0
        End If

        Return bRetVal
    End Function
    ''' <summary>
    ''' Executes a stored procedure to validation the final selection of this nominee. The procedure
    ''' checks for criteria missing from this nominee record such as suspensions, missing documentation, etc. The
    ''' NomineeValidationStoredProcedure field on the Award program is the procedure name. If one is
    ''' not provided no validation occurs.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExecuteValidationStoredProcedure()
        Dim oQueryRequest As IQueryRequest
        Dim oSPRequest As IStoredProcedureRequest
        Dim validationSB As New System.Text.StringBuilder
        Dim oResults As IQueryResult

        If AwardProgram IsNot Nothing Then
            If String.IsNullOrEmpty(AwardProgram.NomineeValidationStoredProcedure) Then
                Return
            End If
            oSPRequest = New StoredProcedureRequest(AwardProgram.NomineeValidationStoredProcedure)
            With oSPRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("Org_Id", OrganizationId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("Org_Unit_Id", OrganizationUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("Nominee_Master_Customer_Id", MasterCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("Nominee_Sub_Customer_Id", SubCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("Award_Id", AwardId, ParameterDirection.Input))

            End With
            oQueryRequest = New QueryRequest(oSPRequest, Nothing)
            oResults = [Global].App.Execute(oQueryRequest)

            ' Each row of the first result table adds its ERROR_MESSAGE on its own line. If the
            ' procedure returns no rows or the call fails, nothing is collected and the issue is
            ' not raised.
            If oResults.Success AndAlso oResults.DataSet.Tables.Count > 0 Then
                For Each validationResult As DataRow In oResults.DataSet.Tables(0).Rows
                    validationSB.AppendLine(CStr(validationResult("ERROR_MESSAGE")))
                Next
            End If
            InvalidNomineeIssue.Assert(Not String.IsNullOrEmpty(validationSB.ToString), Me, validationSB.ToString)
        End If
    End Sub

    Private Function CannotBePreviousWinner() As Boolean
        Dim bRetVal As Boolean = False

        ' Earlier winners are allowed when there is no program or when the program permits them.
        If AwardProgram Is Nothing OrElse AwardProgram.NomineeCanBePreviousWinnerFlag = True Then
            bRetVal = False
        Else
            bRetVal = IsPreviousWinner()
        End If

        Return bRetVal
    End Function

    Private Function MustBeMember() As Boolean

        ' The issue is raised only when the program requires membership, customer details are
        ' loaded and the customer has no primary current membership for the unit. A missing
        ' CustomerInfo lets the nominee through.
        If AwardProgram Is Nothing OrElse AwardProgram.NomineeMustBeMemberFlag = False OrElse CustomerInfo Is Nothing OrElse CustomerInfo.PrimaryCurrentMembershipForUnit.Count > 0 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' For example, entering only a phone number makes PointofContactName required, and clearing
    ''' all three fields makes it optional again.
    ''' </summary>
    Private Sub SetRequired()
        'Set Required properties on Point of Contact fields
        Me.Required("PointofContactName") = Not String.IsNullOrEmpty(PointofContactEmailAddress) OrElse Not String.IsNullOrEmpty(PointofContactPhone) OrElse Not String.IsNullOrEmpty(PointofContactEmployer)
    End Sub

    ''' <summary>
    ''' Applies only to nominees created online with a loaded program. A MaximumNominees of zero or
    ''' less means there is no limit. Otherwise the limit is reached when the program's count is at
    ''' or above it, so a maximum of 5 with 5 counted returns True.
    ''' </summary>
    Private Function MaxNomineesCountReached() As Boolean
        Dim maxNominees As Integer
        Dim nomineesCount As Integer
        Dim retVal As Boolean = False

        'Skip validation when the value added from admin
        If NomineeCreatedOnlineFlag = False OrElse AwardProgram Is Nothing Then
            Return retVal
        End If

        maxNominees = AwardProgram.MaximumNominees
        nomineesCount = AwardProgram.GetNomineesCount()

        If maxNominees <= 0 Then
            Return retVal
        End If

        If nomineesCount >= maxNominees Then
            retVal = True
        End If

        Return retVal
    End Function


#End Region

#End Region
End Class
End Namespace
