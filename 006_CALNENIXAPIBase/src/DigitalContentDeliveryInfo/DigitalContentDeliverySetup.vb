' Extends the generated digital content delivery setup with the editing rules for one deliverable:
' which fields may be edited, how a file or URL source is stored, and which validation issues
' apply. The access and download flag setters end by recomputing read-only states through
' SetFieldsReadonly, which BuildRow and OnFillComplete also call, so a new or freshly loaded row
' starts consistent. BuildRow marks a new row as needing a file upload and OnFillComplete clears
' that mark for loaded rows; the owning list reads it after saving. CanDelete queries for active
' orders that use this file before allowing removal.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.SqlObjects

Namespace DigitalContentDeliveryInfo

  <Serializable()>
  Public Class DigitalContentDeliverySetup
    Inherits CALNENIX.API.Generated.DigitalContentDeliveryInfo.DigitalContentDeliverySetup

    ''' <summary>
    ''' True for rows built new by BuildRow and False for loaded rows; the owning list clears it
    ''' after a successful upload.
    ''' </summary>
    Private _IsFileUploadRequired As Boolean = False

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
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

    Public Overrides Property ContentSourceCode As ICode
      Get
        Return MyBase.ContentSourceCode
      End Get
      Set(value As ICode)
        ' Uses the incoming source code with the current file name, before the base value changes,
        ' so switching to FILE while a name is already present locks FileName.
        Me.ReadOnly("FileName") = value.ToString.Equals("FILE") And Me.FileName.Length > 0
        MyBase.ContentSourceCode = value
      End Set
    End Property

    Public Overrides Property FileName As String
      Get
        Return MyBase.FileName
      End Get
      Set(value As String)
        ' For FILE, FilePath keeps the full path for the later upload while FileName keeps only
        ' the last segment, e.g. C:\docs\a.pdf gives a.pdf; if that segment is empty the whole
        ' value is kept. For URL both hold the value unchanged; with any other source code nothing
        ' is stored.
        If ContentSourceCodeString.Equals("FILE") Then
          FilePath = value
          Dim name As String = IO.Path.GetFileName(value)
          If String.IsNullOrEmpty(name) Then name = value

          MyBase.FileName = name

          ' The file-name issue is raised when a name is set and the product has no type code or
          ' no product is attached; otherwise it is cleared.
          FileNameIssue.Assert(MyBase.FileName.Length > 0 AndAlso If(ProductInfo IsNot Nothing, ProductInfo.ProductTypeCodeString.Length = 0, True), Me)
        ElseIf ContentSourceCodeString.Equals("URL") Then
          FilePath = value
          MyBase.FileName = value
        End If

        Me.ReadOnly("FileName") = ContentSourceCodeString.Equals("FILE") And Me.FileName.Length > 0
      End Set
    End Property

    Public Overrides Property AllowedTimeToDownload As Integer
      Get
        Return MyBase.AllowedTimeToDownload
      End Get
      Set(value As Integer)
        MyBase.AllowedTimeToDownload = value
      End Set
    End Property

    Public Overrides Property LimitedDownloadsFlag As Boolean
      Get
        Return MyBase.LimitedDownloadsFlag
      End Get
      Set(value As Boolean)
        MyBase.LimitedDownloadsFlag = value

        ' Turning limits off resets downloads, time and unit to zero or empty. Turning them on
        ' unlocks DownloadsAllowed and sets it to 1 when view access is off or download access is
        ' on, since Not binds tighter than Or.
        If Not Me.LimitedDownloadsFlag Then
          Me.DownloadsAllowed = 0
          Me.AllowedTimeToDownload = 0
          Me.TimeToDownloadUnitCode.Code = String.Empty
        Else
          Me.ReadOnly("DownloadsAllowed") = False
          If Not Me.AccessViewFlag Or Me.AccessDownloadFlag Then Me.DownloadsAllowed = 1
        End If

        ' Runs last so the read-only states reflect both the new flag and any values changed
        ' above.
        Me.SetFieldsReadonly()
      End Set
    End Property

    Public Overrides Property AccessDownloadFlag As Boolean
      Get
        Return MyBase.AccessDownloadFlag
      End Get
      Set(value As Boolean)
        MyBase.AccessDownloadFlag = value

        SetFieldsReadonly()
      End Set
    End Property


    Public Overrides Property AccessViewFlag As Boolean
      Get
        Return MyBase.AccessViewFlag
      End Get
      Set(value As Boolean)
        MyBase.AccessViewFlag = value

        SetFieldsReadonly()
      End Set
    End Property

#End Region

