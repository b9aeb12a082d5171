' Builds the T-SQL text of the CUS595_UpdateDupCustomer_SP procedure, which moves rows from a
' duplicate customer to a retained customer. It emits conditional UPDATE and cascading DELETE
' blocks, each followed by an @@ERROR check. It also orders the merge tables so a referenced (PK)
' table gets a lower seq_no than the tables that point at it. All emitted lines pass through
' DoIndentation, which shares the indentGlobal counter, so text must be appended in the order it
' is generated. The sequencing and delete walks filter shared DefaultViews and restore each filter
' for their caller.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Web.HttpContext
Imports CALNENIX.DataAccess
Imports System.Data.SqlClient
Imports CALNENIX.Common
Imports System.Data
Imports System.Xml
Imports CALNENIX.CommunicationLayer

Namespace CustomerInfo

    Partial Public Class CustomerDuplicateMergeTables
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMergeTables

#Region "Member variables"
        ''' <summary>
        ''' Case-insensitive set of the table names on the current CheckField recursion path. A name
        ''' is added on entry and removed on exit, so a cycle of foreign keys stops, while the same
        ''' table can still be reached again through a different branch.
        ''' </summary>
        Private checkFieldPath As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

#End Region

#Region "Supporting Procedures for SP"
        Private Function GetErrorCode(ByVal errorNo As String, ByVal rowCount As String, ByVal operation As String, ByVal ErrorMessage As String) As String

            Try
                Dim sb As StringBuilder = New StringBuilder()

                ' @@ERROR and @@ROWCOUNT are reset by every T-SQL statement, so both are captured
                ' in a single SELECT, before anything else runs.
                Dim errorcodeString As String = "SELECT @lv_ErrorNo = " + errorNo + ",  @lv_RowCount = " + rowCount + " , " +
                                                "@lv_Operation = " + Functions.QuoteString(operation) + " , @lv_ErrorMessage = " + Functions.QuoteString(ErrorMessage)
                sb.Append(DoIndentation(""))
                sb.Append(DoIndentation(errorcodeString))
                ' INSIDE indents the GOTO line under the IF, and the empty OUTSIDE call below
                ' steps indentGlobal back without emitting a new line, so the block leaves the
                ' indent where it found it.
                sb.Append(DoIndentation("IF (@lv_ErrorNo <> 0)  ", IndentDirection.INSIDE))
                sb.Append(DoIndentation("GOTO EXIT_ERROR "))
                sb.Append(DoIndentation("", IndentDirection.OUTSIDE, False))

                Return sb.ToString
            Catch ex As Exception
                Throw ex
            Finally

            End Try

        End Function

        Private Function GetUpdateSQL(ByVal tableName As String _
                                         , ByVal masterCusIdCol As String _
                                         , ByVal subCusIdCol As String _
                                         , ByVal opCriteria As String) As String
            Try
                Dim sb As StringBuilder = New StringBuilder()

                ' The " (NOLOCK) WHERE ..." part is appended right after tableName on the same
                ' line, because this first Append adds no newline.
                sb.Append("IF EXISTS (SELECT 1 FROM " & tableName)
                sb.Append(DoIndentation(" (NOLOCK) WHERE " & opCriteria & ")", IndentDirection.NONE))
                sb.Append(DoIndentation("", IndentDirection.NONE))
                sb.Append(DoIndentation("BEGIN", IndentDirection.INSIDE))
                sb.Append(DoIndentation("", IndentDirection.NONE))
                sb.Append(DoIndentation("UPDATE " & tableName & " ", IndentDirection.NONE))
                sb.Append(DoIndentation("SET " & masterCusIdCol & " =  @ip_RetainedMastCus , ", IndentDirection.NONE))
                sb.Append(DoIndentation(subCusIdCol & " =  @ip_RetainedSubCus   ", IndentDirection.NONE))

                ' The row filter on modColDS is left set after this call; any other code that
                ' reads that view gets this table's filter.
                modColDS.Tables(0).DefaultView.RowFilter = "table_name = '" & tableName & "'"

                ' The audit columns (and the address-detail extras) are added only when modColDS
                ' has a row for this table; otherwise only the two customer columns are set.
                If modColDS.Tables(0).DefaultView.Count > 0 Then
                    If tableName = "CUS_ADDRESS_DETAIL" AndAlso masterCusIdCol.Trim() = "COMPANY_MAST_CUST" AndAlso subCusIdCol.Trim() = "COMPANY_SUB_CUST" Then
                        ''as address detail record contains from and to fields, company name update was comming multiple time based on from and to event fired , by adding condition of company_masr_cust and company_sub_cust it was restricted to only from
                        sb.Append(DoIndentation(", COMPANY_NAME = @ip_RetainedCusName", IndentDirection.NONE))
                        ' Swaps the duplicate's name inside the formatted text for the retained
                        ' name followed by CHAR(13).
                        sb.Append(DoIndentation(", FORMATTED_DETAIL = REPLACE(FORMATTED_DETAIL, @ip_DuplCusName, @ip_RetainedCusName + CHAR(13))", IndentDirection.NONE))
                    End If

                    ' Style 126 converts GETDATE() to ISO 8601 text, truncated to 23 characters
                    ' (milliseconds), before it is cast back to DATETIME.
                    sb.Append(DoIndentation(",MODOPER =  @ip_Called_From  , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126)  AS DATETIME)    ", IndentDirection.NONE))
                End If
                sb.Append(DoIndentation("WHERE  " & opCriteria, IndentDirection.NONE))
                sb.Append(DoIndentation("END ", IndentDirection.OUTSIDE))

                Dim updateErrorMsg As String = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :" & tableName
                ' isNewLine False stops a blank line from being added after the error block, which
                ' already ends with a newline.
                sb.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", updateErrorMsg), IndentDirection.NONE, False))

                Return sb.ToString
            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Function

        ''' <summary>
        ''' Prefixes indentStr with indentGlobal spaces. OUTSIDE lowers the shared counter by 2
        ''' before the line is written, and INSIDE raises it by 2 after. Example: at 4, "BEGIN" with
        ''' INSIDE gives "    BEGIN" and leaves 6; then "END" with OUTSIDE drops to 4 and gives "
        ''' END". Only the first line of a multi-line string is indented.
        ''' </summary>
        Private Function DoIndentation(ByVal indentStr As String, Optional ByVal indentLocation As IndentDirection = IndentDirection.NONE,
                                 Optional ByVal isNewLine As Boolean = True) As String
            Try

                If indentLocation = IndentDirection.OUTSIDE Then
                    'Reducing spaces before adding string
                    indentGlobal = indentGlobal - 2
                End If

                ' Clamping to zero keeps unbalanced OUTSIDE calls from making Space() receive a
                ' negative count.
                If indentGlobal < 0 Then
                    indentGlobal = 0
                End If

                indentStr = Space(indentGlobal) & indentStr

                If isNewLine = True Then
                    indentStr = indentStr & Environment.NewLine
                End If

                If indentLocation = IndentDirection.INSIDE Then
                    'Increasing spaces before adding next string
                    indentGlobal = indentGlobal + 2
                End If

                Return indentStr

            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Function

#End Region

#Region "Sequencing"

        ''' <summary>
        ''' Repeats full passes over the merge tables until a pass makes no swap. A swap can break
        ''' an order that an earlier table in the same pass had already checked, so one pass is not
        ''' enough.
        ''' </summary>
        Private Sub ArrangeDataSequence()
            Try
                Dim mergeTableDS As DataSet = GetMergeSeqData()

                isSwappingDone = True
                ' SwapSequenceNo is the only code here that sets isSwappingDone back to True; a
                ' pass with no swaps ends the loop.
                While isSwappingDone = True
                    isSwappingDone = False
                    'If the records are being swapped then we need to check all over again the current sequence to ensure there are no breaks
                    For Each row As DataRow In mergeTableDS.Tables(0).Rows
                        ' An empty parent name makes CheckField clear the PKFKDS filter when it
                        ' finishes, rather than restore a caller's filter.
                        CheckField(row("table_name"), "")
                    Next

                End While
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Makes sure the referenced (PK) table comes before the referencing (FK) table. Equal
        ''' numbers are left unchanged, because only a strictly greater PK number triggers a swap.
        ''' </summary>
        Private Sub CheckSequence(ByVal pkTableName As String, ByVal fKTablename As String)
            Try
                Dim pkSeqNo As Integer = GetSequenceNo(pkTableName)
                Dim fkSeqNo As Integer = GetSequenceNo(fKTablename)

                'Checking to see the order is correct or not
                If pkSeqNo > fkSeqNo Then
                    ' For example, with pk 7 and fk 3, the swap gives pk 3 and fk 7.
                    SwapSequenceNo(pkTableName, fKTablename, pkSeqNo, fkSeqNo)
                End If
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' Looks up a table's seq_no in mergeSeqDS, returning 0 when the table has no row there. If
        ''' several rows match, the last one enumerated wins.
        ''' </summary>
        Private Function GetSequenceNo(ByVal tableName As String) As Integer
            Try
                Dim seqNo As Integer = 0
                'Getting the current sequence no for the table
                Dim findExpression As String = String.Empty

                findExpression = "Table_name = " & Functions.QuoteString(tableName)

                Dim dataView As DataView
                dataView = mergeSeqDS.Tables(0).DefaultView
                ' The DefaultView is shared with the other sequencing methods, so its filter is
                ' cleared before this lookup and again after it.
                dataView.RowFilter = ""
                dataView.RowFilter = findExpression

                For Each row As DataRowView In dataView
                    seqNo = row("seq_no")
                Next
                dataView.RowFilter = ""

                Return seqNo
            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Function

        ''' <summary>
        ''' Exchanges the seq_no values of the two tables in mergeSeqDS and raises isSwappingDone so
        ''' ArrangeDataSequence runs another pass. It expects exactly the two rows to match the
        ''' filter, since it indexes positions 0 and 1.
        ''' </summary>
        Private Sub SwapSequenceNo(ByVal pkTableName As String, ByVal fKTablename As String, ByVal pKSeqNo As Integer, ByVal fKSeqNo As Integer)
            Try
                Dim tempSeqNo As Integer = 0
                Dim findExpression As String = String.Empty
                findExpression = "Table_name = " & Functions.QuoteString(pkTableName) & " or Table_name = " & _
                                                                Functions.QuoteString(fKTablename)

                Dim dataView As DataView
                dataView = mergeSeqDS.Tables(0).DefaultView
                dataView.RowFilter = ""
                dataView.RowFilter = findExpression
                ' Because pKSeqNo > fKSeqNo, position 0 of the ascending sort is the FK table's
                ' row and position 1 is the PK table's row.
                dataView.Sort = "seq_no asc"
                dataView.AllowEdit = True
                ' Both edits are opened before either value is written, so the sorted positions
                ' read at 0 and 1 refer to the rows chosen by the sort above.
                dataView(0).BeginEdit()
                dataView(1).BeginEdit()
                ' The lower-numbered FK row receives the PK's larger number and the PK row
                ' receives the smaller one, e.g. FK 3→7 and PK 7→3.
                dataView(0).Item("seq_no") = pKSeqNo
                dataView(1).Item("seq_no") = fKSeqNo
                dataView(0).EndEdit()
                dataView(1).EndEdit()
                ' AcceptChanges commits the new numbers as the rows' current values, which later
                ' lookups and sorts read.
                mergeSeqDS.Tables(0).AcceptChanges()
                dataView.RowFilter = ""
                isSwappingDone = True
            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Reloads the merge column list, in which every seq_no is 0, and stamps each table's
        ''' computed seq_no from mergeSeqDS onto all of its rows. It returns that view sorted by
        ''' seq_no, giving the order in which the per-table SQL is generated.
        ''' </summary>
        Private Function MergeDataForSequenceNo() As DataView
            Try
                Dim findExpression As String = String.Empty
                Dim mergeDS As DataSet
                Dim seqDV As DataView = Nothing
                mergeDS = GetDupMergeData()
                Dim seqNo As Integer
                Dim tableName As String

                Dim mergeSeqDV As DataView
                mergeSeqDV = mergeSeqDS.Tables(0).DefaultView

                seqDV = mergeDS.Tables(0).DefaultView

                ' A table can have several rows in the merge list (one per customer column pair),
                ' so each one gets the same number.
                For i As Integer = 0 To mergeSeqDS.Tables(0).Rows.Count - 1
                    tableName = mergeSeqDS.Tables(0).Rows(i)("table_name")
                    seqNo = mergeSeqDS.Tables(0).Rows(i)("seq_no")
                    findExpression = "table_name = " & Functions.QuoteString(tableName)
                    seqDV.RowFilter = ""
                    seqDV.RowFilter = findExpression

                    For index = 0 To seqDV.Count - 1
                        seqDV(index)("seq_no") = seqNo
                    Next

                    seqDV.RowFilter = ""
                Next
                seqDV.RowFilter = ""
                ' The returned view has no filter and is sorted ascending, so tables that other
                ' tables reference come first.
                seqDV.Sort = "seq_no asc"
                Return seqDV

            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Function

        ''' <summary>
        ''' Appends a block that deletes the duplicate customer's rows only where the retained
        ''' customer already has a row with the same remaining key. Those rows would collide if
        ''' updated, so they are removed instead of moved. The table's updateStatusView entry is
        ''' then marked DONE.
        ''' </summary>
        Private Sub GetDeleteSQL(ByVal tableName As String, ByVal masterCusIdCol As String, ByVal subCusIdCol As String, ByRef spQuery As StringBuilder)

            Try

                Dim sqlStr As String = GetDeleteWhereSQL(tableName, masterCusIdCol, subCusIdCol)

                Dim ifExistsStr As String = GetIFEXISTSCheckForDelete(tableName, masterCusIdCol, subCusIdCol, sqlStr)

                Dim deleteErrorMsg As String = "CUS595_UpdateDupCustomer_SP : Error in deleting records for table :" & tableName

                With spQuery
                    .Append(DoIndentation("IF EXISTS( ", IndentDirection.NONE))
                    .Append(DoIndentation(ifExistsStr))
                    ' OUTSIDE on the closing parenthesis steps the indent back by 2 before BEGIN
                    ' steps it forward again.
                    .Append(DoIndentation(")", IndentDirection.OUTSIDE))
                    .Append(DoIndentation("BEGIN", IndentDirection.INSIDE))
                    .Append(DoIndentation("DELETE FROM " & tableName))
                    .Append(DoIndentation("WHERE " & masterCusIdCol & "  =  @ip_DuplMastCus"))
                    .Append(DoIndentation("AND " & subCusIdCol & "  =  @ip_DuplSubCus"))
                    ' The correlated subquery aliases the retained rows as D; sqlStr supplies
                    ' "D.col = table.col AND" pairs and ends in AND, so the two D customer
                    ' conditions below complete the predicate.
                    .Append(DoIndentation("AND EXISTS ( SELECT 1 FROM " & tableName & " AS D (NOLOCK)"))
                    ' For FTS_CUSTOMER_INFO no key columns are compared, so every duplicate row is
                    ' deleted once the retained customer has any row in that table.
                    If tableName = "FTS_CUSTOMER_INFO" Then
                        .Append(DoIndentation("WHERE "))
                    Else
                        .Append(DoIndentation("WHERE " & sqlStr))
                    End If
                    .Append(DoIndentation("D." & masterCusIdCol & " =  @ip_RetainedMastCus"))
                    .Append(DoIndentation("AND D." & subCusIdCol & "  =  @ip_RetainedSubCus )"))
                    .Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "DELETE", deleteErrorMsg)))
                    .Append(DoIndentation("END", IndentDirection.NONE))
                    .Append(DoIndentation(" ", IndentDirection.OUTSIDE))
                End With

                ' The updateStatusView filter stays on this table afterwards. GetAllDeleteSQL
                ' resets it before its own check.
                updateStatusView.RowFilter = "table_name = " & Functions.QuoteString(tableName)
                If updateStatusView.Count > 0 Then
                    updateStatusView(0)("status") = "DONE"
                End If

            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Returns a query that yields a row only when both the duplicate customer and the retained
        ''' customer have at least one row in the table. INTERSECT of the two "SELECT 1" sets is
        ''' non-empty only when both are non-empty.
        ''' </summary>
        Private Function GetIFEXISTSCheckForDelete(ByVal tablename As String, ByVal masterCusIdCol As String, ByVal subCusIdCol As String, ByVal deleteWhereClause As String) As String
            Try
                Dim sb As StringBuilder = New StringBuilder()
                With sb
                    .Append(DoIndentation("SELECT 1", IndentDirection.NONE))
                    .Append(DoIndentation("FROM dbo." & tablename & " AS A (NOLOCK) WHERE "))
                    .Append(DoIndentation("A." & masterCusIdCol & " = @ip_DuplMastCus "))
                    .Append(DoIndentation("AND A." & subCusIdCol & " = @ip_DuplSubCus "))
                    ' The second SELECT is indented one step by INSIDE, and OUTSIDE on its FROM
                    ' line brings the indent back to where it was.
                    .Append(DoIndentation("INTERSECT", IndentDirection.NONE))
                    .Append(DoIndentation("SELECT 1", IndentDirection.INSIDE))
                    .Append(DoIndentation("FROM dbo." & tablename & " AS D (NOLOCK) WHERE", IndentDirection.OUTSIDE))
                    .Append(DoIndentation("D." & masterCusIdCol & " = @ip_RetainedMastCus "))
                    .Append(DoIndentation("AND D." & subCusIdCol & " = @ip_RetainedSubCus "))
                End With

                Return sb.ToString
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Builds the key-matching part of the delete subquery from the table's PK columns in
        ''' pkTableColsDS, skipping the two customer columns, which are compared separately.
        ''' Example: PK (MAST_CUST, SUB_CUST, ADDR_TYPE) on CUS_ADDRESS gives "D.ADDR_TYPE =
        ''' CUS_ADDRESS.ADDR_TYPE AND ". It returns an empty string when only the customer columns
        ''' form the key.
        ''' </summary>
        Private Function GetDeleteWhereSQL(ByVal tableName As String, ByVal masterCusIdCol As String, ByVal subCusIdCol As String) As String
            Try
                Dim compareStr As String = String.Empty

                '-- Looping through all columns that make the PK for current table
                '-- Ignoring the CUST_IDs since these have to be updated to the new value and formatting the remaining columns in sql
                Dim pkDV As DataView = pkTableColsDS.Tables(0).DefaultView
                pkDV.RowFilter = ""
                pkDV.RowFilter = "table_name = " & Functions.QuoteString(tableName)

                Dim pkColName As String
                If Not IsNothing(pkDV) And pkDV.Count > 0 Then
                    For Each row As DataRowView In pkDV
                        pkColName = row("column_name")

                        ' The column names are compared in lower case, so the case of the
                        ' configured names does not matter.
                        If pkColName.ToLower() <> masterCusIdCol.ToLower And pkColName.ToLower() <> subCusIdCol.ToLower Then
                            If compareStr = "" Then
                                compareStr = "D." & pkColName & " = " & tableName & "." & pkColName
                            Else
                                compareStr = compareStr & " AND D." & pkColName & " = " & tableName & "." & pkColName
                            End If
                        End If

                    Next
                End If

                ' The trailing AND lets the caller append the D customer conditions directly after
                ' the key pairs.
                If compareStr <> "" Then
                    compareStr = compareStr & " AND " & Environment.NewLine
                End If

                ' For these four tables the generated pairs are replaced entirely by a fixed list
                ' of matching columns. CUS_OPT_IN also matches when D's OPTION_SHORT_SUBNAME is
                ' NULL.
                If tableName = "CUS_SEGMENT_MEMBER" Then
                    compareStr = " D.ORG_ID = cus_segment_member.ORG_ID AND  D.ORG_UNIT_ID = cus_segment_member.ORG_UNIT_ID AND " & Environment.NewLine & _
                                DoIndentation(" D.SEGMENT_RULE_CODE = cus_segment_member.SEGMENT_RULE_CODE AND  D.SEGMENT_LINK_ID1 = cus_segment_member.SEGMENT_LINK_ID1 AND ") & _
                                    DoIndentation(" D.SEGMENT_LINK_ID2 = cus_segment_member.SEGMENT_LINK_ID2 AND ", IndentDirection.NONE, False)
                ElseIf tableName = "CUS_CREDIT_CARD_PROFILE" Then
                    compareStr = " D.PAYMENT_HANDLER = CUS_CREDIT_CARD_PROFILE.PAYMENT_HANDLER AND " & Environment.NewLine & _
                                DoIndentation(" D.MERCHANT_ID = CUS_CREDIT_CARD_PROFILE.MERCHANT_ID AND ") & _
                                    DoIndentation(" D.CC_REFERENCE = CUS_CREDIT_CARD_PROFILE.CC_REFERENCE AND ", IndentDirection.INSIDE, False)
                ElseIf tableName = "CUS_VOLUNTEER_REFERENCE" Then
                    compareStr = "  D.REFERENCE_MAST_CUST_ID = " & tableName & ".REFERENCE_MAST_CUST_ID" & Environment.NewLine & _
                                DoIndentation(" AND D.REFERENCE_SUB_CUST_ID = " & tableName & ".REFERENCE_SUB_CUST_ID AND ", IndentDirection.INSIDE, False)
                ElseIf tableName = "CUS_OPT_IN" Then
                    compareStr = "  D.OPTION_TYPE_CODE = " & tableName & ".OPTION_TYPE_CODE" & Environment.NewLine & _
                                DoIndentation(" AND D.OPTION_SHORT_NAME = " & tableName & ".OPTION_SHORT_NAME") & _
                               DoIndentation(" AND (D.OPTION_SHORT_SUBNAME IS NULL OR D.OPTION_SHORT_SUBNAME = " & tableName & ".OPTION_SHORT_SUBNAME) AND ", IndentDirection.INSIDE, False)
                End If

                Return compareStr

            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Function

