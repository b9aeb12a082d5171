Imports System.Runtime.Serialization
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.LockBoxInfo

Namespace LockBoxInfo

<Serializable()>
Public Class LockBoxMapMaster
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxMapMaster

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
        ' Must run before the read-only flags are set, because it may change ComplexFileFlag.
        SetDefaultPropertyValues()
        ' Still needed when MapId is empty, since then the flag setter never runs and the fields
        ' would keep their default lock state.
        SetReadOnlyProperties()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "PrivateMethods"
    ''' <summary>
    ''' Initializes business object values
    ''' </summary>
    Private Sub SetDefaultPropertyValues()
        ' Only a master already tied to a map copies that map's complex-file setting.
        If Not Me.MapId = "" Then
            Me.ComplexFileFlag = Me.LckMapInfo.ComplexFileFlag
        End If
    End Sub
    ''' <summary>
    ''' Record type, identifier and positions are editable only for complex files; simple files use
    ''' one detail record type.
    ''' </summary>
    Private Sub SetReadOnlyProperties()
        If ComplexFileFlag Then
            [ReadOnly]("RecordTypeCode") = False
            [ReadOnly]("Identifier") = False
            [ReadOnly]("StartPosition") = False
            [ReadOnly]("EndPosition") = False
        Else
            [ReadOnly]("RecordTypeCode") = True
            [ReadOnly]("Identifier") = True
            [ReadOnly]("StartPosition") = True
            [ReadOnly]("EndPosition") = True
        End If
    End Sub
#End Region

#Region "Interface Properties"
    ''' <summary>
    ''' Property for ComplexFileFlag
    ''' </summary>
    Public Overrides Property ComplexFileFlag() As Boolean
        Get
            Return MyBase.ComplexFileFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.ComplexFileFlag = value
            ' Simple files always use record type D, and positions are written as DBNull straight
            ' into the source row.
            If Not Me.ComplexFileFlag Then
                Me.RecordTypeCode = Me.RecordTypeCode.List("D").ToCodeObject
                Me.SourceRow("Start_Position") = System.DBNull.Value
                Me.SourceRow("End_Position") = System.DBNull.Value
            End If
            'Setting read only properties like Start/End Position, Identifier, RecordTypeCode
            SetReadOnlyProperties()
        End Set
    End Property
#End Region

