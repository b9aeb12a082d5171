' Adds the transcript-specific rules on top of a generated customer transcript business object:
' which fields lock or unlock, which values are copied from the selected program, and which checks
' run on validation. A program selection drives most of the flow: its setters and BuildRow call
' SetApprovedProgramInfo or the read-only helpers, and cascading setters fill sponsor names and CE
' credit defaults. Validate first runs ValidateDataIntegrity, which sets dates, credits, grade and
' pass/fail state, and only then runs the base validation. IsTranscriptUnique and
' GetTotalCECredits look for sibling transcripts through Container.FindAll using filter
' dictionaries built by the private Get helpers. Several read-only properties cache their first
' computed value in private fields for the life of the object.
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace TranscriptInfo
<Serializable()> _
  Partial Public Class TranscriptCustomerTranscript
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptCustomerTranscript

#Region "Constructors"
    ''' <summary>
    ''' Deserialization constructor; it adds nothing to the base and is needed for the Serializable
    ''' attribute to round-trip.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new transcript that belongs to the given collection, which later serves as
    ''' Container for the sibling searches.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Wraps an existing data row inside its collection; OnFillComplete then sets the field locks
    ''' for the loaded data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' ValidateDataIntegrity runs before the base validation so that PassFailCode, CECredits and
    ''' the issue flags it derives are already set when the base checks run.
    ''' </summary>
    Public Overrides Sub Validate()
      ValidateDataIntegrity()

      MyBase.Validate()
      ' The flag is True only when both dates are set and CECreditDate is earlier than StartDate;
      ' for example a credit date of 1 March and a start date of 5 March raises CECreditDateIssue.
      CECreditDateIssue.Assert(Not (CECreditDate = Date.MinValue OrElse StartDate = Date.MinValue OrElse CECreditDate >= StartDate), Me)

    End Sub


#End Region

#Region "Overrides"
    ''' <summary>
    ''' Sets defaults for a new row: ProgramId becomes editable and the credit date becomes today's
    ''' server date with no time part.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      Me.ReadOnly("ProgramId") = False
      CECreditDate = [Global].App.ServerDateTime.Date

      ' With no program yet, no locks are changed; an approved program copies its details into the
      ' row, and any other program locks the ad hoc fields.
      If ProgramInfo IsNot Nothing Then

        If ProgramInfo.ApprovedProgramFlag Then
          SetApprovedProgramInfo()
        Else
          SetAdHocProgramReadOnly(True)
        End If
      End If

    End Sub

    ''' <summary>
    ''' After a load, fields are locked by program type; the parent object's approved flag takes
    ''' precedence over this row's own ProgramInfo whenever the parent is an ITranscriptProgram.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()

      If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is ITranscriptProgram Then
        Dim objTranscriptProgram As ITranscriptProgram
        objTranscriptProgram = CType(Me.ParentObject, ITranscriptProgram)
        If objTranscriptProgram IsNot Nothing AndAlso objTranscriptProgram.ApprovedProgramFlag Then
          SetApprovedProgramReadOnly(True)
        Else
          SetAdHocProgramReadOnly(True)

        End If
      Else
        If ProgramInfo IsNot Nothing AndAlso ProgramInfo.ApprovedProgramFlag Then
          SetApprovedProgramReadOnly(True)
        Else
          SetAdHocProgramReadOnly(True)

        End If
      End If
    End Sub


    ''' <summary>
    ''' The no-change guard stops an assignment of the same value from resetting the program.
    ''' </summary>
    Public Overrides Property AdHocActivityDescription() As String
      Get
        Return MyBase.AdHocActivityDescription
      End Get
      Set(ByVal Value As String)
        If (AdHocActivityDescription = Value) Then Return

        MyBase.AdHocActivityDescription = Value

        ' Clearing the description switches the row back to ad hoc mode through
        ' SetAdHocProgramInfo, which clears ProgramID and the title.
        If (AdHocActivityDescription = "") Then
          SetAdHocProgramInfo()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Holds the list returned by the last read of CertificationCodeList; it is rebuilt on every
    ''' read.
    ''' </summary>
    Private _CertificationCodeList As ICodeList

    ''' <summary>
    ''' For a new transcript with a customer, builds a CertificationCode bound to this object and
    ''' copies its entries into the base CertificationCode list, replacing what was there, so both
    ''' lists match; otherwise the base list is returned as is.
    ''' </summary>
    Public Overrides ReadOnly Property CertificationCodeList As ICodeList
      Get
        Dim objCertificationCode As CertificationCode = Nothing

        If IsNewObjectFlag AndAlso (CustomerInfo IsNot Nothing) Then
          objCertificationCode = New CertificationCode(Nothing, Nothing, Me, String.Empty, String.Empty)

          _CertificationCodeList = DirectCast(objCertificationCode, Code).List

          ' An empty or missing built list leaves the base list unchanged rather than clearing it.
          If _CertificationCodeList IsNot Nothing AndAlso _CertificationCodeList.Count > 0 Then
            MyBase.CertificationCode.List.Clear()
            For Each objCertificationCodeEntry As CodeEntry In _CertificationCodeList
              MyBase.CertificationCode.List.Add(objCertificationCodeEntry)
            Next
          End If
        Else
          _CertificationCodeList = MyBase.CertificationCode.List
        End If

        Return _CertificationCodeList
      End Get
    End Property

    ''' <summary>
    ''' Assigning a program cascades: an approved program copies its details, the end date always
    ''' follows the program, and a program with exactly one CE entry supplies the credit type,
    ''' credits, activity type and content type.
    ''' </summary>
    Public Overrides Property ProgramID() As String
      Get
        Return MyBase.ProgramID

      End Get
      Set(ByVal Value As String)
        If (ProgramID = Value) Then Return

        MyBase.ProgramID = Value

        ' ProgramInfo is read right after the base setter, so it must resolve for the new value.
        If (ProgramInfo.ApprovedProgramFlag) Then
          SetApprovedProgramInfo()
        End If

        ' EndDate may be read-only on insert; the schema flag is turned off for this one
        ' assignment and then restored to whatever it was.
        With Schema("ENDDATE")
          Dim blnOldReadOnlyAA = .IsReadOnly.OnInsert
          .IsReadOnly.OnInsert = False
          EndDate = ProgramInfo.EndDate
          .IsReadOnly.OnInsert = blnOldReadOnlyAA
        End With
        ' The defaults apply only when the count is exactly one; with two or more CE entries the
        ' user must pick the credit type.
        If (ProgramInfo.ProgramCEInfo IsNot Nothing AndAlso ProgramInfo.ProgramCEInfo.Count() = 1) Then

          ' Setting Code on the existing code object does not run the CECreditTypeCode setter, so
          ' the credits are assigned explicitly on the next line.
          CECreditTypeCode.Code = ProgramInfo.ProgramCEInfo(0).CECreditTypeCodeString
          CECredits = ProgramInfo.ProgramCEInfo(0).CECreditsAllowed
          ActivityTypeCode = ActivityTypeCode.List.Item(ProgramInfo.ActivityTypeCodeString).ToCodeObject
          ContentTypeCode = ContentTypeCode.List.Item(ProgramInfo.ContentTypeCodeString).ToCodeObject
        End If

      End Set
    End Property


    ''' <summary>
    ''' The title is written with its lock lifted, then relocked when a program is selected; with an
    ''' empty ProgramID it stays editable for ad hoc entries.
    ''' </summary>
    Public Overrides Property ProgramTitle() As String
      Get
        Return MyBase.ProgramTitle
      End Get
      Set(ByVal Value As String)
        If (ProgramTitle = Value) Then Return

        MyBase.ProgramTitle = Value

        Me.ReadOnly("ProgramTitle") = False

        MyBase.ProgramTitle = Value

        Me.ReadOnly("ProgramTitle") = ProgramID <> ""

      End Set
    End Property

    ''' <summary>
    ''' Changing the sponsor refreshes SponsorName from SponsorInfo under a temporary unlock, then
    ''' locks the name while a sponsor id is present.
    ''' </summary>
    Public Overrides Property SponsorMasterCustomer() As String
      Get
        Return MyBase.SponsorMasterCustomer
      End Get
      Set(ByVal Value As String)
        If (SponsorMasterCustomer = Value) Then Return

        MyBase.SponsorMasterCustomer = Value

        If SponsorInfo IsNot Nothing Then

          Me.ReadOnly("SponsorName") = False

          SponsorName = SponsorInfo.LabelName

          Me.ReadOnly("SponsorName") = (SponsorMasterCustomer <> "")

        End If

        ' An empty sponsor clears the sub-customer straight in SourceRow, bypassing the
        ' SponsorSubCustomer setter and its name lookup, and then blanks the name.
        If (SponsorMasterCustomer = "") Then
          SourceRow.Item("SPONSOR_SUB_CUST") = DBNull.Value
          SponsorName = ""
        End If

      End Set
    End Property

    ''' <summary>
    ''' Unlike the other setters there is no no-change guard, so every assignment refreshes
    ''' SponsorName from SponsorInfo.
    ''' </summary>
    Public Overrides Property SponsorSubCustomer() As Integer
      Get
        Return MyBase.SponsorSubCustomer
      End Get
      Set(ByVal Value As Integer)
        MyBase.SponsorSubCustomer = Value

        If SponsorInfo IsNot Nothing Then

          Me.ReadOnly("SponsorName") = False

          SponsorName = SponsorInfo.LabelName

          Me.ReadOnly("SponsorName") = (SponsorMasterCustomer <> "")
        End If
      End Set
    End Property

    ''' <summary>
    ''' The name is writable only inside this setter; it is left locked whenever
    ''' SponsorMasterCustomer is non-empty, so a linked sponsor's name cannot be edited directly.
    ''' </summary>
    Public Overrides Property SponsorName() As String
      Get
        Return MyBase.SponsorName
      End Get
      Set(ByVal Value As String)
        If (SponsorName = Value) Then Return
        Me.ReadOnly("SponsorName") = False
        MyBase.SponsorName = Value
        Me.ReadOnly("SponsorName") = (SponsorMasterCustomer <> "")

      End Set
    End Property

    ''' <summary>
    ''' Mirrors SponsorMasterCustomer for the joint sponsor: fill JointSponsorName from
    ''' JointSponsorInfo, lock it while an id is present, and clear the sub-customer and name when
    ''' the id is emptied.
    ''' </summary>
    Public Overrides Property JointSponsorMasterCustomer() As String
      Get
        Return MyBase.JointSponsorMasterCustomer
      End Get
      Set(ByVal Value As String)
        If (JointSponsorMasterCustomer = Value) Then Return

        MyBase.JointSponsorMasterCustomer = Value

        If JointSponsorInfo IsNot Nothing Then

          Me.ReadOnly("JointSponsorName") = False

          JointSponsorName = JointSponsorInfo.LabelName
          Me.ReadOnly("JointSponsorName") = (JointSponsorMasterCustomer <> "")

        End If

        If (JointSponsorMasterCustomer = "") Then
          SourceRow.Item("JOINT_SPONSOR_SUB_CUST") = DBNull.Value
          JointSponsorName = ""
        End If

      End Set
    End Property

    ''' <summary>
    ''' Always refreshes JointSponsorName, since there is no no-change guard.
    ''' </summary>
    Public Overrides Property JointSponsorSubCustomer() As Integer
      Get
        Return MyBase.JointSponsorSubCustomer
      End Get
      Set(ByVal Value As Integer)
        MyBase.JointSponsorSubCustomer = Value

        If JointSponsorInfo IsNot Nothing Then

          Me.ReadOnly("JointSponsorName") = False

          JointSponsorName = JointSponsorInfo.LabelName

          Me.ReadOnly("JointSponsorName") = (JointSponsorMasterCustomer <> "")

        End If
      End Set
    End Property

    ''' <summary>
    ''' Same lock pattern as SponsorName, keyed on JointSponsorMasterCustomer.
    ''' </summary>
    Public Overrides Property JointSponsorName() As String
      Get
        Return MyBase.JointSponsorName
      End Get
      Set(ByVal Value As String)
        If (JointSponsorName = Value) Then Return

        Me.ReadOnly("JointSponsorName") = False
        MyBase.JointSponsorName = Value

        Me.ReadOnly("JointSponsorName") = (JointSponsorMasterCustomer <> "")

      End Set
    End Property


    ''' <summary>
    ''' Cached label and a flag telling whether the lookup already ran; the flag lets an empty label
    ''' be cached without a repeated query.
    ''' </summary>
    Private _CustomerLabelName As String
    Private _CustomerLabelNameFilled As Boolean

    ''' <summary>
    ''' The customer lookup runs only once per object; later changes to CustomerInfo do not refresh
    ''' the cached label.
    ''' </summary>
    Public Overrides ReadOnly Property CustomerLabelName As String
      Get

        If Not _CustomerLabelNameFilled AndAlso CustomerInfo IsNot Nothing Then

          _CustomerLabelName = GetCustomerLabelName(CustomerInfo.MasterCustomerId, CustomerInfo.SubCustomerId)
          _CustomerLabelNameFilled = True

        End If

        Return _CustomerLabelName
      End Get
    End Property
    ''' <summary>
    ''' Cached combined order text and its filled flag; they are computed once, when OrderInfo first
    ''' exists.
    ''' </summary>
    Private _OrderNumberLineNumber As String
    Private _OrderNumberLineNumberFilled As Boolean
    Public Overrides ReadOnly Property OrderNumberLineNumber As String
      Get
        If Not _OrderNumberLineNumberFilled AndAlso OrderInfo IsNot Nothing Then
          _OrderNumberLineNumber = OrderNumber & "|" & OrderLineNumber
          _OrderNumberLineNumberFilled = True
        End If
        Return _OrderNumberLineNumber
      End Get
    End Property


    ''' <summary>
    ''' When the parent is a program with exactly one CE entry, setting the customer also defaults
    ''' the credit type and credits from that entry.
    ''' </summary>
    Public Overrides Property MasterCustomerId() As String
      Get
        Return MyBase.MasterCustomerId
      End Get
      Set(ByVal Value As String)

        MyBase.MasterCustomerId = Value
        If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is ITranscriptProgram Then

          Dim objTranscriptProgram As ITranscriptProgram = CType(Me.ParentObject, ITranscriptProgram)
          If (objTranscriptProgram.ProgramCEInfo IsNot Nothing AndAlso objTranscriptProgram.ProgramCEInfo.Count() = 1) Then

            CECreditTypeCode.Code = objTranscriptProgram.ProgramCEInfo(0).CECreditTypeCodeString
            CECredits = objTranscriptProgram.ProgramCEInfo(0).CECreditsAllowed
          End If
        End If

      End Set
    End Property


    ''' <summary>
    ''' After the code is stored, CECredits is reset to the allowance of the matching CE entry,
    ''' taken from the parent program when there is one, otherwise from ProgramInfo; with no match
    ''' CECredits is left alone.
    ''' </summary>
    Public Overrides Property CECreditTypeCode() As ICode
      Get
        Return MyBase.CECreditTypeCode
      End Get
      Set(ByVal Value As ICode)

        MyBase.CECreditTypeCode = Value
        Dim objTranscriptProgramCE As ITranscriptProgramCE = Nothing
        If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is ITranscriptProgram Then

          Dim objTranscriptProgram As ITranscriptProgram = CType(Me.ParentObject, ITranscriptProgram)
          If (objTranscriptProgram.ProgramCEInfo IsNot Nothing) Then
            ' Value.Code is read here, so a Nothing value fails once a CE list is present.
            objTranscriptProgramCE = objTranscriptProgram.ProgramCEInfo.FindObject("CECreditTypeCode", Value.Code)
            If (objTranscriptProgramCE IsNot Nothing) Then
              CECredits = objTranscriptProgramCE.CECreditsAllowed
            End If
          End If
        Else
          If (ProgramInfo IsNot Nothing AndAlso ProgramInfo.ProgramCEInfo IsNot Nothing) Then
            objTranscriptProgramCE = ProgramInfo.ProgramCEInfo.FindObject("CECreditTypeCode", Value.Code)
            If (objTranscriptProgramCE IsNot Nothing) Then
              CECredits = objTranscriptProgramCE.CECreditsAllowed
            End If
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' A non-empty grade locks PassFailCode, because PassFailCodeValidations then derives pass or
    ''' fail from the grade.
    ''' </summary>
    Public Overrides Property GradeCode As ICode
      Get
        Return MyBase.GradeCode
      End Get
      Set(value As ICode)
        MyBase.GradeCode = value

        Me.ReadOnly("PassFailCode") = GradeCodeString.Length > 0

      End Set
    End Property


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Asks the database function GetCECredits for the credit type and amount for this customer,
    ''' product, organization, unit and program, then applies the first returned row.
    ''' </summary>
    Public Overrides Sub GetCECredits()
      Dim objTransactionDataSet As DataSet = Nothing
      Dim objRequestSet As DataAccess.SimpleRequest
      Dim objSqlBuilder As New Text.StringBuilder

      objRequestSet = Nothing

      With objSqlBuilder
        .Append(" SELECT CE_CREDITS.CE_CREDIT_TYPE_CODE, CE_CREDITS.CE_CREDITS ")
        .Append(" FROM   GetCECredits ")
        ' The string arguments go through Functions.QuoteString while SubCustomerId and ProductId
        ' are appended as numbers.
        .Append(" ( " + Functions.QuoteString(MasterCustomerId))
        .Append(" , " & SubCustomerId)
        .Append(" , " & ProductId)
        .Append(" , " + Functions.QuoteString(OrganizationId))
        .Append(" , " + Functions.QuoteString(OrganizationUnitId))
        .Append(" , " + Functions.QuoteString(ProgramID))
        .Append(" ) CE_CREDITS ")
      End With

      objRequestSet = New CALNENIX.DataAccess.SimpleRequest("GetCECredits", objSqlBuilder.ToString, Nothing)
      objTransactionDataSet = ReturnDataTableQuery(objRequestSet)

      ' Only the first row is used; with no rows the current credit type and credits stay as they
      ' are.
      If objTransactionDataSet IsNot Nothing AndAlso objTransactionDataSet.Tables(0).Rows.Count() > 0 Then

        With objTransactionDataSet.Tables(0).Rows(0)
          If (.Item("CE_CREDIT_TYPE_CODE").ToString.Length > 0) Then
            ' The code is assigned first because its setter may reset CECredits from the program
            ' CE list; the credit amount from the query is written afterwards so it takes
            ' precedence.
            CECreditTypeCode = CECreditTypeCode.List.Item(.Item("CE_CREDIT_TYPE_CODE").ToString).ToCodeObject
            CECredits = CDec(.Item("CE_CREDITS"))
          Else
            CECreditTypeCode = CECreditTypeCode.List.Item(.Item("CE_CREDIT_TYPE_CODE").ToString).ToCodeObject
            CECredits = CDec(0.0)
          End If
        End With
      End If

    End Sub
    ''' <summary>
    ''' Determines whether the transcript is unique among the transcripts of its collection.
    ''' </summary>
    ''' <returns>False when another transcript conflicts with this one; otherwise True.</returns>
    ''' <remarks>
    ''' Transcript uniqueness is determined as follows:
    '''   1) If the program id is blank, then the Activity Date must be unique among the ad hoc transcripts
    '''   2) If the program is order based, then no other active, verified transcript for the same order line may be passed or without a pass/fail code
    '''   3) If the program is course based, then no other such transcript for the same course may have the same Activity Date
    '''   4) If the program is exam based, then no other such transcript for the same exam may have the same Activity Date
    '''   5) If the program is order based, then no other such transcript for the same order line may be for a renewable product or a seat
    '''   6) If the program has a product, then no other such transcript for a non-renewable product (other than a seat) may have the same Activity Date
    ''' </remarks>
    Public Overrides Function IsTranscriptUnique() As Boolean
      ' Starts True and is returned unchanged only when none of the six checks finds a conflict;
      ' each check returns False immediately at its first conflict.
      Dim blnStatus As Boolean = True
      Dim objTranscript As ITranscriptCustomerTranscript
      Dim objTranscripts() As IBusinessObject


      ' Note that this code enforces the business rules for determining the uniqueness of a customer transcript by determining 
      ' whether an unique condition has been violated.  This approach makes it easier to see the match with the business rules

      '******************************************************************************************************************
      ' UNIQUE CONDITION 1: If Program ID is blank, Activity Date must be unique
      '******************************************************************************************************************
      If ProgramID.Length = 0 Then

        ' The ad hoc search matches the same organization, unit, customer, title, description and
        ' sub-program with an empty ProgramId.
        objTranscripts = Me.GetAdHocTranscripts

        If objTranscripts.Length > 0 Then

          For Each objTranscript In objTranscripts

            ' Comparing UniqueKey keeps the transcript from conflicting with itself when it is
            ' already in the collection.
            If objTranscript.UniqueKey <> UniqueKey Then
              If objTranscript.CECreditDate.Date = CECreditDate.Date Then
                Return False
              End If
            End If
          Next
        End If
      End If
      '******************************************************************************************************************
      ' UNIQUE CONDITION 2
      ' A transcript cannot be added or modified if the following condition exists:
      '   -Another transcript (for the customer/sub/org/unit/program) is active for the order line number
      '    AND not failed
      '******************************************************************************************************************

      If ProgramID.Length > 0 AndAlso OrderNumber.Length > 0 Then

        ' The search keeps only ACTIVE, verified transcripts on the same program and order line.
        objTranscripts = Me.GetTranscriptsforOrder

        If objTranscripts.Length > 0 Then

          For Each objTranscript In objTranscripts

            If objTranscript.UniqueKey <> UniqueKey Then

              ' A blank or PASS code counts as not failed; any other code, such as FAIL, lets the
              ' sibling coexist with this transcript.
              If objTranscript.PassFailCodeString.Length = 0 OrElse objTranscript.PassFailCodeString = "PASS" Then
                Return False
              End If

            End If

          Next
        End If
      End If

      '*****************************************************************************************
      ' UNIQUE CONDITION 3
      'A transcript cannot be added or modified if the following condition exists:
      '  -Another transcript (for the customer/sub/org/unit/program) is active in course
      '    AND its CE Credit Date is the same as the current transcript's CE Credit Date
      '    AND not failed
      '*****************************************************************************************
      If ProgramID.Length > 0 AndAlso CourseCode.Length > 0 Then
        ' The course search matches active verified transcripts on the same program, course code
        ' and sub-program; a conflict also needs the same credit date, compared by day only.
        objTranscripts = Me.GetTranscriptsforCourse

        If objTranscripts.Length > 0 Then

          For Each objTranscript In objTranscripts

            If objTranscript.UniqueKey <> UniqueKey Then

              If objTranscript.PassFailCodeString.Length = 0 OrElse objTranscript.PassFailCodeString = "PASS" Then

                If objTranscript.CECreditDate.Date = CECreditDate.Date Then
                  Return False
                End If
              End If

            End If

          Next
        End If
      End If

      '*****************************************************************************************
      ' UNIQUE CONDITION 4
      ' A transcript cannot be added or modified if the following condition exists:
      '  -Another transcript (for the customer/sub/org/unit/program) is active for exam
      '    AND its CE Credit Date is the same as the current transcript's CE Credit Date
      '    AND not failed
      '*****************************************************************************************
      If ProgramID.Length > 0 AndAlso ExamCode.Length > 0 Then

        ' Same test as the course check, but matched on ExamCode.
        objTranscripts = Me.GetTranscriptsforExam

        If objTranscripts.Length > 0 Then

          For Each objTranscript In objTranscripts

            If objTranscript.UniqueKey <> UniqueKey Then

              If objTranscript.PassFailCodeString.Length = 0 OrElse objTranscript.PassFailCodeString = "PASS" Then

                If objTranscript.CECreditDate.Date = CECreditDate.Date Then
                  Return False
                End If
              End If

            End If

          Next
        End If
      End If

      '***********************************************************************************************************
      'UNIQUE CONDITION 5
      '   -Another transcript is active for the order line number, not failed,
      '      AND its product is renewable or a seat
      '***********************************************************************************************************

      If ProgramID.Length > 0 AndAlso OrderNumber.Length > 0 Then

        ' This search uses the same filter as the order check; the product test below treats
        ' renewable products, and INV products of type S, as conflicts.
        objTranscripts = Me.GetTranscriptsforRenewal


        If objTranscripts.Length > 0 Then

          For Each objTranscript In objTranscripts

            If objTranscript.UniqueKey <> UniqueKey Then

              If objTranscript.PassFailCodeString.Length = 0 OrElse objTranscript.PassFailCodeString = "PASS" Then

                If Not objTranscript.ProductInfo Is Nothing Then

                  If objTranscript.ProductInfo.RenewableFlag OrElse (objTranscript.ProductInfo.SubsystemString = "INV" AndAlso objTranscript.ProductInfo.ProductTypeCodeString = "S") Then

                    Return False
                  End If

                End If


              End If

            End If

          Next

        End If

      End If

      '*****************************************************************************************
      ' UNIQUE CONDITION 6
      '  A transcript cannot be added or modified if the following condition exists:
      '  -Another transcript (for the customer/sub/org/unit/program) is active for a non-renewable product other than a seat
      '   AND its date is the same as the current transcript's CE Credit (activity) Date
      '   AND not failed
      '*****************************************************************************************
      If ProgramID.Length > 0 AndAlso ProductId > 0 Then
        ' The search filters by program only, not product; the date and the other transcript's
        ' product are checked in the loop.
        objTranscripts = Me.GetTranscriptsforNonRenewal
        If objTranscripts.Length > 0 Then

          For Each objTranscript In objTranscripts

            If objTranscript.UniqueKey <> UniqueKey Then

              If objTranscript.PassFailCodeString.Length = 0 OrElse objTranscript.PassFailCodeString = "PASS" Then

                If objTranscript.CECreditDate.Date = CECreditDate.Date Then

                  If objTranscript.ProductInfo IsNot Nothing AndAlso objTranscript.ProductInfo.RenewableFlag = False Then
                    ' A product counts as a seat only when both its subsystem is INV and its type
                    ' is S; any other non-renewable product conflicts on the same date.
                    If objTranscript.ProductInfo.SubsystemString <> "INV" OrElse objTranscript.ProductInfo.ProductTypeCodeString <> "S" Then
                      Return False
                    End If
                  End If

                End If
              End If
            End If

          Next

        End If
      End If

      Return blnStatus

    End Function

#End Region

#Region "Validation Methods"
    ''' <summary>
    ''' Validates the credit dates, the credit hours, the grade code and the pass/fail code
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateDataIntegrity()
      ' The order matters: PassFailCodeValidations runs last and may zero CECredits after
      ' CECreditValidations has already checked them.
      DateValidations()
      CECreditValidations()
      GradeCodeValidations()
      PassFailCodeValidations()

    End Sub

    ''' <summary>
    ''' With a grade and a program passing grade, compares their numeric values: for example a grade
    ''' worth 3 against a passing grade worth 2 sets PASS, and a grade worth 1 sets FAIL and zeroes
    ''' the credits.
    ''' </summary>
    Private Sub PassFailCodeValidations()

      If GradeCodeString.Length > 0 Then
        If ProgramInfo IsNot Nothing AndAlso ProgramInfo.PassingGradeCodeString.Length > 0 Then
          ' PassFailCode is unlocked only to write the derived value and is relocked afterwards so
          ' users cannot override it.
          Me.ReadOnly("PassFailCode") = False

          If GetGradeCodeValue(GradeCodeString) >= GetGradeCodeValue(ProgramInfo.PassingGradeCodeString) Then

            PassFailCode = PassFailCode.List.Item("PASS").ToCodeObject
          Else

            PassFailCode = PassFailCode.List.Item("FAIL").ToCodeObject

            CECredits = CDec(0.00)
          End If

          Me.ReadOnly("PassFailCode") = True
        End If
      End If
    End Sub

    ''' <summary>
    ''' Validates that the grade code is valid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GradeCodeValidations()
      ' Used as the value passed to the assert, so True means the grade was not found; it stays
      ' False when the check is skipped.
      Dim blnValidGradeCode As Boolean
      Dim strValidGradeCodes As String = ""

      ' The check runs only for a graded transcript attached to a program.
      If (GradeCodeString <> "" AndAlso ProgramID <> "") Then

        Dim objApplicationCodes As CALNENIX.API.ApplicationInfo.IApplicationCodes

        Dim ctr As Integer

        objApplicationCodes = GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes")

        With objApplicationCodes
          .Filter.Add("Subsystem", "TRN")
          .Filter.Add("Type", "GRADE")
          .Filter.Add("Code", GradeCodeString)

          .Fill()

          ' No TRN GRADE code matching the entered grade exists, so the message lists every grade
          ' code instead.
          If (.Count = 0) Then
            blnValidGradeCode = True
            'Get all valid grade codes
            .Clear()
            .Filter.Reset()
            .Filter.Add("Subsystem", "TRN")
            .Filter.Add("Type", "GRADE")
            .Fill(True)

            If (.Count > 0) Then
              For ctr = 0 To .Count - 1
                ' Each code is prefixed with ", ", and Substring(2) drops the leading separator,
                ' so codes A and B read "... values are A, B".
                strValidGradeCodes = strValidGradeCodes + ", " + .Item(ctr).Code
              Next

              If strValidGradeCodes <> "" Then
                strValidGradeCodes = "Invalid Grade Code entered. Valid Grade Code values are " + strValidGradeCodes.Substring(2)
              End If
            End If

          End If
        End With

      End If

      InvalidGradeCodeIssue.Assert(blnValidGradeCode, Me, strValidGradeCodes)

    End Sub

    ''' <summary>
    ''' Validates that the CE Credit date falls within the range of StartDate and EndDate
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DateValidations()
      ' Each assert in this method is passed True when its check fails.
      Dim blnValidated As Boolean


      ' Resets the CD issue before the checks below, so it is raised only if the program range
      ' check fails again.
      InvalidDateIssue.Assert(False, Me, "CD")

      ' True only when both dates are set and StartDate is after EndDate.
      blnValidated = Not (Functions.IsNullDate(StartDate) = True OrElse Functions.IsNullDate(EndDate) = True OrElse StartDate <= EndDate)
      InvalidDateIssue.Assert(blnValidated, Me, "ED_<_SD")


      If Not String.IsNullOrEmpty(ProgramID) Then
        blnValidated = False

        ' The upper bound is ValidUntilDate when set, else EndDate; the lower bound is StartDate
        ' when set; for example a program running 1 to 31 January rejects a credit date of 2
        ' February.
        If ProgramInfo.ValidUntilDate <> Date.MinValue Then

          If ProgramInfo.StartDate <> Date.MinValue Then
            blnValidated = (CECreditDate >= ProgramInfo.StartDate AndAlso CECreditDate <= ProgramInfo.ValidUntilDate)
          Else
            blnValidated = (CECreditDate <= ProgramInfo.ValidUntilDate)
          End If

        ElseIf ProgramInfo.EndDate <> Date.MinValue Then


          If ProgramInfo.StartDate <> Date.MinValue Then
            blnValidated = (CECreditDate >= ProgramInfo.StartDate AndAlso CECreditDate <= ProgramInfo.EndDate)
          Else
            blnValidated = (CECreditDate <= ProgramInfo.EndDate)
          End If
        ElseIf ProgramInfo.StartDate <> Date.MinValue Then

          blnValidated = (CECreditDate >= ProgramInfo.StartDate)
        End If

        InvalidDateIssue.Assert(Not blnValidated, Me, "CD")
      End If

    End Sub

    ''' <summary>
    ''' Validates that the CE Credit hours fall within the range set for the given CE type
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CECreditValidations()
      Dim blnValidated As Boolean
      Dim objTranscriptProgramCE As ITranscriptProgramCE


      ' The credit limit applies only to program transcripts whose program has a CE entry for the
      ' current credit type; otherwise the flag stays False and no issue is raised.
      If ProgramID <> "" Then

        If ProgramInfo IsNot Nothing Then

          objTranscriptProgramCE = ProgramInfo.ProgramCEInfo.FindObject("CECreditTypeCode", CECreditTypeCode)

          If objTranscriptProgramCE IsNot Nothing Then
            ' True when the summed credits exceed the allowance: for example entries of 1.5 and 2
            ' against an allowance of 3 sum to 3.5 and raise InvalidCECreditIssue.
            blnValidated = (GetTotalCECredits() > objTranscriptProgramCE.CECreditsAllowed)
          End If
        End If
      End If

      InvalidCECreditIssue.Assert(blnValidated, Me, MasterCustomerId, SubCustomerId, ProgramID)

    End Sub

    ''' <summary>
    ''' Adds up the credits of transcripts in the container with the same organization, unit,
    ''' customer, program and credit type.
    ''' </summary>
    Private Function GetTotalCECredits() As Decimal
      Dim objTranscriptCEData As IBusinessObject()
      Dim objTranscriptCEInfo As ITranscriptCustomerTranscript
      Dim objListDictionary As New Specialized.ListDictionary
      Dim decCeCredits As Decimal

      decCeCredits = 0.0

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("ProgramId", ProgramID)
        .Add("CECreditTypeCode", CECreditTypeCodeString)
      End With

      objTranscriptCEData = Container.FindAll(objListDictionary)
      objListDictionary = Nothing

      If objTranscriptCEData.Length > 0 Then
        For Each objTranscriptCEInfo In objTranscriptCEData

          ' Only entries that are not failed and whose status is ACTIVE or REPEAT count toward the
          ' total.
          If objTranscriptCEInfo.PassFailCodeString.Length = 0 OrElse objTranscriptCEInfo.PassFailCodeString = "PASS" Then

            If objTranscriptCEInfo.TranscriptStatusCodeString = "ACTIVE" OrElse objTranscriptCEInfo.TranscriptStatusCodeString = "REPEAT" Then
              decCeCredits += objTranscriptCEInfo.CECredits
            End If
          End If

        Next
      End If

      Return decCeCredits
    End Function

