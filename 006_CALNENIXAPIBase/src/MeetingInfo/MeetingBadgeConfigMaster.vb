' Business object for a meeting badge configuration that keeps at most one default configuration
' per organization and unit, and builds the badge layout markup. Validate first regenerates
' BadgeFormat from GetBadgeHTML(False). When DefaultFlag is being switched on, it queries for
' another default and raises a MultipleDefaultConfigIssue, and a later Validate reads the user's
' response to that issue and settles DefaultFlag. GetCommands then appends an update that sets
' DEFAULT_FLAG to 'N' on the unit's other configurations. OnFillComplete marks DefaultFlag
' read-only on a configuration that was loaded as the default.
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Namespace MeetingInfo
<Global.System.Serializable()> _
Public Class MeetingBadgeConfigMaster
    Inherits CALNENIX.API.Generated.MeetingInfo.MeetingBadgeConfigMaster

#Region " Construction "

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.New"/>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.GetObjectData"/>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Validation "

    ''' <summary>
    ''' Runs the base rules first, then refreshes the stored template on every call so BadgeFormat
    ''' follows the current ConfigDetails before the object is saved.
    ''' </summary>
    Public Overrides Sub Validate()

        MyBase.Validate()

        ' Read Badge HTML Based on Format
        MyBase.BadgeFormat = GetBadgeHTML(False)

        ' Only a switch to default is checked: OriginalFlagValue is False for new objects and for
        ' rows loaded with 'N'. A new configuration marked default, or a saved one changed from N
        ' to Y, triggers the check, while re-validating an already stored default does not.
        If MyBase.DefaultFlag And MyBase.DefaultFlag <> OriginalFlagValue Then
            IsDefaultConfigDefined()
        End If

    End Sub

    ''' <summary>
    ''' Check if a another default config is already defined
    ''' </summary>
    Private Sub IsDefaultConfigDefined()

        ' The issue is keyed by "BadgeConfigId", the same key ValidateForMultipleDefaultConfig
        ' passes when adding it, so one Validate pass adds the issue and a later pass finds it
        ' here and reads the response.
        Dim key = MultipleDefaultConfigIssue.GetKey("BadgeConfigId")

        If MyBase.ValidationIssues.Contains(key) Then

            Dim Issue = DirectCast(MyBase.ValidationIssues(key), MultipleDefaultConfigIssue)

            ' Only a severity-1 issue that has been answered is resolved; an unanswered issue
            ' stays in ValidationIssues and DefaultFlag keeps its current value.
            If Issue.Severity = 1 Then
                If Issue.Responded Then
                    ' A Yes response keeps this configuration as the default and any other
                    ' response turns DefaultFlag off; in both cases the handled issue is removed
                    ' from ValidationIssues.
                    If Issue.Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Yes Then
                        MyBase.DefaultFlag = True
                    Else
                        MyBase.DefaultFlag = False
                    End If
                    MyBase.ValidationIssues.Remove(key)
                End If
            End If
        Else

            ' No issue is pending yet, so the database is queried for a competing default.
            ValidateForMultipleDefaultConfig()

        End If

    End Sub

    ''' <summary>
    ''' Check if any other Badge config marked as Default. If so add a Info Issue
    ''' </summary>
    Private Sub ValidateForMultipleDefaultConfig()

        Dim BadgeConfigNumber As Long = 0
        Dim BadgeConfigMasterId As Long = 0
        Dim ExistingBadgeConfig As String = Nothing
        Dim BadgeConfigDescription As String = Nothing


        Dim sql As New Text.StringBuilder

        With sql

            ' Selects default configurations of the current organization and unit; the two columns
            ' are read back by position, as id and then description.
            .Append("SELECT MTG_BADGE_CONFIG_MASTER_ID , Badge_descr FROM ")
            .Append(" MTG_BADGE_CONFIG_MASTER")
            .Append(" WHERE DEFAULT_FLAG = 'Y'")
            .Append(" AND ORG_ID = ")
            .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
            .Append(" AND ORG_UNIT_ID = ")
            .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgUnitId))

            ' A saved record excludes its own row so it is not counted as its own competitor; a
            ' new object has no stored row to exclude.
            If IsNewObjectFlag = False Then
                .Append(" AND MTG_BADGE_CONFIG_MASTER_ID <> ")
                .Append(MyBase.MeetingBadgeConfigMasterId)
            End If

        End With

        Dim req As New CALNENIX.DataAccess.SimpleRequest("DefaulBadge", sql.ToString, Nothing)
        ' Only the first returned row is used, so when several defaults already exist the issue
        ' names one of them; a null or empty result adds no issue.
        Dim ds = GetDataSet(req)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            ' Column 0 is the competing configuration's id and column 1 its description.
            BadgeConfigNumber = CLng(ds.Tables(0).Rows(0)(0).ToString)

            ExistingBadgeConfig = ds.Tables(0).Rows(0)(1).ToString

            BadgeConfigMasterId = MyBase.MeetingBadgeConfigMasterId
            BadgeConfigDescription = MyBase.BadgeDescription

            ' The issue carries the existing default's id and description together with this
            ' configuration's own, under the key that IsDefaultConfigDefined looks up.
            MyBase.ValidationIssues.Add(New MultipleDefaultConfigIssue(BadgeConfigNumber, ExistingBadgeConfig, BadgeConfigMasterId, BadgeConfigDescription, "BadgeConfigId"))
        End If
    End Sub

    ''' <summary>
    ''' True only for a saved record whose original DefaultFlag value is not "N"; Validate compares
    ''' against it to detect that the flag is being turned on.
    ''' </summary>
    Private ReadOnly Property OriginalFlagValue As Boolean
        Get
            If MyBase.IsNewObjectFlag OrElse MyBase.GetOriginalPropertyValue("DefaultFlag") = "N" Then
                Return False
            End If
            Return True
        End Get
    End Property

