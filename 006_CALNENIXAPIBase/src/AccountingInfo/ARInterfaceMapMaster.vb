' Customizes the accounting-interface map master business object. It checks that its field-mapping
' detail rows form a usable export layout, and it keeps dependent fields editable or locked
' according to the chosen codes. ValidateSetup is the centre: it runs duplicate, record-type,
' interface-type and fixed-width checks over the details, gathers the messages into one validation
' issue, and writes the outcome to ValidFlag. The ValidFlag setter, BuildRow and OnFillComplete
' each call SetValidSetup, so the ValidSetup column keeps step with ValidFlag as "Y" or "N".
' FileFormatCode and InterfaceTypeCode reapply read-only state on every read and write, and
' GetParticalDetails supplies the MASTER and DETAIL subsets that the validation inspects.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Common
Namespace AccountingInfo
  <Serializable()>
  Public Class ARInterfaceMapMaster

    Inherits Generated.AccountingInfo.ARInterfaceMapMaster

#Region " Constructors "

    ''' <summary>
    ''' All five constructors only forward to the generated base class; the validation and read-only
    ''' behaviour below lives in the overrides.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region " OnFillComplete "

    ''' <summary>
    ''' Runs after the base has loaded data, so ValidSetup reflects the loaded ValidFlag.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      SetValidSetup()
    End Sub

#End Region

    ''' <summary>
    ''' Every assignment, including the one at the end of ValidateSetup, also refreshes ValidSetup.
    ''' </summary>
    Public Overrides Property ValidFlag As Boolean
      Get
        Return MyBase.ValidFlag
      End Get
      Set(value As Boolean)
        MyBase.ValidFlag = value
        SetValidSetup()
      End Set
    End Property

    ''' <summary>
    ''' Keeps ValidSetup consistent with ValidFlag for a newly built row.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      SetValidSetup()
    End Sub

    ''' <summary>
    ''' With AddValidationIssue True, every failing check appends a line to one message, which
    ''' replaces this object's previous ValidateARInterfaceIssue, and ValidFlag is set from the
    ''' result. With False, the first failing check returns False at once, records no issue and
    ''' leaves ValidFlag untouched; a passing run still sets ValidFlag.
    ''' </summary>
    Public Overrides Function ValidateSetup(Optional AddValidationIssue As Boolean = True) As Boolean
      Dim configOK As Boolean = True
      Dim issue As New Text.StringBuilder
      ' Clears the issue from any earlier run up front, so a setup that now passes keeps no stale
      ' issue.
      Me.ValidationIssues.Remove(ValidateARInterfaceIssue.GetKey(Me))

      ' Lower-cased names already seen, each wrapped as ":name:" so that one name cannot match
      ' inside another; for example, ":amount:" is not found in ":baseamount:".
      Dim map As String = ""


      For Each detail As IARInterfaceMapDetail In Me.Details
        Dim c As Specialized.ListDictionary = New Specialized.ListDictionary

        c.Add("SetupCode", detail.SetupCode)
        c.Add("RecordTypeCode", detail.RecordTypeCodeString)
        c.Add("DataFieldName", detail.DataFieldName)
        ' Finds every detail that shares this detail's setup code, record type and data field
        ' name; only rows with at least one such twin reach the duplicate test.
        Dim matches() As Core.IBusinessObject = Me.Details.FindAll(c)
        If matches IsNot Nothing AndAlso matches.Length > 1 Then
          If detail.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
            If detail.DataFieldName.Length > 0 Then
              ' The first live twin registers the name and each later one is reported. For
              ' example, with two live 'Amount' rows in one record type, the first adds ":amount:"
              ' and the second finds it and is flagged.
              If map.IndexOf(String.Format(":{0}:", detail.DataFieldName.ToLower)) >= 0 Then
                issue.Append("Duplicate Data Field ")
                issue.Append(detail.DataFieldName)
                issue.Append(Environment.NewLine)
                If AddValidationIssue Then
                  Continue For
                Else
                  Return False
                End If
              Else
                map &= String.Format(":{0}:", detail.DataFieldName.ToLower)
              End If
            End If
          End If
        End If
      Next

      ' MASTER rows are required only when the master/detail mode is SINGLE or MULTIPLE; with any
      ' other mode an empty MASTER set passes.
      Dim mastDetail As IARInterfaceMapDetails = GetParticalDetails("MASTER")
      If MasterDetailFileCodeString = "SINGLE" OrElse MasterDetailFileCodeString = "MULTIPLE" Then
        If mastDetail IsNot Nothing AndAlso mastDetail.Count = 0 Then
          issue.Append("Mapping Information for record type 'MASTER' has not been specified")
          issue.Append(Environment.NewLine)
          If AddValidationIssue = False Then
            Return False
          End If
        End If
      End If
      ' Sorting by FieldOrder descending puts the last field at index 0, and that field may not
      ' carry the append-next-field flag because no field follows it.
      If mastDetail.Count > 0 Then
        mastDetail.Sort("FieldOrder", Global.System.ComponentModel.ListSortDirection.Descending)
        If mastDetail.Item(0).AddDelimiterFlag = True Then
          issue.Append("Cannot set 'Append Next Field to This One' Flag for last field ")
          issue.Append(mastDetail.Item(0).DataFieldName)
          issue.Append(Environment.NewLine)
          If AddValidationIssue = False Then
            Return False
          End If
        End If
      End If

      ' From here, Details means only the live DETAIL rows and shadows the Me.Details property.
      ' The interface-type checks below search this subset, while the fixed-width checks use
      ' Me.Details for all rows.
      Dim Details As IARInterfaceMapDetails = GetParticalDetails("DETAIL")
      ' Unlike MASTER, DETAIL rows are required whatever the master/detail mode.
      If Details.Count > 0 Then

        Details.Sort("FieldOrder", Global.System.ComponentModel.ListSortDirection.Descending)
        If Details.Item(0).AddDelimiterFlag = True Then
          issue.Append("Cannot set 'Append Next Field to This One' Flag for last field ")
          issue.Append(Details.Item(0).DataFieldName)
          issue.Append(Environment.NewLine)
          If AddValidationIssue = False Then
            Return False
          End If
        End If
      Else
        issue.Append("Mapping Information for record type 'DETAIL' has not been specified")
        issue.Append(Environment.NewLine)
        If AddValidationIssue = False Then
          Return False
        End If
      End If
      ' Each interface type requires certain database columns to be mapped, looked up by
      ' DbColumnName among the DETAIL rows; types not listed here add no column rules.
      Select Case Me.InterfaceTypeCodeString
        Case "GL"
          If Details.FindObject("DbColumnName", "ACCOUNT") Is Nothing Then
            issue.Append("Account field is not used for GL interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          ' GL amounts pass with BASE_AMOUNT alone, or with both DR_BASE_AMOUNT and
          ' CR_BASE_AMOUNT; having only one of the pair fails.
          If Details.FindObject("DbColumnName", "BASE_AMOUNT") Is Nothing Then
            If Details.FindObject("DbColumnName", "DR_BASE_AMOUNT") Is Nothing OrElse Details.FindObject("DbColumnName", "CR_BASE_AMOUNT") Is Nothing Then
              issue.Append("Either Base Amount Or (CR Base Amount and DR Base Amount) field is not used for GL interface mapping.")
              issue.Append(Environment.NewLine)
              If AddValidationIssue = False Then
                Return False
              End If
            End If
          End If
        Case "APVOUCHER"
          If Details.FindObject("DbColumnName", "VOUCHER_NO") Is Nothing Then
            issue.Append("Voucher No field is not used for AP Voucher interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          ' The customer or vendor key is looked for in the MASTER rows when a master file is used
          ' and in the DETAIL rows when the mode is "none"; either MASTER_CUSTOMER_ID or VENDOR_NO
          ' satisfies the check.
          If (Utilities.StringsEqual(Me.MasterDetailFileCodeString.ToLower, "none") = False AndAlso mastDetail.FindObject("DbColumnName", "MASTER_CUSTOMER_ID") Is Nothing AndAlso mastDetail.FindObject("DbColumnName", "VENDOR_NO") Is Nothing) OrElse (Utilities.StringsEqual(Me.MasterDetailFileCodeString.ToLower, "none") = True AndAlso Details.FindObject("DbColumnName", "MASTER_CUSTOMER_ID") Is Nothing AndAlso Details.FindObject("DbColumnName", "VENDOR_NO") Is Nothing) Then
            issue.Append("Either Master Customer Id or Vendor_No field is not used for AP Voucher interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          If Details.FindObject("DbColumnName", "REFUND_AMOUNT") Is Nothing Then
            issue.Append("Refund Amount field is not used for AP Voucher interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
        Case "APVEN"
          ' APVEN accepts any master/detail mode except MULTIPLE.
          If MasterDetailFileCodeString = "MULTIPLE" Then
            issue.Append("Master Detail File 'MULTIPLE' can not be used for AP Vendor Export interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          If Details.FindObject("DbColumnName", "MASTER_CUSTOMER_ID") Is Nothing Then
            issue.Append("Master Customer Id field is not used for AP Vendor Export interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          If Details.FindObject("DbColumnName", "SUB_CUSTOMER_ID") Is Nothing Then
            issue.Append("Sub Customer Id field is not used for AP Vendor Export interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
        Case "APCHECK"
          If Details.FindObject("DbColumnName", "VOUCHER_NO") Is Nothing Then
            issue.Append("Voucher No field is not used for AP Check interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          ' Both CHECK_NO and CHECK_DATE must be mapped; either one missing fails.
          If Details.FindObject("DbColumnName", "CHECK_NO") Is Nothing OrElse Details.FindObject("DbColumnName", "CHECK_DATE") Is Nothing Then
            issue.Append("Either Check_No or Check_Date field is not used for AP Check interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
        Case "APVENUPDATE"
          If Details.FindObject("DbColumnName", "MASTER_CUSTOMER_ID") Is Nothing Then
            issue.Append("Master Customer Id field is not used for AP Vendor Update interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          If Details.FindObject("DbColumnName", "SUB_CUSTOMER_ID") Is Nothing Then
            issue.Append("Sub Customer Id field is not used for AP Vendor Update interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
          If Details.FindObject("DbColumnName", "VENDOR_NO") Is Nothing Then
            issue.Append("Vendor No field is not used for AP Vendor Update interface mapping.")
            issue.Append(Environment.NewLine)
            If AddValidationIssue = False Then
              Return False
            End If
          End If
      End Select
      ' Fixed-width layouts get three passes over all live rows: nonzero positions, start not
      ' after end, and no overlap with another field of the same record type.
      Select Case Me.FileFormatCodeString
        Case "FIXED"
          For Each Detail As IARInterfaceMapDetail In Me.Details
            ' A row with a zero start or end is flagged, and the message is appended once for each
            ' such row.
            If Detail.FixedStartPosition = 0 OrElse Detail.FixedEndPosition = 0 Then
              If Detail.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                issue.Append("Start position Or End position can not be zero.")
                issue.Append(Environment.NewLine)
                If AddValidationIssue = False Then
                  Return False
                End If
              End If
            End If
          Next
          For Each Detail As IARInterfaceMapDetail In Me.Details
            ' Flags rows whose start lies after their end, for example start 12 and end 5.
            If Detail.FixedStartPosition > Detail.FixedEndPosition AndAlso Detail.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
              issue.Append("End position should be less than start potition.")
              issue.Append(Environment.NewLine)
              If AddValidationIssue = False Then
                Return False
              End If
            End If
          Next
          ' Compares each live row with every other live row of the same record type and a
          ' different data field name; rows sharing a name are not compared with each other.
          For Each Detail As IARInterfaceMapDetail In Me.Details
            If Detail.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
              Dim FieldStartPosition As Integer = CInt(Detail.FixedStartPosition)
              Dim FieldEndPostion As Integer = CInt(Detail.FixedEndPosition)
              Dim rectypecode As String = Detail.RecordTypeCodeString
              Dim datafieldname As String = Detail.DataFieldName
              For Each Detailx As IARInterfaceMapDetail In Me.Details
                If Detailx.ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso Utilities.StringsEqual(datafieldname, Detailx.DataFieldName) = False AndAlso Utilities.StringsEqual(rectypecode, Detailx.RecordTypeCodeString) = True Then
                  ' Overlap means this row's start or end falls inside the other row's range,
                  ' inclusive. For example, A 1-10 against B 5-15 fails because A's end 10 lies in
                  ' 5..15. With A 1-20 and B 5-10, A's pass finds nothing, but B's start 5 lies in
                  ' 1..20. Adjacent fields 1-10 and 11-20 pass; 1-10 and 10-20 do not.
                  If (FieldStartPosition >= Detailx.FixedStartPosition And FieldStartPosition <= Detailx.FixedEndPosition) Or (FieldEndPostion >= Detailx.FixedStartPosition And FieldEndPostion <= Detailx.FixedEndPosition) Then
                    issue.Append("Overlapping start and end positions for the fields.")
                    issue.Append(Environment.NewLine)
                    If AddValidationIssue = False Then
                      Return False
                    End If
                    ' Leaves the whole FIXED case at the first overlap found, so at most one
                    ' overlap message is added.
                    Exit Select
                  End If
                End If
              Next
            End If
          Next
      End Select

      ' The issue is replaced only in collecting mode; either way, any message makes the result
      ' False.
      If issue.Length > 0 Then
        If AddValidationIssue Then
          Me.ValidationIssues.Remove(ValidateARInterfaceIssue.GetKey(Me))
          Me.ValidationIssues.Add(New ValidateARInterfaceIssue(Me, issue.ToString))
        End If
        configOK = False
      End If

      ' Goes through the overridden ValidFlag setter, so ValidSetup is updated too.
      Me.ValidFlag = configOK
      Return configOK

    End Function

    ''' <summary>
    ''' Reading also runs FileFormatCodeSet, so just reading the code can clear DelimiterCode and
    ''' EncloseByCode when the format is not DELIMITED.
    ''' </summary>
    Public Overrides Property FileFormatCode As ICode
      Get
        FileFormatCodeSet()
        Return MyBase.FileFormatCode
      End Get
      Set(value As ICode)
        MyBase.FileFormatCode = value
        FileFormatCodeSet()
      End Set
    End Property

    ''' <summary>
    ''' The getter reapplies read-only state. APVoucherCrDrFlag is editable only for APVOUCHER,
    ''' CrDrDisplayCode only for GL, and both are locked for any other type.
    ''' </summary>
    Public Overrides Property InterfaceTypeCode As ICode
      Get
        If Utilities.StringsEqual(MyBase.InterfaceTypeCodeString, "APVOUCHER") Then
          Me.ReadOnly("APVoucherCrDrFlag") = False
          Me.ReadOnly("CrDrDisplayCode") = True
        ElseIf Utilities.StringsEqual(MyBase.InterfaceTypeCodeString, "GL") Then
          Me.ReadOnly("APVoucherCrDrFlag") = True
          Me.ReadOnly("CrDrDisplayCode") = False
        Else
          Me.ReadOnly("APVoucherCrDrFlag") = True
          Me.ReadOnly("CrDrDisplayCode") = True
        End If
        Return MyBase.InterfaceTypeCode
      End Get
      Set(value As ICode)
        MyBase.InterfaceTypeCode = value
        ' Only for a new object: MasterDetailFileCode stays editable for APVOUCHER, GL and APVEN,
        ' while any other type, or a cleared type, forces it to the NONE entry and locks it.
        ' Existing objects keep their mode.
        If Me.ObjectState = Enumerations.BusinessObjectState.NewObject Then
          If value IsNot Nothing Then
            If Utilities.StringsEqual(Me.InterfaceTypeCodeString, "APVOUCHER") OrElse Utilities.StringsEqual(Me.InterfaceTypeCodeString, "GL") OrElse Utilities.StringsEqual(Me.InterfaceTypeCodeString, "APVEN") Then
              Me.ReadOnly("MasterDetailFileCode") = False
            Else
              Me.MasterDetailFileCode = MasterDetailFileCode.List.Item("NONE").ToCodeObject
              Me.ReadOnly("MasterDetailFileCode") = True
            End If
          Else
            Me.MasterDetailFileCode = MasterDetailFileCode.List.Item("NONE").ToCodeObject
            Me.ReadOnly("MasterDetailFileCode") = True
          End If
        End If


        ' Same rule as the getter, except that a Nothing value locks both fields.
        If value IsNot Nothing AndAlso Utilities.StringsEqual(Me.InterfaceTypeCodeString, "APVOUCHER") Then
          Me.ReadOnly("APVoucherCrDrFlag") = False
          Me.ReadOnly("CrDrDisplayCode") = True
        ElseIf value IsNot Nothing AndAlso Utilities.StringsEqual(Me.InterfaceTypeCodeString, "GL") Then
          Me.ReadOnly("APVoucherCrDrFlag") = True
          Me.ReadOnly("CrDrDisplayCode") = False
        Else
          Me.ReadOnly("APVoucherCrDrFlag") = True
          Me.ReadOnly("CrDrDisplayCode") = True
        End If
      End Set
    End Property

    ''' <summary>
    ''' Stores ValidFlag in ValidSetup as "Y" for True and "N" for False.
    ''' </summary>
    Private Sub SetValidSetup()
      If Me.ValidFlag Then
        Me.ValidSetup = "Y"
      Else
        Me.ValidSetup = "N"
      End If
    End Sub

    ''' <summary>
    ''' Any format but DELIMITED, including an empty code, clears DelimiterCode and EncloseByCode
    ''' and locks both; DELIMITED unlocks them and keeps their values.
    ''' </summary>
    Private Sub FileFormatCodeSet()
      If Me.FileFormatCodeString = "" OrElse Me.FileFormatCodeString <> "DELIMITED" Then
        If Me.DelimiterCodeString.Length > 0 Then
          Me.DelimiterCode = Nothing
        End If
        If Me.EncloseByCodeString.Length > 0 Then
          Me.EncloseByCode = Nothing
        End If
      End If
      Me.ReadOnly("DelimiterCode") = Not (Me.FileFormatCodeString <> "" AndAlso Me.FileFormatCodeString = "DELIMITED")
      Me.ReadOnly("EncloseByCode") = Not (Me.FileFormatCodeString <> "" AndAlso Me.FileFormatCodeString = "DELIMITED")
    End Sub

    ''' <summary>
    ''' Builds a new collection of the live detail rows whose record type equals RecordType,
    ''' skipping deleted rows and rows with an empty record type; ValidateSetup sorts and searches
    ''' this result.
    ''' </summary>
    Private Function GetParticalDetails(RecordType As String) As IARInterfaceMapDetails
      Dim out As IARInterfaceMapDetails = DirectCast(Me.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARInterfaceMapDetails"), IARInterfaceMapDetails)
      For Each Detail As IARInterfaceMapDetail In Details
        If Detail.ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso Detail.RecordTypeCodeString.Length > 0 AndAlso Utilities.StringsEqual(Detail.RecordTypeCodeString, RecordType) Then
          out.Add(Detail)
          'Code change to display MASTER on UI grid instead of Main
          If Not Utilities.StringsEqual(Detail.RecordTypeCodeString, RecordType) Then
            Detail.RecordTypeCode.Code = RecordType
          End If
        End If
      Next
      Return out
    End Function

  End Class

End Namespace