#Region " Private Properties "

    ''' <summary>
    ''' An empty ValidTo (Date.MinValue) passes. Otherwise it fails when ValidFrom is empty, ValidTo
    ''' precedes ValidFrom, or ValidTo precedes the product's AvailableDate; e.g. from day 10 to day
    ''' 5 is invalid.
    ''' </summary>
    Private ReadOnly Property IsValidToDateValid As Boolean
      'If Valid to is lessthan valid from or valid to is less than product available date set isvalid  to FALSE
      Get
        Dim valid As Boolean = True

        'If Valid to is empty, all good
        If Me.ValidTo = Date.MinValue Then Return True

        If (Me.ValidTo > Date.MinValue AndAlso Me.ValidFrom = Date.MinValue) _
              OrElse (Me.ValidTo > Date.MinValue AndAlso Me.ValidTo < Me.ValidFrom) _
              OrElse (Me.ValidTo > Date.MinValue AndAlso Not Me.ProductInfo Is Nothing AndAlso Me.ValidTo < Me.ProductInfo.AvailableDate) Then
          valid = False
        End If

        Return valid
      End Get
    End Property

#End Region

#Region " Private methods "

    ''' <summary>
    ''' DownloadsAllowed is editable only with limited downloads plus download access; the time and
    ''' unit fields need limited downloads plus either access; print and watermark fields need view
    ''' access; the limited flag itself needs either access.
    ''' </summary>
    Private Sub SetFieldsReadonly()
      'if Limited download is true AND access is FILE DOWNLOAD
      Me.ReadOnly("DownloadsAllowed") = Not (Me.LimitedDownloadsFlag And Me.AccessDownloadFlag)
      ' if the limited downloads flag is false OR access code is not DOWNLOAD
      Me.ReadOnly("AllowedTimeToDownload") = Not (Me.LimitedDownloadsFlag And (Me.AccessDownloadFlag Or Me.AccessViewFlag))

      Me.ReadOnly("TimeToDownloadUnitCode") = Not (Me.LimitedDownloadsFlag And (Me.AccessDownloadFlag Or Me.AccessViewFlag))

      Me.ReadOnly("AllowPrintFlag") = Not Me.AccessViewFlag
      Me.ReadOnly("DisplayWatermarkFlag") = Not Me.AccessViewFlag
      Me.ReadOnly("WatermarkText") = Not Me.AccessViewFlag

      Me.ReadOnly("LimitedDownloadsFlag") = Not (Me.AccessDownloadFlag Or Me.AccessViewFlag)
      Me.ReadOnly("FileName") = ContentSourceCodeString.Equals("FILE") And Me.FileName.Length > 0
    End Sub

    ''' <summary>
    ''' Joins order lines to their delivery info on order and line number, filtered to status A,
    ''' subsystem ECD and this FileId. Starts True, so a failed query reports an order as existing
    ''' and blocks deletion.
    ''' </summary>
    Private Function IsActiveOrderExisting() As Boolean
      Dim exists As Boolean = True

      Dim oExist As New ExistsRequest("ORDER_DETAIL")

      With oExist

        .Tables.Add("ORDER_DETAIL")
        .Tables.Add("ORDER_DETAIL_ECD_INFO")

        Dim join As New TableJoin("ORD_ECD", "ORDER_DETAIL", "ORDER_DETAIL_ECD_INFO")
        join.ColumnJoins.Add("ORDER_NO", "ORDER_NO", QueryOperatorType.Equals)
        join.ColumnJoins.Add("ORDER_LINE_NO", "ORDER_LINE_NO", QueryOperatorType.Equals)
        .TableJoins.Add(join)

        .QueryParameters.Add("ORDER_DETAIL", "LINE_STATUS_CODE", "LINE_STATUS_CODE", "A")
        .QueryParameters.Add("ORDER_DETAIL", "SUBSYSTEM", "SUBSYSTEM", "ECD")
        .QueryParameters.Add("ORDER_DETAIL_ECD_INFO", "FILE_ID", "FILE_ID", Me.FileId)
      End With


      Dim response = [Global].App.Execute(oExist)

      If response.Success Then
        exists = (response.DataSet.Tables(0).Rows.Count > 0)
      End If

      Return exists
    End Function

#End Region

#Region " State Overrides "

    Public Overrides Sub Validate()
      MyBase.Validate()

      'INVALID_PRODUCT
      'if the product is not of type ECD - if Product Info of Objective is not of type ECD
      InvalidProductIssue.Assert(If(Me.ProductInfo Is Nothing, False, Not CALNENIX.Common.Utilities.StringsEqual(Me.ProductInfo.SubsystemString, "ECD")), Me)
      ' VALID_TO_DATE
      InvalidValidToDateIssue.Assert(Not IsValidToDateValid, Me)
      'DOWNLOADS_ALLOWED
      'if limits (download allowed & time to download) are not defined AND LIMITED_DOWNLOADS_FLAG is "true" 
      DownloadsAllowedIssue.Assert((Me.LimitedDownloadsFlag AndAlso Me.DownloadsAllowed = 0 AndAlso (Me.AllowedTimeToDownload = 0 OrElse String.IsNullOrEmpty(Me.TimeToDownloadUnitCodeString))), Me)

      'COPY_RIGHT_TEXT
      CopyrightTextIssue.Assert(((Me.DisplayCopyrightFlag Or Me.DisplayCopyrightAccessFlag) AndAlso Me.CopyrightText.Length = 0), Me)
    End Sub

    ''' <summary>
    ''' A newly built row has no stored file yet, so it is marked for upload after the next save.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      Me.SetFieldsReadonly()

      _IsFileUploadRequired = True
    End Sub

    ''' <summary>
    ''' Rows filled from storage already have their file, so no upload is pending.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()

      Me.SetFieldsReadonly()
      _IsFileUploadRequired = False
    End Sub

#End Region

#Region " CRUD State Overrides "

    ''' <summary>
    ''' Reading this runs a database query and asserts the cannot-delete issue from its result; it
    ''' returns True only when no active ECD order line uses this FileId.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
      Get
        Dim canDeleteValue As Boolean
        canDeleteValue = IsActiveOrderExisting()
        DCDProductCannotBeDeleted.Assert(canDeleteValue, Me)

        Return Not canDeleteValue
      End Get
    End Property

    Public Overrides Property IsFileUploadRequired As Boolean
      Get
        Return _IsFileUploadRequired
      End Get
      Set(value As Boolean)
        _IsFileUploadRequired = value
      End Set
    End Property

#End Region

  End Class

End Namespace