#End Region

#Region " GetCommands "

    ''' <inheritdoc cref="CALNENIX.API.Core.IBusinessObject.GetCommands"/>
    Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet

        ' The base request set holds this object's own save, and the default-clearing update is
        ' appended after it.
        Dim cmds = CType(MyBase.GetCommands, CALNENIX.DataAccess.RequestSet)


        ' Added whenever DefaultFlag is True, not only when it changed, so every save of a default
        ' configuration resets the other configurations of its organization unit to 'N'.
        If MyBase.DefaultFlag Then

            Dim req = New CALNENIX.DataAccess.SimpleRequest("UpdateDefaultBadges", UpdateDefaultBadges(), Nothing)
            cmds.Add(req)

        End If

        Return cmds

    End Function

    ''' <summary>
    ''' Set DefaultFlag to 'N' for the other Badge Configs of the organization unit
    ''' </summary>
    Private Function UpdateDefaultBadges() As String
        Dim sql As New Text.StringBuilder
        With sql
            ' Besides clearing the flag, stamps MODDATE with the server time in invariant format
            ' and MODOPER with the current persona's user id in upper case; the id condition keeps
            ' this configuration out of the update.
            .Append("UPDATE MTG_BADGE_CONFIG_MASTER ")
            .Append(" SET DEFAULT_FLAG ='N' ")
            .Append(" , MODDATE = ")
            .Append(CALNENIX.Common.Functions.QuoteString((CALNENIX.Common.Functions.InvariantDateFormat([Global].App.ServerDateTime))))
            .Append(" , MODOPER = ")
            .Append(CALNENIX.Common.Functions.QuoteString([Global].Personas(OrganizationId, OrganizationUnitId).UserId.ToUpper))
            .Append(" WHERE MTG_BADGE_CONFIG_MASTER_ID <> ")
            .Append(MyBase.MeetingBadgeConfigMasterId)
            .Append(" AND ORG_ID = ")
            .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
            .Append(" AND ORG_UNIT_ID = ")
            .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgUnitId))
        End With
        Return sql.ToString
    End Function

#End Region