#End Region

#Region "Cascade Delete"
        ''' <summary>
        ''' Emits deletes depth first: for each child table from GetChildTable, it first handles
        ''' that child's own descendants, and only then emits this table's delete. Rows in
        ''' referencing tables are therefore removed before the rows they point at. It is skipped
        ''' when the table has no 'NOT DONE' status row.
        ''' </summary>
        Private Sub GetAllDeleteSQL(ByVal tableName As String, ByVal masterCusIdCol As String, ByVal subCusIdCol As String, ByRef spQuery As StringBuilder, ByVal parentTableName As String)

            Dim row As DataRow
            Try
                Dim fkMastCusCol As String
                Dim fkSubcusCol As String
                Dim fkDS As DataSet
                Dim fkTableName As String

                Dim strChildTablename As String = String.Empty
                updateStatusView.RowFilter = ""
                ' A table already marked DONE by GetDeleteSQL fails this filter, so it is not
                ' walked again through another parent.
                updateStatusView.RowFilter = "table_name = " & Functions.QuoteString(tableName) & " AND STATUS = 'NOT DONE'"

                If updateStatusView.Count = 0 Then
                    If tableName.Trim = "" Then
                        ' The Finally block also runs on Exit Sub, so this restore matches the one
                        ' there.
                        mainDS.Tables(0).DefaultView.RowFilter = ""
                    Else
                        mainDS.Tables(0).DefaultView.RowFilter = "table_name = " & Functions.QuoteString(tableName)
                    End If
                    Exit Sub
                End If

                Dim mainDV As DataView = mainDS.Tables(0).DefaultView
                fkDS = GetChildTable(tableName)
                If fkDS IsNot Nothing AndAlso fkDS.Tables.Count > 0 Then
                    For Each row In fkDS.Tables(0).Rows
                        mainDV.RowFilter = ""
                        fkTableName = row("Fk_table_name")
                        strChildTablename = "table_name = " & Functions.QuoteString(fkTableName)
                        mainDV.RowFilter = strChildTablename

                        ' The upper bound is read once, before the recursive call changes and then
                        ' restores the mainDV filter that this loop indexes into.
                        For i = 0 To mainDV.Count - 1
                            fkMastCusCol = mainDV(i)("mast_cust_column")
                            fkSubcusCol = mainDV(i)("sub_cust_column")
                            ' Only the child's first customer column pair recurses into its
                            ' descendants. Further pairs of the same table, such as a second
                            ' customer reference, just get their own delete block.
                            If i = 0 Then
                                GetAllDeleteSQL(fkTableName, fkMastCusCol, fkSubcusCol, spQuery, tableName)
                            Else
                                GetDeleteSQL(fkTableName, fkMastCusCol, fkSubcusCol, spQuery)
                            End If
                        Next
                    Next
                End If
                ' Called after the children so that this table's delete follows theirs in the
                ' script.
                GetDeleteSQL(tableName, masterCusIdCol, subCusIdCol, spQuery)

            Catch ex As Exception
                Throw ex
            Finally
                ' Puts back the filter "table_name = <this table>", which is the filter the
                ' calling level set on mainDS before it recursed, so the caller's loop keeps
                ' reading the rows it expects.
                If tableName.Trim = "" Then
                    mainDS.Tables(0).DefaultView.RowFilter = ""
                Else
                    mainDS.Tables(0).DefaultView.RowFilter = "table_name = " & Functions.QuoteString(tableName)
                End If
                row = Nothing
            End Try
        End Sub