#End Region

#Region "Supporting Methods"
    ''' <summary>
    ''' Returns the customer's label name only when the query finds exactly one customer; an empty
    ''' id, no match or several matches give an empty string.
    ''' </summary>
    Public Function GetCustomerLabelName(ByVal MasterCustomerId As String, SubCustomerId As Integer) As String
      Dim objCustomer As CALNENIX.API.CustomerInfo.ICustomers
      Dim strCustomerLabelName As String = ""

      If MasterCustomerId <> "" Then

        objCustomer = GetCollection(NamespaceEnum.CustomerInfo, "Customers")

        With objCustomer

          .Filter.Add("MasterCustomerID", MasterCustomerId)
          .Filter.Add("SubCustomerID", CStr(SubCustomerId))

          .Fill()

          If .Count = 1 Then strCustomerLabelName = .Item(0).LabelName

        End With

      End If

      Return strCustomerLabelName

    End Function

    ''' <summary>
    ''' Switches the row to ad hoc mode: clears the title and program, drops the program
    ''' requirement, turns off verification and locks the program-driven fields.
    ''' </summary>
    Private Sub SetAdHocProgramInfo()

      Me.ReadOnly("ProgramTitle") = False
      ProgramTitle = ""

      ' ProgramId is unlocked only while it is cleared and is then locked again.
      Me.ReadOnly("ProgramId") = False
      Required("AdHocActivityDescription") = False
      ProgramID = ""
      Required("ProgramId") = False
      Me.ReadOnly("ProgramId") = True
      TranscriptVerifyFlag = False

      SetAdHocProgramReadOnly(True)
    End Sub

    ''' <summary>
    ''' Copies the selected program's details into the transcript: fields are unlocked first so the
    ''' setters can write, then locked again at the end.
    ''' </summary>
    Private Sub SetApprovedProgramInfo()


      ' Clearing the description here bypasses its setter above, so the program stays selected.
      Me.ReadOnly("AdHocActivityDescription") = False
      MyBase.AdHocActivityDescription = ""
      Required("ProgramId") = True

      SetApprovedProgramReadOnly(False)

      ProgramTitle = ProgramInfo.ProgramTitle
      ExamCode = ProgramInfo.ExamCode
      CourseCode = ProgramInfo.CourseCode

      If (ProgramInfo.CourseInfo IsNot Nothing) Then
        CourseTypeCode = CourseTypeCode.List.Item(ProgramInfo.CourseInfo.CourseTypeCodeString).ToCodeObject
      End If
      ' The sponsor id setters fill the names from sponsor lookups; the explicit name assignments
      ' that follow then replace them with the program's stored names.
      SponsorMasterCustomer = ProgramInfo.SponsorMasterCustomer
      SponsorSubCustomer = ProgramInfo.SponsorSubCustomer
      SponsorName = ProgramInfo.SponsorName
      JointSponsorMasterCustomer = ProgramInfo.JointSponsorMasterCustomer
      JointSponsorSubCustomer = ProgramInfo.JointSponsorSubCustomer
      JointSponsorName = ProgramInfo.JointSponsorName
      LocationName = ProgramInfo.LocationName
      ActivityTypeCode = ActivityTypeCode.List.Item(ProgramInfo.ActivityTypeCodeString).ToCodeObject
      ContentTypeCode = ContentTypeCode.List.Item(ProgramInfo.ContentTypeCodeString).ToCodeObject
      StartDate = ProgramInfo.StartDate

      ' Program transcripts are marked verified only when the program is approved.
      TranscriptVerifyFlag = ProgramInfo.ApprovedProgramFlag

      SetApprovedProgramReadOnly(True)
    End Sub

    ''' <summary>
    ''' Locks or unlocks the program-copied fields together, while the ad hoc description always
    ''' stays locked and optional and PassFailCode follows whether a grade exists.
    ''' </summary>
    Private Sub SetApprovedProgramReadOnly(ByVal blnReadOnly As Boolean)

      Required("AdHocActivityDescription") = False

      Me.ReadOnly("AdHocActivityDescription") = True

      Me.ReadOnly("ProgramTitle") = blnReadOnly
      Me.ReadOnly("ExamCode") = blnReadOnly
      Me.ReadOnly("CourseCode") = blnReadOnly
      Me.ReadOnly("CourseTypeCode") = blnReadOnly
      Me.ReadOnly("SponsorMasterCustomer") = blnReadOnly
      Me.ReadOnly("SponsorSubCustomer") = blnReadOnly
      Me.ReadOnly("SponsorName") = blnReadOnly
      Me.ReadOnly("JointSponsorMasterCustomer") = blnReadOnly
      Me.ReadOnly("JointSponsorSubCustomer") = blnReadOnly
      Me.ReadOnly("JointSponsorName") = blnReadOnly
      Me.ReadOnly("LocationName") = blnReadOnly
      Me.ReadOnly("ActivityTypeCode") = blnReadOnly
      Me.ReadOnly("ContentTypeCode") = blnReadOnly

      Me.ReadOnly("StartDate") = blnReadOnly
      Me.ReadOnly("PassFailCode") = GradeCodeString.Length > 0

    End Sub

    ''' <summary>
    ''' Most fields take the given lock state, but AdHocActivityDescription and StartDate take the
    ''' opposite one, so in ad hoc mode the user types the description and start date.
    ''' </summary>
    Private Sub SetAdHocProgramReadOnly(ByVal blnReadOnly As Boolean)

      Me.ReadOnly("AdHocActivityDescription") = Not blnReadOnly
      Me.ReadOnly("ExamCode") = blnReadOnly
      Me.ReadOnly("CourseCode") = blnReadOnly
      Me.ReadOnly("CourseTypeCode") = blnReadOnly
      Me.ReadOnly("SponsorMasterCustomer") = blnReadOnly
      Me.ReadOnly("SponsorSubCustomer") = blnReadOnly
      Me.ReadOnly("SponsorName") = blnReadOnly
      Me.ReadOnly("JointSponsorMasterCustomer") = blnReadOnly
      Me.ReadOnly("JointSponsorSubCustomer") = blnReadOnly
      Me.ReadOnly("JointSponsorName") = blnReadOnly
      Me.ReadOnly("LocationName") = blnReadOnly
      Me.ReadOnly("StartDate") = Not blnReadOnly
      ' On a new transcript the activity and content types stay editable even when ad hoc fields
      ' are locked.
      If blnReadOnly AndAlso IsNewObjectFlag Then
        blnReadOnly = False
      End If

      Me.ReadOnly("ActivityTypeCode") = blnReadOnly
      Me.ReadOnly("ContentTypeCode") = blnReadOnly

    End Sub

    ''' <summary>
    ''' Grade code values loaded once per object on first use and reused by every later comparison.
    ''' </summary>
    Private _GradeCodeValueList As Core.ICodeList = Nothing
    Private Function GetGradeCodeValue(ByVal strGradeCode As String) As Decimal
      Dim dblGradeCodeValue As Decimal
      Dim objGradeCode As CALNENIX.API.ApplicationInfo.IApplicationCode
      Dim objGradeCodes As CALNENIX.API.ApplicationInfo.IApplicationCodes
      Dim objGradeCodeValueEntry As CALNENIX.API.Core.ICodeEntry

      dblGradeCodeValue = 0.0

      ' Loads only active TRN GRADE codes and keeps each code with its Option1 text, which is read
      ' back as the numeric value.
      If _GradeCodeValueList Is Nothing Then
        _GradeCodeValueList = New CALNENIX.API.Core.CodeList

        objGradeCodes = GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes")

        With objGradeCodes
          .FillMode = CollectionFillModeEnum.Minimum
          .Filter.Add("Subsystem", "TRN")
          .Filter.Add("Type", "GRADE")
          .Filter.Add("ActiveFlag", "Y")

          .Fill()

        End With

        For Each objGradeCode In objGradeCodes
          _GradeCodeValueList.Add(objGradeCode.Code, objGradeCode.Option1)
        Next

      End If

      ' An unknown or inactive grade code gives 0; a value text that is not numeric makes CDec
      ' throw.
      For Each objGradeCodeValueEntry In _GradeCodeValueList
        If objGradeCodeValueEntry.Code = strGradeCode Then
          dblGradeCodeValue = CDec(objGradeCodeValueEntry.Description)
          Exit For
        End If

      Next

      Return dblGradeCodeValue

    End Function

#Region "Methods"

    ''' <summary>
    ''' Sends the request through the application's data service and unpacks the result into a
    ''' DataSet; any exception propagates to the caller.
    ''' </summary>
    Private Function ReturnDataTableQuery(pSelectRequest As DataAccess.SimpleRequest) As DataSet
      Dim objRequestSet As DataAccess.RequestSet = Nothing
      Dim objResultSet As CALNENIX.Interfaces.IResultSet = Nothing
      Dim objData As DataSet = Nothing

      Try
        objRequestSet = New DataAccess.RequestSet

        objResultSet = [Global].App.GetData(pSelectRequest)
        objData = objResultSet.Unpack

      Catch ex As Exception
        Throw ex
      Finally
        If objRequestSet IsNot Nothing Then
          objRequestSet.Clear()
          objRequestSet = Nothing
        End If
      End Try

      Return objData
    End Function

    ''' <summary>
    ''' Ad hoc siblings must have an empty ProgramId and the same title, description and
    ''' sub-program, and they do not have to be active or verified.
    ''' </summary>
    Private Function GetAdHocTranscripts() As IBusinessObject()
      Dim objListDictionary As New Specialized.ListDictionary

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("ProgramId", "")
        .Add("ProgramTitle", ProgramTitle)
        .Add("AdHocActivityDescription", AdHocActivityDescription)

        ' SubProgram is always part of the filter, so transcripts with a different sub-program
        ' never match.
        If SubProgram.Length > 0 Then
          .Add("SubProgram", SubProgram)
        Else
          .Add("SubProgram", "")
        End If

      End With

      Return Container.FindAll(objListDictionary)

    End Function

    ''' <summary>
    ''' Matches active, verified transcripts for the same customer, program and order line, with no
    ''' date restriction.
    ''' </summary>
    Private Function GetTranscriptsforOrder() As IBusinessObject()
      Dim objListDictionary As New Specialized.ListDictionary

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("TranscriptStatusCode", "ACTIVE")
        .Add("TranscriptVerifyFlag", True)
        .Add("ProgramId", ProgramID)
        .Add("OrderNumber", OrderNumber)
        .Add("OrderLineNumber", OrderLineNumber)

      End With

      Return Container.FindAll(objListDictionary)

    End Function
    ''' <summary>
    ''' Matches active, verified transcripts for the same program, course code and sub-program; the
    ''' caller then compares credit dates.
    ''' </summary>
    Private Function GetTranscriptsforCourse() As IBusinessObject()
      Dim objListDictionary As New Specialized.ListDictionary

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("TranscriptStatusCode", "ACTIVE")
        .Add("TranscriptVerifyFlag", True)
        .Add("ProgramId", ProgramID)
        .Add("CourseCode", CourseCode)

        If SubProgram.Length > 0 Then
          .Add("SubProgram", SubProgram)
        Else
          .Add("SubProgram", "")
        End If

      End With

      Return Container.FindAll(objListDictionary)

    End Function

    ''' <summary>
    ''' Matches active, verified transcripts for the same program, exam code and sub-program.
    ''' </summary>
    Private Function GetTranscriptsforExam() As IBusinessObject()
      Dim objListDictionary As New Specialized.ListDictionary

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("TranscriptStatusCode", "ACTIVE")
        .Add("TranscriptVerifyFlag", True)
        .Add("ProgramId", ProgramID)
        .Add("ExamCode", ExamCode)

        If SubProgram.Length > 0 Then
          .Add("SubProgram", SubProgram)
        Else
          .Add("SubProgram", "")
        End If

      End With

      Return Container.FindAll(objListDictionary)

    End Function
    ''' <summary>
    ''' Builds the same filter as GetTranscriptsforOrder; the renewal check runs its product test on
    ''' these results.
    ''' </summary>
    Private Function GetTranscriptsforRenewal() As IBusinessObject()
      Dim objListDictionary As New Specialized.ListDictionary

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("TranscriptStatusCode", "ACTIVE")
        .Add("TranscriptVerifyFlag", True)
        .Add("ProgramId", ProgramID)
        .Add("OrderNumber", OrderNumber)
        .Add("OrderLineNumber", OrderLineNumber)

      End With

      Return Container.FindAll(objListDictionary)

    End Function
    ''' <summary>
    ''' The widest filter: every active, verified transcript for this customer and program, narrowed
    ''' later by credit date and product.
    ''' </summary>
    Private Function GetTranscriptsforNonRenewal() As IBusinessObject()
      Dim objListDictionary As New Specialized.ListDictionary

      With objListDictionary
        .Add("OrganizationId", OrganizationId)
        .Add("OrganizationUnitId", OrganizationUnitId)
        .Add("MasterCustomerId", MasterCustomerId)
        .Add("SubCustomerId", SubCustomerId)
        .Add("TranscriptStatusCode", "ACTIVE")
        .Add("TranscriptVerifyFlag", True)
        .Add("ProgramId", ProgramID)


      End With

      Return Container.FindAll(objListDictionary)

    End Function

#End Region

#End Region

  End Class
End Namespace
