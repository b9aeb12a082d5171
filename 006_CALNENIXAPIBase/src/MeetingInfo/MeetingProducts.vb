' Extends the generated meeting-product collection with save hooks and a registrant query. Before
' a save, the BeforeSave handler walks the collection's validation issues and acts on the user's
' answers. A Yes to a session-outside-meeting-dates issue pulls the session's start or end date
' back inside its parent meeting. For the automatic room-schedule issue, Ignore drops the issue
' and Yes cancels the save. After a successful save, the AfterSave handler pushes changed
' attendance-default flags from parent products down to their sub-products in one batched update,
' and GetRegistrants builds two SQL statements from the same filters, storing one on the first
' item and running the other through ReturnDataTableQuery.
Option Explicit On
Option Infer Off
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports System.Text

Namespace MeetingInfo

  <Serializable()> _
  Public Class MeetingProducts
        Inherits CALNENIX.API.Generated.MeetingInfo.MeetingProducts


#Region "Constructors"
        ''' <summary>
        ''' Deserialization constructor 
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

        ''' <summary>
        ''' With SaveSuccessful False nothing is queued and the change flags are left set, so a
        ''' later successful save can still propagate them.
        ''' </summary>
        Private Sub MeetingProducts_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            ' Stays Nothing until the first qualifying product, so SaveData is called only when
            ' there is at least one update to send.
            Dim oRequestSet As IRequestSet = Nothing
            Dim oUpdateRequest As UpdateRequest = Nothing

            If SaveSuccessful Then

                Dim oMeetingProduct As CALNENIX.API.MeetingInfo.IMeetingProduct

                For Each oMeetingProduct In Me
                    With oMeetingProduct
                        ' Only a parent product whose attendance default changed qualifies; the
                        ' SubProducts check is made on ProductInfo.ParentProductInfo, and a
                        ' Nothing ProductInfo short-circuits before any of its members are read.
                        If Not .ProductInfo Is Nothing AndAlso .ProductInfo.IsParentProduct AndAlso .AttendanceDefaultFlagChanged _
                           AndAlso (Not .ProductInfo.ParentProductInfo.SubProducts Is Nothing) Then

                            oUpdateRequest = New UpdateRequest("MTG_PRODUCT", "MTG_PRODUCT")
                            ' The value written is the flag as it now stands in this product's
                            ' source row, quoted as text, so the sub-products receive what the
                            ' parent holds.
                            oUpdateRequest.AddColumn("ATTENDANCE_DEFAULT_FLAG", Functions.QuoteString(.SourceRow.Item("ATTENDANCE_DEFAULT_FLAG").ToString))
                            oUpdateRequest.AddColumn("MODOPER", Functions.QuoteString(oMeetingProduct.ChangedBy))
                            ' Only the date part of the server time is stored, so MODDATE carries
                            ' no time of day.
                            oUpdateRequest.AddColumn("MODDATE", Functions.QuoteString(Functions.InvariantDateFormat(Global.App.ServerDateTime.Date)))
                            ' Targets every MTG product in the parent's organization and unit
                            ' whose PARENT_PRODUCT is this product's code;
                            ' PRODUCT_CODE<>PARENT_PRODUCT keeps the parent's own row out.
                            ' Example: parent code X with sub-products X1 and X2 updates X1 and X2
                            ' only.
                            oUpdateRequest.AddCondition(String.Format("PRODUCT_ID IN (SELECT PRODUCT_ID FROM PRODUCT WHERE ORG_ID={0} AND ORG_UNIT_ID={1} AND SUBSYSTEM='MTG' AND PARENT_PRODUCT={2} AND PRODUCT_CODE<>PARENT_PRODUCT)", Functions.QuoteString(.ProductInfo.OrganizationId), Functions.QuoteString(.ProductInfo.OrganizationUnitId), Functions.QuoteString(.ProductInfo.ProductCode)))

                            If oRequestSet Is Nothing Then
                                oRequestSet = New RequestSet
                            End If
                            oRequestSet.Add(oUpdateRequest)
                        End If
                        ' Cleared for every product in the loop, qualifying or not, so the same
                        ' change is not sent again on the next save.
                        .AttendanceDefaultFlagChanged = False
                    End With
                Next
            End If

            If Not oRequestSet Is Nothing Then
                ' All queued updates go out in one SaveData call after the loop, not one call per
                ' product.
                SaveData(oRequestSet)
            End If
        End Sub

        ''' <summary>
        ''' Cancel is ByRef, so setting it True stops the save that raised BeforeSave.
        ''' </summary>
        Private Sub MeetingProducts_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            Dim oIssue As CALNENIX.API.Core.Validation.IIssue

            Dim issueIndex As Integer
            Dim startDate() As String = {"Start Date"}
            Dim endDate() As String = {"End Date"}

            'Remove this issue if Yes if selected.
            issueIndex = ValidationIssues.Count
            ' Walks the issues from last to first because issues can be removed inside the loop.
            ' Example: with 3 issues, indexes 2, 1 and 0 are visited.
            While (issueIndex > 0)
                issueIndex -= 1
                ' A pass can remove more than one issue, so an index that is now past the end of
                ' the list is skipped rather than read.
                If (ValidationIssues.Count > issueIndex) Then
                    oIssue = ValidationIssues(issueIndex)

                    If TypeOf oIssue Is SessionIsOutsideMeetingDatesIssue Then

                        If Not oIssue.Responses.SelectedResponse Is Nothing Then

                            ' The selected response is compared by Value against the issue's own
                            ' Yes response.
                            If oIssue.Responses.SelectedResponse.Value = oIssue.Responses(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes).Value Then

                                ' Every product in the collection is checked against this one
                                ' issue; the issue key decides which product and which date it
                                ' refers to.
                                For Each oMeetingProduct As MeetingProduct In Me
                                    ' The product's parent product must carry a meeting product,
                                    ' because that meeting product's dates are the bounds the
                                    ' session is pulled back to.
                                    If Not oMeetingProduct.ProductInfo Is Nothing AndAlso Not oMeetingProduct.ProductInfo.ParentProductInfo Is Nothing AndAlso Not oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct Is Nothing Then
                                        ' Only products whose type code is S have their dates
                                        ' adjusted.
                                        If Utilities.StringsEqual(oMeetingProduct.ProductInfo.ProductTypeCodeString, "S") Then
                                            ' The key is rebuilt from the product and the field
                                            ' label, which tells a Start Date issue apart from an
                                            ' End Date issue for the same product.
                                            If Utilities.StringsEqual(oIssue.Key, SessionIsOutsideMeetingDatesIssue.GetKey(oMeetingProduct, startDate)) Then

                                                ' An updated session whose original start is not
                                                ' before the parent's start goes back to that
                                                ' original value. A new session, or one whose
                                                ' original start was earlier, takes the parent's
                                                ' start. Example: the parent starts on day 5; an
                                                ' original start of day 7 gives day 7, and an
                                                ' original start of day 3 gives day 5.
                                                If oMeetingProduct.ObjectState = BusinessObjectState.Update AndAlso oMeetingProduct.SourceRow.Item("Start_date", DataRowVersion.Original) >= oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.StartDate Then
                                                    oMeetingProduct.StartDate = CDate(oMeetingProduct.SourceRow.Item("Start_date", DataRowVersion.Original))
                                                Else
                                                    oMeetingProduct.StartDate = oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.StartDate
                                                End If
                                            ElseIf Utilities.StringsEqual(oIssue.Key, SessionIsOutsideMeetingDatesIssue.GetKey(oMeetingProduct, endDate)) Then
                                                ' Mirrors the start-date rule: an original end not
                                                ' after the parent's end is restored, otherwise the
                                                ' parent's end is used.
                                                If oMeetingProduct.ObjectState = BusinessObjectState.Update AndAlso oMeetingProduct.SourceRow.Item("End_date", DataRowVersion.Original) <= oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.EndDate Then
                                                    oMeetingProduct.EndDate = CDate(oMeetingProduct.SourceRow.Item("End_date", DataRowVersion.Original))
                                                Else
                                                    oMeetingProduct.EndDate = oMeetingProduct.ProductInfo.ParentProductInfo.MeetingProduct.EndDate
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' Reached for any product without a parent meeting
                                        ' product, and the issue is then removed whichever product
                                        ' its key names.
                                        ValidationIssues.Remove(oIssue)
                                    End If
                                Next
                            End If
                        End If

                    ElseIf TypeOf oIssue Is AutomaticallyCreateRoomAndConfigurationScheduleIssue AndAlso Not oIssue.Responses.SelectedResponse Is Nothing Then

                        ' Ignore removes the issue only when its key matches the key of one of the
                        ' products.
                        If oIssue.Responses.SelectedResponse.Value = oIssue.Responses(CALNENIX.API.Core.Validation.StandardResponseEnum.Ignore).Value Then
                            For Each oMeetingProduct As MeetingProduct In Me
                                If Not oMeetingProduct Is Nothing AndAlso Utilities.StringsEqual(oIssue.Key, AutomaticallyCreateRoomAndConfigurationScheduleIssue.GetKey(oMeetingProduct)) Then
                                    ValidationIssues.Remove(oIssue)
                                End If
                            Next

                        ElseIf oIssue.Responses.SelectedResponse.Value = oIssue.Responses(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes).Value Then
                            ' Cancelling leaves the issue in the list, and the loop goes on over
                            ' the remaining issues.
                            Cancel = True
                        End If

                    End If 'oIssue is not Nothing
                End If 'ValidationIssues.Count > 0
            End While

        End Sub

        ''' <summary>
        ''' Returns a collection  of registrants for the current product
        ''' </summary>
        ''' <returns>Dataset</returns>
        Public Overrides Function GetRegistrants(ProductId As Long, LineStatus As String, ShowBadges As Boolean) As DataSet
            ' Both statements share the same joins and filters, so a change to one normally
            ' belongs in the other too. The first is handed to the first item, and only the second
            ' is run here.
            Dim RtnDS As DataSet = Nothing
            Dim objSQLBuilder As New StringBuilder
            Dim objSqlRequest As SimpleRequest = Nothing


            objSqlRequest = Nothing
            'BUILD SQL SERVER QUERY
            With objSQLBuilder
                .Length = 0
                ' This statement inserts rather than selects, and its first selected value is a
                ' literal token in the text; this method only stores it.
                .Append(" INSERT INTO TRS_PROCESSEDRECORD_FOR_ACS(TRS_JOB_ID,MASTER_CUSTOMER_ID,SUB_CUSTOMER_ID,CUS_ADDRESS_ID,ADDRESS_TYPE_CODE,KEY_LINE_ID,CURRENT_KEY_LINE_ID) ")
                .Append(" SELECT ~~ , ")
                .Append("        CA.MASTER_CUSTOMER_ID, ")
                .Append("        CA.SUB_CUSTOMER_ID, ")
                .Append("        CA.CUS_ADDRESS_ID, ")
                .Append("        CA.ADDRESS_TYPE_CODE, ")
                .Append("        CA.KEY_LINE_ID, ")
                .Append("        CA.CURRENT_KEY_LINE_ID ")
                .Append(" FROM   ORDER_MASTER OMASTER ")
                .Append("        INNER JOIN ORDER_DETAIL ORDDETAIL ON ORDDETAIL.ORDER_NO = OMASTER.ORDER_NO ")
                ' Addresses come from CUS_ADDRESS_VW here, while the executed statement joins
                ' CUS_ADDRESS.
                .Append("        INNER JOIN CUS_ADDRESS_VW CA ON ORDDETAIL.SHIP_ADDRESS_ID = CA.CUS_ADDRESS_ID ")
                .Append("        INNER JOIN CUSTOMER CUST ON CUST.MASTER_CUSTOMER_ID = ORDDETAIL.SHIP_MASTER_CUSTOMER_ID ")
                .Append("                                    AND CUST.SUB_CUSTOMER_ID = ORDDETAIL.SHIP_SUB_CUSTOMER_ID ")
                ' Employer data joins only for individual records (RECORD_TYPE 'I') with an
                ' employment active at the database's current date; otherwise the PRIMEMP columns
                ' are NULL and the row is kept.
                .Append("        LEFT OUTER JOIN CUS_PRIMARY_EMPLOYMENT_VW PRIMEMP ON PRIMEMP.LINK_MASTER_ID = CUST.MASTER_CUSTOMER_ID ")
                .Append("                                                             AND PRIMEMP.SUB_CUSTOMER_ID = CUST.SUB_CUSTOMER_ID ")
                .Append("                                                             AND PRIMEMP.EMPLOYMENT_BEGIN_DATE <= GETDATE() ")
                .Append("                                                             AND ( PRIMEMP.EMPLOYMENT_END_DATE >= GETDATE() ")
                .Append("                                                                   OR PRIMEMP.EMPLOYMENT_END_DATE IS NULL ")
                .Append("                                                                 ) ")
                .Append("                                                             AND CUST.RECORD_TYPE = 'I' ")
                'Added 2 joins with order detail badge for Master Block Product 
                '            if Show Badges flag yes is selected.
                If ShowBadges = True Then
                    ' The badge joins are outer joins, so an order line with no badge still
                    ' appears, while one with several badges yields one row per badge.
                    .Append("        LEFT OUTER JOIN ORDER_DETAIL_BADGE ORDDETAILBDG ON ORDDETAIL.ORDER_NO = ORDDETAILBDG.ORDER_NO ")
                    .Append("                                                           AND ORDDETAILBDG.ORDER_LINE_NO = ORDDETAIL.ORDER_LINE_NO ")
                    .Append("        LEFT OUTER JOIN APP_CODE APPCODE ON ORDDETAILBDG.BADGE_TYPE_CODE = APPCode.Code ")
                    .Append("                                            AND APPCODE.TYPE = 'BADGE_TYPE' ")
                End If
                ' The opening parenthesis added for C is closed by the line-status clause below,
                ' so these two If blocks must change together.
                If LineStatus.Trim.ToUpper() = "C" Then
                    .Append(" WHERE (OMASTER.ORDER_STATUS_CODE = 'C' ")
                ElseIf LineStatus.Trim.ToUpper() = "P" Then
                    ' For P, orders in either A or P status qualify; any other value matches
                    ' status A only.
                    .Append(" WHERE OMASTER.ORDER_STATUS_CODE IN ( 'A', 'P' ) ")
                Else
                    .Append(" WHERE OMASTER.ORDER_STATUS_CODE = 'A' ")
                End If
                If LineStatus.Trim.ToUpper() = "C" Then
                    ' For C, a row qualifies if its order status or its line status matches.
                    ' Example: LineStatus "c" and ProductId 42 give WHERE (ORDER_STATUS_CODE = 'C'
                    ' OR LINE_STATUS_CODE = 'c') AND PRODUCT_ID = 42. The status test is trimmed
                    ' and upper-cased, but the literal keeps the caller's text, with only single
                    ' quotes doubled.
                    .Append(" OR ORDDETAIL.LINE_STATUS_CODE = '" & LineStatus.Replace("'", "''") & "') ")
                Else
                    ' For any other value, both the order status and the line status must match.
                    .Append(" AND ORDDETAIL.LINE_STATUS_CODE = '" & LineStatus.Replace("'", "''") & "' ")
                End If

                ' ProductId is a Long, so it is written into the text as a bare number.
                .Append(" AND ORDDETAIL.PRODUCT_ID = " & ProductId)
                .Append(" ORDER BY CUST.LAST_FIRST_NAME  ")
            End With
            ' Me(0) requires the collection to hold at least one product; the stored text is not
            ' run by this method.
            Me(0).GetRegistrantsForACS = objSQLBuilder.ToString

            ' Clear and Length = 0 both empty the builder before the second statement is written.
            objSQLBuilder.Clear()
            With objSQLBuilder
                .Length = 0
                .Append(" SELECT CUST.LAST_FIRST_NAME, ")
                .Append("        ORDDETAIL.RATE_STRUCTURE, ")
                .Append("        ORDDETAIL.RATE_CODE, ")
                .Append("        CUST.FIRST_NAME, ")
                .Append("        CUST.MIDDLE_NAME, ")
                .Append("        CUST.LAST_NAME, ")
                .Append("        CUST.NAME_PREFIX, ")
                .Append("        CUST.NAME_SUFFIX, ")
                .Append("        CA.ADDRESS_1, ")
                .Append("        CA.ADDRESS_2, ")
                .Append("        CA.CITY, ")
                .Append("        CA.STATE, ")
                .Append("        CA.POSTAL_CODE, ")
                .Append("        CA.COUNTRY_CODE, ")
                'Added 15 extra columns from order detail badge table, 
                '            if the Master Block Product Show Badges flag yes is selected.
                'Badge Information
                If ShowBadges = True Then
                    .Append("        ORDDETAILBDG.BADGE_SEQ, ")
                    .Append("        ORDDETAILBDG.BADGE_TYPE_CODE BDGTYPE, ")
                    .Append("        APPCODE.DESCR BADGETYPEDESCR, ")
                    .Append("        ORDDETAILBDG.FIRST_NAME BADGE_FIRST_NAME, ")
                    .Append("        ORDDETAILBDG.LAST_NAME BADGE_LAST_NAME, ")
                    .Append("        ORDDETAILBDG.NICKNAME BADGE_NICKNAME, ")
                    .Append("        ORDDETAILBDG.FULL_NAME BADGE_FULL_NAME, ")
                    .Append("        ORDDETAILBDG.COMPANY_NAME BADGE_COMPANY_NAME, ")
                    .Append("        ORDDETAILBDG.BOOTH_NO BADGE_BOOTH_NO, ")
                    .Append("        ORDDETAILBDG.PAID_FLAG BADGE_PAID_FLAG, ")
                    .Append("        ORDDETAILBDG.CITY BADGE_CITY, ")
                    .Append("        ORDDETAILBDG.STATE BADGE_STATE, ")
                    .Append("        ORDDETAILBDG.COUNTRY_CODE BADGE_COUNTRY_CODE, ")
                    .Append("        ORDDETAILBDG.PRIMARY_JOB_TITLE BADGE_PRIMARY_JOB_TITLE, ")
                    .Append("        ORDDETAILBDG.RATE_CODE BADGE_RATE_CODE, ")
                Else
                    .Append("        NULL AS BADGE_SEQ, ")
                    .Append("        ' ' BDGTYPE, ")
                    .Append("        ' ' BADGETYPEDESCR, ")
                    .Append("        ' ' BADGE_FIRST_NAME, ")
                    .Append("        ' ' BADGE_LAST_NAME, ")
                    .Append("        ' ' BADGE_NICKNAME, ")
                    .Append("        ' ' BADGE_FULL_NAME, ")
                    .Append("        ' ' BADGE_COMPANY_NAME, ")
                    .Append("        ' ' BADGE_BOOTH_NO, ")
                    .Append("        ' ' BADGE_PAID_FLAG, ")
                    .Append("        ' ' BADGE_CITY, ")
                    .Append("        ' ' BADGE_STATE, ")
                    .Append("        ' ' BADGE_COUNTRY_CODE, ")
                    .Append("        ' ' BADGE_PRIMARY_JOB_TITLE, ")
                    .Append("        ' ' BADGE_RATE_CODE, ")
                End If
                .Append("        OMASTER.ORDER_NO ORDER_NO, ")
                .Append("        ORDDETAIL.ORDER_LINE_NO AS ORDER_LINE_NO, ")
                .Append("        ORDDETAIL.ORDER_QTY AS ORDER_QTY, ")
                .Append("        ORDDETAIL.LINE_STATUS_CODE, ")
                .Append("        CUST.PRIMARY_PHONE, ")
                .Append("        CUST.PRIMARY_EMAIL_ADDRESS, ")
                .Append("        OMASTER.ORDER_DATE, ")
                .Append("        CUST.MASTER_CUSTOMER_ID, ")
                .Append("        CUST.SUB_CUSTOMER_ID, ")
                .Append("        CUST.RECORD_TYPE, ")
                ' The employer columns are NULL wherever the employment join found no current row.
                .Append("        PRIMEMP.LABEL_NAME AS PRIMARY_EMPLOYER, ")
                .Append("        PRIMEMP.MASTER_CUSTOMER_ID AS EMP_MASTER_CUST_ID, ")
                .Append("        PRIMEMP.SUB_CUSTOMER_ID AS EMP_SUB_CUST_ID ")
                .Append(" FROM   ORDER_MASTER OMASTER ")
                .Append("        INNER JOIN ORDER_DETAIL ORDDETAIL ON ORDDETAIL.ORDER_NO = OMASTER.ORDER_NO ")
                .Append("        INNER JOIN CUS_ADDRESS CA ON ORDDETAIL.SHIP_ADDRESS_ID = CA.CUS_ADDRESS_ID ")
                .Append("        INNER JOIN CUSTOMER CUST ON CUST.MASTER_CUSTOMER_ID = ORDDETAIL.SHIP_MASTER_CUSTOMER_ID ")
                .Append("                                    AND CUST.SUB_CUSTOMER_ID = ORDDETAIL.SHIP_SUB_CUSTOMER_ID ")
                .Append("        LEFT OUTER JOIN CUS_PRIMARY_EMPLOYMENT_VW PRIMEMP ON PRIMEMP.LINK_MASTER_ID = CUST.MASTER_CUSTOMER_ID ")
                .Append("                                                             AND PRIMEMP.SUB_CUSTOMER_ID = CUST.SUB_CUSTOMER_ID ")
                .Append("                                                             AND PRIMEMP.EMPLOYMENT_BEGIN_DATE <= GETDATE() ")
                .Append("                                                             AND ( PRIMEMP.EMPLOYMENT_END_DATE >= GETDATE() ")
                .Append("                                                                   OR PRIMEMP.EMPLOYMENT_END_DATE IS NULL ")
                .Append("                                                                 ) ")
                .Append("                                                             AND CUST.RECORD_TYPE = 'I' ")
                'Added 2 joins with order detail badge for Master Block Product 
                '            if Show Badges flag yes is selected.
                If ShowBadges = True Then
                    .Append("        LEFT OUTER JOIN ORDER_DETAIL_BADGE ORDDETAILBDG ON ORDDETAIL.ORDER_NO = ORDDETAILBDG.ORDER_NO ")
                    .Append("                                                           AND ORDDETAILBDG.ORDER_LINE_NO = ORDDETAIL.ORDER_LINE_NO ")
                    .Append("        LEFT OUTER JOIN APP_CODE APPCODE ON ORDDETAILBDG.BADGE_TYPE_CODE = APPCode.Code ")
                    .Append("                                            AND APPCODE.TYPE = 'BADGE_TYPE' ")
                End If
                ' Same status filter as the stored statement, including the paired parenthesis for
                ' C.
                If LineStatus.Trim.ToUpper() = "C" Then
                    .Append(" WHERE (OMASTER.ORDER_STATUS_CODE = 'C' ")
                ElseIf LineStatus.Trim.ToUpper() = "P" Then
                    .Append(" WHERE OMASTER.ORDER_STATUS_CODE IN ( 'A', 'P' ) ")
                Else
                    .Append(" WHERE OMASTER.ORDER_STATUS_CODE = 'A' ")
                End If
                If LineStatus.Trim.ToUpper() = "C" Then
                    .Append(" OR ORDDETAIL.LINE_STATUS_CODE = '" & LineStatus.Replace("'", "''") & "') ")
                Else
                    .Append(" AND ORDDETAIL.LINE_STATUS_CODE = '" & LineStatus.Replace("'", "''") & "' ")
                End If

                .Append(" AND ORDDETAIL.PRODUCT_ID = " & ProductId)
                .Append(" ORDER BY CUST.LAST_FIRST_NAME  ")

            End With

            ' The request has no parameters, because every value is already embedded in the text.
            objSqlRequest = New SimpleRequest("MeetingProductRegistrants", objSQLBuilder.ToString, Nothing)
            'run current dataset 
            RtnDS = ReturnDataTableQuery(objSqlRequest)

            Return RtnDS
        End Function

        ''' <summary>
        ''' Run Given SQL string and return the results in a dataset
        ''' </summary>
        ''' <param name="pSelectRequest"></param>
        ''' <returns></returns>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
            Dim oRequestSet As RequestSet = Nothing
            Dim oResultSet As IResultSet = Nothing
            Dim retunSet As DataSet = Nothing
            Try
                oRequestSet = New RequestSet()
                ' The request goes straight to Global.App.GetData, and Unpack turns the returned
                ' result set into the DataSet.
                oResultSet = Global.App.GetData(pSelectRequest)
                retunSet = oResultSet.Unpack()
            Catch ex As Exception
                ' Any failure is rethrown to GetRegistrants, and the Finally block still runs
                ' first.
                Throw ex
            Finally
                If oRequestSet IsNot Nothing Then
                    oRequestSet.Clear()
                    oRequestSet = Nothing
                End If
            End Try
            Return retunSet
        End Function

    End Class

End Namespace