#End Region

#Region "Check for child tables with references to this table's PK"
        ''' <summary>
        ''' Walks upward from a table to every table it references (rows in PKFKDS with this table
        ''' as FK), fixing each PK/FK pair's order and then recursing into the PK table. It stops at
        ''' any table already on the current path.
        ''' </summary>
        Private Sub CheckField(ByVal tableName As String, ByVal parentTableName As String)
            Dim fKTablename As String
            Dim pkDV As New DataView
            Dim pKTableName As String
            Dim row As DataRowView
            Dim findExpression As String = String.Empty
            If checkFieldPath.Contains(tableName) Then
                Exit Sub
            End If
            Try
                ' The name is added before any recursion, so a cycle that leads back to this table
                ' ends at the Contains check.
                checkFieldPath.Add(tableName)
                pkDV = PKFKDS.Tables(0).DefaultView
                pkDV.RowFilter = ""
                findExpression = "Fk_Table_Name = " & Functions.QuoteString(tableName)

                pkDV.RowFilter = findExpression
                For Each row In pkDV
                    pKTableName = row("Pk_Table_Name")
                    fKTablename = row("Fk_Table_Name")

                    'Checking the sequence no between pKTablename and fKTablename
                    CheckSequence(pKTableName, fKTablename)

                    ' The recursive call refilters the same PKFKDS DefaultView. Its Finally
                    ' restores "Fk_Table_Name = <this table>", the filter this loop depends on.
                    CheckField(pKTableName, tableName)
                Next

            Catch ex As Exception
                Throw ex
            Finally
                ' The filter is restored to the caller's FK table, or cleared at the top level
                ' where the parent name is empty.
                If parentTableName.Trim = "" Then
                    PKFKDS.Tables(0).DefaultView.RowFilter = ""
                Else
                    PKFKDS.Tables(0).DefaultView.RowFilter = "Fk_Table_Name = " & Functions.QuoteString(parentTableName)
                End If
                checkFieldPath.Remove(tableName)
                row = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Returns "ALTER" when a stored procedure named CUS595_UpdateDupCustomer_SP is already
        ''' listed in sysobjects, and "CREATE" when it is not, including when the query returns no
        ''' data set or table.
        ''' </summary>
        Private Function GetSPStatus() As String
            Try
                'Return "CREATE" or "ALTER"
                Dim sqlString As String = "SELECT 1 FROM sysobjects (NOLOCK) WHERE type = 'P' AND name = 'CUS595_UpdateDupCustomer_SP'"
                Dim spCheck_Request As New SimpleRequest("Create or Alter", sqlString, Nothing)
                Dim rs As New RequestSet
                rs.Add(spCheck_Request)
                Dim existDS As DataSet = GetDataSet(rs)

                If Not existDS Is Nothing AndAlso existDS.Tables.Count > 0 AndAlso existDS.Tables(0).Rows.Count > 0 Then
                    Return "ALTER"
                Else
                    Return "CREATE"
                End If


            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Function

#End Region

#Region " Data Handlers "

        ''' <summary>
        ''' Loads the customer column pairs of every active merge table that exists as a user table.
        ''' The two duplicate-group tables are excluded, so the merge never deletes or rewrites the
        ''' grouping data itself.
        ''' </summary>
        Private Function GetDupMergeData() As DataSet
            Try
                Dim rs As RequestSet = New RequestSet()
                Dim sqlstring As StringBuilder = New StringBuilder()

                ' seq_no 0 and 'NOT DONE' are constants to be filled in later;
                ' MergeDataForSequenceNo overwrites seq_no from mergeSeqDS.
                sqlstring.Append(" SELECT Cus_dup_merge_column.table_name, Cus_dup_merge_column.mast_cust_column, Cus_dup_merge_column.sub_cust_column, Cus_dup_merge_column.merge_fail_action_code, 0 as seq_no, 'NOT DONE' as Status  ")
                sqlstring.Append(" FROM Cus_dup_merge_table (NOLOCK), Cus_dup_merge_column  (NOLOCK)   ")
                sqlstring.Append(" WHERE Cus_dup_merge_table.table_name = Cus_dup_merge_column.table_name   ")
                sqlstring.Append(" AND  Cus_dup_merge_table.active_flag = 'Y'    ")
                ' xtype 'U' limits the list to user tables, so configured names with no table in
                ' the database are left out.
                sqlstring.Append(" AND (Cus_dup_merge_table.table_name in (select name from sysobjects (NOLOCK) where xtype ='U' ))  ")
                sqlstring.Append(" AND Cus_dup_merge_column.table_name not in ('CUS_DUP_CUST_GROUP','CUS_DUP_CUST_GROUP_DETAIL') ")
                ' merge_order gives the starting order; ArrangeDataSequence may later change the
                ' sequence numbers to satisfy foreign keys.
                sqlstring.Append(" ORDER BY  Cus_dup_merge_table.merge_order asc, Cus_dup_merge_column.table_name,  Cus_dup_merge_column.merge_fail_action_code  ")

                Dim sqlreq As SimpleRequest = New SimpleRequest("Customer DUPLICATE Merge Data", sqlstring.ToString(), Nothing)
                rs.Add(sqlreq)
                Dim resultDS As DataSet
                resultDS = GetDataSet(rs)
                Return resultDS

            Catch ex As Exception
                Throw ex
            Finally

            End Try

        End Function

#End Region

    End Class
End Namespace