#Region "GetBadgeHTML"

    ''' <inheritdoc/>
    Public Overrides Function GetBadgeHTML(ByVal HTML As Boolean) As String

        ' Each array is indexed (line, position). Only rows 1 to 7 and positions 1 to 5 are
        ' rendered, so index 0 of either dimension is never output, and a slot left Nothing
        ' renders no field.
        Dim ContentData(7, 5) As String
        Dim ContentDelimiter(7, 5) As String
        Dim ContentFontType(7, 5) As String
        Dim ContentFontSize(7, 5) As String
        Dim ContentFontBold(7, 5) As String
        Dim ContentFontItalics(7, 5) As String
        Dim sbBadgeHTML As New Text.StringBuilder

        ' With no ConfigDetails the builder stays empty, and the method returns an empty string
        ' without any html wrapper.
        If MyBase.ConfigDetails.Count > 0 Then
            For i As Integer = MyBase.ConfigDetails.Count - 1 To 0 Step -1
                ' The line code is a string used directly as the row index through implicit
                ' conversion, so it must convert to a whole number from 0 to 7 to fit the arrays.
                Dim Line = MyBase.ConfigDetails(i).LineNumberCodeString
                For j As Integer = 1 To 5
                    ' A detail is stored only under the j whose text equals its
                    ' PositionCodeString, so only positions "1" to "5" are kept; details with a
                    ' blank line or position code are skipped.
                    If MyBase.ConfigDetails(i).LineNumberCodeString <> "" AndAlso MyBase.ConfigDetails(i).LineNumberCodeString = Line _
                        AndAlso MyBase.ConfigDetails(i).PositionCodeString <> "" AndAlso MyBase.ConfigDetails(i).PositionCodeString = j.ToString Then

                        ' All six attributes are stored together, so any slot whose ContentData is
                        ' set also has its delimiter, font type, size and style flags set.
                        ContentData(Line, j) = MyBase.ConfigDetails(i).BadgeFieldCodeString
                        ContentDelimiter(Line, j) = MyBase.ConfigDetails(i).Delimiter.ToString
                        ContentFontType(Line, j) = MyBase.ConfigDetails(i).FontTypeCode.ToString

                        ContentFontSize(Line, j) = MyBase.ConfigDetails(i).FontSizeCode.ToString
                        ContentFontBold(Line, j) = MyBase.ConfigDetails(i).BoldFlag.ToString
                        ContentFontItalics(Line, j) = MyBase.ConfigDetails(i).ItalicsFlag.ToString
                    End If
                Next

            Next

            With sbBadgeHTML
                ' Both modes share one skeleton: an optional image cell chosen by badge size and
                ' the two display flags, followed by a fields cell holding seven line divs.
                .Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title></title></head><body>")
                ' Only these three sizes write the outline or wrapper div, the opening table and
                ' the image cell; for any other size the output goes straight from the body tag to
                ' the fields cell.
                Select Case MyBase.BadgeSizeCodeString
                    Case "AVERY5384"
                        ' HTML True gives a self-contained preview with an absolutely positioned
                        ' 384x288 px outline and inline-styled image boxes. False emits a wrapper
                        ' div and CSS class names, so the layout comes from a stylesheet.
                        If HTML Then
                            .Append("<div style=""top:10px;left:10px;width:384px;height:288px;border:1px solid #000;position:absolute;""></div><table width = ""384""><tr>")
                            ' With both images the customer photo sits above the logo; with only
                            ' one, just that box is emitted, and the logo-only box gets a 180 px
                            ' top margin.
                            If MyBase.DisplayLogoFlag AndAlso MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                ' {Customer_URL} and {Logo_URL} are written as literal tokens; no
                                ' image address is resolved in this method.
                                .Append("<div style=""width: 90px; height: 90px;margin-top:0px;margin-left:0px;border:1px solid #000;""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div>")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:60px;margin-left:0px;border:1px solid #000;""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayLogoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:180px;margin-left:0px;border:1px solid #000;""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:0px;margin-left:0px;border:1px solid #000;""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div></td>")
                            End If
                        Else
                            .Append("<div class=""mtgBadgePreviewAVERY5384""><table width = ""384""><tr>")
                            If MyBase.DisplayLogoFlag AndAlso MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewCustomerImageAVERY5384""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div>")
                                .Append("<div class=""mtgBadgePreviewLogoImageAVERY5384""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayLogoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewOnlyLogoImageAVERY5384""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewOnlyCustomerImageAVERY5384""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div></td>")
                            End If
                        End If

                    Case "AVERY5390"
                        If HTML Then
                            ' The same layout as AVERY5384 inside a 336x216 px outline, with
                            ' smaller logo margins: 10 px under the photo, or 100 px when the logo
                            ' is shown alone.
                            .Append("<div style=""top:10px;left:10px;width:336px;height:216px;border:1px solid #000;position:absolute;""></div><table width = ""336""><tr>")
                            If MyBase.DisplayLogoFlag AndAlso MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:0px;margin-left:0px;border:1px solid #000;""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div>")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:10px;margin-left:0px;border:1px solid #000;""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayLogoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:100px;margin-left:0px;border:1px solid #000;""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:0px;margin-left:0px;border:1px solid #000;""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div></td>")
                            End If
                        Else
                            .Append("<div class=""mtgBadgePreviewAVERY5390""><table width = ""384""><tr>")
                            If MyBase.DisplayLogoFlag AndAlso MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewCustomerImageAVERY5390""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div>")
                                .Append("<div class=""mtgBadgePreviewLogoImageAVERY5390""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayLogoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewOnlyLogoImageAVERY5390""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewOnlyCustomerImageAVERY5390""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div></td>")
                            End If
                        End If

                    Case "AVERY8371"
                        If HTML Then
                            ' Inside a 336x192 px outline the photo box is raised by 2.5 px, the
                            ' logo sits 1 px below it, and a logo shown alone gets an 80 px top
                            ' margin.
                            .Append("<div style=""top:10px;left:10px;width:336px;height:192px;border:1px solid #000;position:absolute;""></div><table width = ""336""><tr>")
                            If MyBase.DisplayLogoFlag AndAlso MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:-2.5px;margin-left:0px;border:1px solid #000;""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div>")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:1px;margin-left:0px;border:1px solid #000;""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayLogoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:80px;margin-left:0px;border:1px solid #000;""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td style=""text-align:center; vertical-align:top"">")
                                .Append("<div style=""width: 90px; height: 90px;margin-top:0px;margin-left:0px;border:1px solid #000;""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div></td>")
                            End If
                        Else
                            .Append("<div class=""mtgBadgePreviewAVERY8371""><table width = ""384""><tr>")
                            If MyBase.DisplayLogoFlag AndAlso MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewCustomerImageAVERY8371""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div>")
                                .Append("<div class=""mtgBadgePreviewLogoImageAVERY8371""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayLogoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewOnlyLogoImageAVERY8371""><img src=""{Logo_URL}"" alt=""Logo URL"" width=""90"" height=""90"";/></div></td>")
                            ElseIf MyBase.DisplayRegistrantPhotoFlag Then
                                .Append("<td class=""mtgBadgePreviewImage"">")
                                .Append("<div class=""mtgBadgePreviewOnlyCustomerImageAVERY8371""><img src=""{Customer_URL}"" alt=""Customer URL"" width=""90"" height=""90"";/></div></td>")
                            End If
                        End If

                End Select

                ' The fields cell is centred with inline style in preview mode and left to the
                ' mtgBadgePreviewFields class in template mode.
                If HTML Then
                    .Append(" <td style=""vertical-align:middle; text-align:center;"">")
                Else
                    .Append(" <td class=""mtgBadgePreviewFields"">")
                End If

                For i As Integer = 1 To 7
                    With sbBadgeHTML
                        .Append("<div>")
                        For j As Integer = 1 To 5
                            ' In preview mode a slot with a font size opens a styled span whose
                            ' style attribute is finished by the font-family step below; in
                            ' template mode, or when no size is set, a plain span is used and no
                            ' font is written.
                            If ContentFontSize(i, j) IsNot Nothing AndAlso HTML Then
                                .Append("<span style='color:black;font-size:")
                                .Append(ContentFontSize(i, j).ToString)
                                .Append(";")
                            Else
                                .Append("<span>")
                            End If
                            If ContentFontType(i, j) IsNot Nothing Then
                                If HTML Then
                                    .Append("font-family:")
                                    .Append(ContentFontType(i, j).ToString)
                                    .Append(";'>")
                                End If
                            End If
                            ' The bold and italics flags are converted with CBool. When both are
                            ' set the text is wrapped in strong and i, and when one is set only
                            ' its tag is used; the delimiter follows the field text inside those
                            ' tags.
                            If ContentData(i, j) IsNot Nothing Then
                                If HTML Then
                                    If CBool(ContentFontBold(i, j)) AndAlso CBool(ContentFontItalics(i, j)) Then
                                        .Append("<strong><i>")
                                        .Append(ContentData(i, j).ToString)
                                        .Append(ContentDelimiter(i, j).ToString)
                                        .Append("</i></strong></span>")
                                    ElseIf CBool(ContentFontBold(i, j)) Then
                                        .Append("<strong>")
                                        .Append(ContentData(i, j).ToString)
                                        .Append(ContentDelimiter(i, j).ToString)
                                        .Append("</strong></span>")
                                    ElseIf CBool(ContentFontItalics(i, j)) Then
                                        .Append("<i>")
                                        .Append(ContentData(i, j).ToString)
                                        .Append(ContentDelimiter(i, j).ToString)
                                        .Append("</i></span>")
                                    Else
                                        .Append(ContentData(i, j).ToString)
                                        .Append(ContentDelimiter(i, j).ToString)
                                        .Append("</span>")
                                    End If
                                Else
                                    ' Template mode wraps the field code in braces and drops all
                                    ' font styling; e.g. field code X with delimiter "," gives
                                    ' <span>{X},</span>.
                                    .Append("{")
                                    .Append(ContentData(i, j).ToString)
                                    .Append("}")
                                    .Append(ContentDelimiter(i, j).ToString)
                                    .Append("</span>")
                                End If
                            End If
                        Next
                        .Append("</div>")
                    End With
                Next

                ' Template output also closes the wrapper div that the size-specific branch
                ' opened.
                If HTML Then
                    sbBadgeHTML.Append("</td></tr></table></body></html>")
                Else
                    sbBadgeHTML.Append("</td></tr></table></div></body></html>")
                End If

            End With
        End If

        Return sbBadgeHTML.ToString

    End Function

#End Region

#Region " Fill "

    ''' <summary>
    ''' After loading, DefaultFlag is made read-only exactly when the loaded record is the default,
    ''' and left editable otherwise. A stored default is set back to 'N' by UpdateDefaultBadges when
    ''' another configuration is saved as default.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        Me.[ReadOnly]("DefaultFlag") = MyBase.DefaultFlag
    End Sub

#End Region

End Class
End Namespace