#Region "Overrides"
    ''' <summary>
    ''' To Set Identifier, Start/End Positions as per Design.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetReadOnlyProperties()
    End Sub
    ''' <summary>
    ''' Default validation
    ''' </summary>
    Public Overrides Sub Validate()
        MyBase.Validate()
    End Sub
    ''' <summary>
    ''' Validate set up of LockBox mapping
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function ValidateSetup() As Boolean
        ' The position check runs for every record type; a failure returns before the mapping
        ' check and leaves ValidFlag False.
        If Not IsFieldPositionValid() Then ' Please refer to TS dev doc for checking points.
            ValidFlag = False
            Return False
        End If
        ' As per dev doc - Checking point #3 is completed only when record type is detail
        If RecordTypeCodeString = "D" Then
            If Not IsFieldMappingComplete() Then ' Please refer to TS dev doc for checking points.
                ValidFlag = False
                Return False
            End If
        End If
        ' Reached when both checks passed, or when the record is not a detail record and only the
        ' position check applied.
        ValidFlag = True
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when details map BANK_SEQ, MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID and at
    ''' least one of BASE_AMOUNT or ACTUAL_AMOUNT. With no details, all four messages are built and
    ''' the result is False.
    ''' </summary>
    Public Overrides Function IsFieldMappingComplete() As Boolean
        Dim bCheckBankSeq As Boolean
        Dim bCheckMasterCustID As Boolean
        Dim bCheckSubCustomerID As Boolean
        Dim bCheckActualAmount As Boolean
        Dim bCheckBaseAmount As Boolean
        Dim sbError As New StringBuilder
        ' Reset the flag
        ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
        ' As per checking point#3, BankSeq, Master Customer ID,Subcustomer ID and one of (Actual or Base amount) are manditory
        For Each objLckMapDetail As ILockBoxMapDetail In Details
            ' Target columns are compared upper-cased; repeats only set the same flag again and
            ' other columns are ignored.
            Select Case objLckMapDetail.TargetColumnString.ToUpper
                Case "BANK_SEQ"
                    bCheckBankSeq = True
                Case "MASTER_CUSTOMER_ID"
                    bCheckMasterCustID = True
                Case "SUB_CUSTOMER_ID"
                    bCheckSubCustomerID = True
                Case "BASE_AMOUNT"
                    bCheckBaseAmount = True
                Case "ACTUAL_AMOUNT"
                    bCheckActualAmount = True
            End Select
        Next
        If bCheckBankSeq = False Then
            sbError.Append("Bank Sequence has not been specified.")
            sbError.Append(Environment.NewLine)
        End If
        If bCheckMasterCustID = False Then
            sbError.Append("Master Customer ID has not been specified.")
            sbError.Append(Environment.NewLine)
        End If
        If bCheckSubCustomerID = False Then
            sbError.Append("Sub Customer ID has not been specified.")
            sbError.Append(Environment.NewLine)
        End If
        ' Either amount satisfies the rule. Example: BANK_SEQ, MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID
        ' and ACTUAL_AMOUNT pass with no message.
        If bCheckBaseAmount = False AndAlso bCheckActualAmount = False Then
            sbError.Append("Base Amount or Actual Amount has not been specified.")
            sbError.Append(Environment.NewLine)
        End If

        If sbError.Length > 0 Then
            ValidationIssues.Add(New ValidateLckSetupIssue(Me, sbError.ToString))
        End If
        ' The result comes from the same flags as the messages, so True never comes with a message
        ' from this check.
        If bCheckBankSeq Then
            If bCheckMasterCustID Then
                If bCheckSubCustomerID Then
                    If bCheckBaseAmount OrElse bCheckActualAmount Then
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False when an active detail repeats a field name or two COLUMN details of one record
    ''' type overlap; sets ValidFlag to the result.
    ''' </summary>
    Public Overrides Function IsFieldPositionValid() As Boolean
        Dim bStartAndEndPosValid As Boolean = True
        ' To check there is no duplicate field tagged here. Relationship is not used here as it only looks the first entry in the collection
        ' and returns that same entry for other entries. so checking for other entries whether it is equal to first entry or not can not be applied here.
        Dim sbError As New StringBuilder
        ' Reset the flag
        ValidationIssues.Remove(ValidateLckSetupIssue.GetKey(Me))
        Dim strFieldName As String = String.Empty
        For Each objLckMapDetail As ILockBoxMapDetail In Details
            ' Deleted details take no part in the duplicate-name check.
            If objLckMapDetail.ObjectState = Enumerations.BusinessObjectState.Deleted Then Continue For
            ' Empty field names are skipped, so several unnamed details never count as duplicates.
            ' Names are compared lower-cased, so Amount and AMOUNT clash.
            If objLckMapDetail.FieldName.Length > 0 Then
                ' :fieldname: is used here. Otherwise if field name sth like color is already added, and has another field with color as
                ' start of word then second word will be considered as duplicate because found using IndexOf
                If strFieldName.IndexOf(String.Format(":{0}:", objLckMapDetail.FieldName.ToLower)) >= 0 Then
                    sbError.Append("Duplicate Field Name: ")
                    sbError.Append(objLckMapDetail.FieldName)
                    sbError.Append(Environment.NewLine)
                Else
                    ' Example: after Color and ColorCode the list holds :color::colorcode:, and a
                    ' second Color is found by its full delimited form.
                    strFieldName &= String.Format(":{0}:", objLckMapDetail.FieldName.ToLower)
                End If
            End If
        Next
        ' As per the design, there must be no overlap in start and end positions per record type
        For Each objLockBoxMapDetail As ILockBoxMapDetail In Details
            If objLockBoxMapDetail.MapTypeCodeString = "COLUMN" AndAlso objLockBoxMapDetail.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                Dim intFieldStartPosition As Integer = objLockBoxMapDetail.StartPosition
                Dim intFieldEndPosition As Integer = objLockBoxMapDetail.EndPosition
                Dim strDetRecType As String = objLockBoxMapDetail.RecordTypeCodeString
                Dim strDetFieldName As String = objLockBoxMapDetail.FieldName
                For Each objLockBoxMapDetail1 As ILockBoxMapDetail In Details
                    If objLockBoxMapDetail1.MapTypeCodeString = "COLUMN" AndAlso objLockBoxMapDetail1.ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                        ' Details with the same field name are not compared, so a detail is never
                        ' tested against itself.
                        If Not Common.Utilities.StringsEqual(strDetFieldName, objLockBoxMapDetail1.FieldName) AndAlso Common.Utilities.StringsEqual(strDetRecType, objLockBoxMapDetail1.RecordTypeCodeString) Then
                            ' Bounds are inclusive: 1-5 and 5-9 overlap at 5, while 1-5 and 6-9 do
                            ' not. A pair can be reported once from each side.
                            If (intFieldStartPosition >= objLockBoxMapDetail1.StartPosition And intFieldStartPosition <= objLockBoxMapDetail1.EndPosition) Or _
                               (intFieldEndPosition >= objLockBoxMapDetail1.StartPosition And intFieldEndPosition <= objLockBoxMapDetail1.EndPosition) Then
                                sbError.Append("Overlapping start and end positions for the field: ")
                                sbError.Append(objLockBoxMapDetail1.FieldName)
                                sbError.Append(Environment.NewLine)
                            End If
                        End If
                    End If
                Next
            End If
        Next

        If sbError.Length > 0 Then
            ValidationIssues.Add(New ValidateLckSetupIssue(Me, sbError.ToString))
            bStartAndEndPosValid = False
        End If

        If bStartAndEndPosValid Then
            ' Set here as well, so calling this check alone updates ValidFlag.
            ValidFlag = True  ' Valid from Item 2 check
        Else
            ValidFlag = False
        End If
        Return bStartAndEndPosValid
    End Function
#End Region

End Class
End Namespace
