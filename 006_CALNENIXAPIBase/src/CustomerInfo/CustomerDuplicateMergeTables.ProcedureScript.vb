' Builds, in memory, the full T-SQL text of the CUS595_UpdateDupCustomer_SP procedure, which moves
' everything a duplicate customer owns onto a retained customer and then marks the duplicate as
' merged. CreateSQLStr first appends a fixed header, the parameter list, the declarations and a
' householding guard. It then loads the merge setup through ArrangeDataSequence,
' GetPrimaryKeyCols, GetDupMergeData and MergeDataForSequenceNo, and walks the rows in view order,
' choosing per table name among special SQL, a one-time helper procedure call, or the generic text
' from GetUpdateSQL and GetAllDeleteSQL. After the loop it appends the relationship rows, the
' status update, group cleanup, the commit and an EXIT_ERROR label that every GOTO EXIT_ERROR
' targets. Loaded data is kept in the class fields pkTableColsDS, mainDS, updateStatusView and
' modColDS, and the text is returned without being run.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess

Namespace CustomerInfo
Partial Public Class CustomerDuplicateMergeTables
    Inherits Global.CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMergeTables

#Region " Methods "

    ''' <summary> Creates the DDL for Stored Procedure
    ''' </summary>
    Private Function CreateSQLStr() As String
        ' cc is the view whose rows drive the main loop. Each row names one table, the master and
        ' sub column pair in that table that refers to a customer, and a MERGE_FAIL_ACTION_CODE.
        ' DELETE is the only action value this method tests for.
        Dim cc As DataView
        ' Despite the names, findstr and replStr hold the upper-cased master and sub customer
        ' column names from the current row, not search or replacement text. They are spliced
        ' straight into the generated SQL, so the setup rows must hold real column names or the
        ' DDL will not compile.
        Dim findstr As String
        ' SPStatus receives the statement verb from GetSPStatus. It is written immediately before
        ' " PROCEDURE", so whatever that method returns decides how the DDL installs the
        ' procedure.
        Dim SPStatus As String
        ' pkColist is the WHERE predicate that picks out the duplicate's rows through the current
        ' column pair. It is handed to GetUpdateSQL and is also reused verbatim in the
        ' CUS_ADDRESS_DETAIL update.
        Dim pkColist As String
        Dim replStr As String

        ' The RequestSet carries the single catalog query run while the text is being built. That
        ' query is not part of the generated procedure.
        Dim rs As New RequestSet     ' define RequestSet object here
        ' devFlag becomes True once the Household_Merge call has been written. The four household
        ' tables, in whatever order they appear, therefore produce exactly one call. The other
        ' once-only calls use a search of the built text instead of a flag.
        Dim devFlag As Boolean = False

        Dim sr As DataAccess.SimpleRequest
        Dim sp_Code As StringBuilder
        ' getTableCodeCCNames is the upper-cased table name of the current row. It selects the
        ' branch taken below, and some branches also splice it into the SQL as a table name.
        Dim getTableCodeCCNames As String
        ' LastComment holds two things in turn. First it holds the row's upper-cased
        ' MERGE_FAIL_ACTION_CODE, which is tested once against DELETE. Then it holds the error
        ' text passed to GetErrorCode for each emitted statement. After a branch overwrites it the
        ' action code is gone, so any new test of the action must come before the first
        ' reassignment in the loop body.
        Dim LastComment As String
        Dim drv As DataRowView

        ' Any exception raised while loading data or building strings is rethrown by the Catch
        ' below. The Finally block runs on both success and failure.
        Try
            sp_Code = New StringBuilder
            SPStatus = GetSPStatus()

            ' Everything from here to the parameter list is SQL block-comment text copied verbatim
            ' into the stored definition. SQL Server ignores it at run time, so editing these
            ' lines changes only the text kept with the procedure.
            sp_Code.Append(DoIndentation("/************************************************************************************************/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* This is code generated Stored Procedure.Please do not modify it FROM database.				*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* This stored procedure is system generated using UI CUS101A									*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/************************************************************************************************/", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation("/************************************************************************************************/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Name               : CUS595_UpdateDupCustomer_SP												*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Author			: Alex Marlow															*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Date				: July 13, 2005																*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Description		: This procedure merges 2 customers AND updates all the information for		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*					DUPLICATE customer to Retain Customer based ON the information in Setup		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*					Table : CUS_DUP_MERGE_TABLE AND CUS_DUP_MERGE_COLUMN.						*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Dependencies		: CUS595_constraint_sp should be created before CUS595_UpdateDupCustomerS_SP*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Recursive		: No																		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Returns			: @op_ErrorNo AND @op_ErrorMessage											*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*					UPDATE TXN Tables: All the tables that are listed in CUS_DUP_MERGE_TABLE.	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Called From		: Called FROM CUS595 Process AND CUS200 Screen. 							*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/************************************************************************************************/", IndentDirection.NONE, True))

            ' The history rows are plain comment text with no logic in them. Each appended line
            ' opens and closes its own comment, so a line left unclosed would turn the generated
            ' code after it into comment.
            sp_Code.Append(DoIndentation("/* Modification History 																		*/ ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/************************************************************************************************/", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation("/* VersiON : 1.0 																				*/", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation("/* History |Date | By | Description of Changes													*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |08/12/2010|Blake Carter| Modified Stored Procedure to improve performance of procedure.		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/ ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |06/24/2010|Blake Carter| Modified Stored Procedure to eliminate UPDATE Data Type definition	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* for Variable @lv_table_name to VARCHAR(128) FROM VARCHAR(30). This is sync up with change	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* in column definition for data in tables CUS_DUP_MERGE_TABLE AND CUS_DUP_MERGE_COLUMN.		*/", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*3246-6711837 : Casey R. : 17 Sept 2008 : Rewriting code for CUS595_UpdateDupCustomer_SP		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* for better performance																		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation("/* DELETE FROM CUS_POTENTIAL_ONECLICK_DUPLICATE|07/01/2008 | Drew Ellis |					*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00018816|11/20/2006 |Evan Fisher| CQ-Address was not merging correctly, interchanged		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* the condition																				*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00021364|11/09/06| Finley G| CUS200 takes several minutes to merge two customers, AND has	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* a great impact the entire system's performance.												*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* Change the COUNT(*) to COUNT(1) for Performance												*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00022556|11/09/06|Evan Fisher| CUS200- Delete one primary addresses if they are exactly	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* the same address																				*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00022103|11/09/06|Evan Fisher| CUS200- To delete the DUPLICATE Credit Card information	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00020858 |11/09/06|Evan Fisher| CUS200 - To delete the DUPLICATE committee information	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00015245 |11/03/06| Finley G| CUS200- DUPLICATE Key error									*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00018198 |06/23/06| Gale| When merging, If the retained customer is having				*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* relationship with the merged customer then delete the relationship.							*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00012966 |05/31/06| Gale | When merging, if retained customer already has primary	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* employment relationship, then relations being merged need to be made non-primary.			*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00010223 |02/15/06|Harper T.| CUS - COF merged customer records, unable to delete the		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* second merged record																			*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00014401 |01/05/06|Jordan Hayes | CUS200/CUS595/ORD001 - order should not be created for	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* a DUPLICATE customer																			*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* D00012076 |11/04/05|Alex M.| Modified to handle referential integrity failure while		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* deleting XBT_CUSTOMER.																		*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |07/26/05|Alex M.| Modified to handle for 'FNDTEAMEMGOAL_FNDTEAMEM_FK' violation error.	*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |06/28/05|Alex M.| Added code for deleting cus_segment_member row for DUPLICATE customer.*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |06/13/11|Kendall Irwin| 3246-8338497 Posible Address corruption                                 */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |07/13/11|Logan James  | 3246-8312036 CUS200 Duplicate Customer merge – Problem with SSO login   */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |08/24/11|Noel Keller| 3246-8339755 CUS595/CUS200 Merge Fails: Duplicate records found    */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* for cus_credit_card_profile                                                                  */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |10/07/11|Noel Keller| 3246-8345049  BO: Duplicate Customer merge error                   */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |11/15/11|Noel Keller| 3246-8343556  BO: duplicate customer merge error message during VOL customer merges */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |02/10/12|Noel Keller| 3246-8350582  Added code for handling of duplicate XBT_CUSTOMER_POINT record when merge action is DELETE for XBT_CUSTOMER table.*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |03/09/12|Noel Keller| 3246-8354104  Fixed merge for ABS_REVIEWER_EXPERTISE and ABS_REVIEWER_TERM tables.*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |01/10/12|Noel Keller| 3246-8350582  Can't Merge Customers                                */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |01/23/12|Parker Lane| 3246-8351124  BO - org607- system will mark a customer as volunteer*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |04/11/12|Noel Keller| 3246-8354600  BO - merging companies is not updating customers records with the retained company */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*----------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |09/28/12|Quinn Miller| 3246-8364629  CUS200 failing with reference constraint on ORDDETCCINFO_CCPROFILE_FK */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*-----------------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |10/11/2012	|	Carter, Blake	|	Incorporate Household changes in stored procedure. Household */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |tables are not part of duplicate merge list tables as it is being used to very few customers.      */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |We are handling merging of household tables separately.										     */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*-----------------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |11/20/2013|Riley Nolan | Abstract table merging which are being used in new Awards                 */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*                           ABS_REVIEWER, ABS_REVIEWER_TERM, ABS_REVIEWER_EXPERTISE                   */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*-----------------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |01/12/2015|Sam Owens| CUS200 - Deduping companies with linked addresses breaks                */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*                           COMPANY_NAME/LABEL_NAME link for child addresses                          */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*-----------------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/* |09/22/2016|Taylor Price| Defect-1891 : CUS200 - LABEL_NAME, ADDRESS_LABEL_NAME was not updating properly*/", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*                           LABEL_NAME/ADDRESS_LABEL_NAME                                             */", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("/*-----------------------------------------------------------------------------------------------------*/", IndentDirection.NONE, True))
            ' SPStatus is the only header piece appended with False as the last argument. The next
            ' fragment begins with a space, so the verb and "PROCEDURE
            ' dbo.CUS595_UpdateDupCustomer_SP" stay separate words whether or not a line break
            ' ends up between them.
            sp_Code.Append(DoIndentation(SPStatus, IndentDirection.NONE, False))
            sp_Code.Append(DoIndentation(" PROCEDURE dbo.CUS595_UpdateDupCustomer_SP", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  (", IndentDirection.NONE, True))
            ' The parameters use database-defined types (USER_ID, CUSTOMER_ID, SUB_SEQUENCE,
            ' NUMERIC_ID), so those types must already exist in the target database when this DDL
            ' runs. Each customer is identified by a master id plus a sub sequence, and the
            ' statements below filter on both halves. The two OUTPUT parameters carry the final
            ' result back to the caller.
            sp_Code.Append(DoIndentation("@ip_Called_From         USER_ID ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_RetainedMastCus     CUSTOMER_ID ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_RetainedSubCus      SUB_SEQUENCE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_DuplMastCus         CUSTOMER_ID ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_DuplSubCus          SUB_SEQUENCE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_RetainedCusName     VARCHAR(80) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_DuplCusName         VARCHAR(80) ", IndentDirection.NONE, True))
            ' @ip_GroupId, @ip_TotalRecords and @ip_CurrentRecord are read only by the group
            ' cleanup after the loop and by the sub-customer call. @ip_TrsJobID is read only by
            ' the CUS595_SSO_RECORDS inserts and that same sub-customer call.
            sp_Code.Append(DoIndentation("  , @ip_GroupId             NUMERIC_ID ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_TotalRecords        NUMERIC ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_CurrentRecord       NUMERIC", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @ip_TrsJobID            NUMERIC_ID ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @op_ErrorNo             INTEGER OUTPUT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  , @op_ErrorMessage        VARCHAR(2000) OUTPUT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("  )", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("AS", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            ' SET NOCOUNT ON suppresses the per-statement "rows affected" messages. It does not
            ' change @@ROWCOUNT, which the generated error checks still read after each statement.
            sp_Code.Append(DoIndentation("SET NOCOUNT ON;", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            ' This BEGIN opens the procedure body, and the final END closes it. Everything in
            ' between, including the EXIT_ERROR section, is one batch. Every DECLARE emitted
            ' anywhere below therefore shares a single variable scope, and the same name cannot be
            ' declared twice.
            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            ' @lv_ErrorNo, @lv_RowCount, @lv_Operation and @lv_ErrorMessage are the four values
            ' handed to GetErrorMessage at EXIT_ERROR. A block that jumps there should set them
            ' first. A block that sets only @lv_ErrorNo before jumping leaves the other three as
            ' the last earlier check assigned them.
            sp_Code.Append(DoIndentation("DECLARE ", IndentDirection.INSIDE, True))
            sp_Code.Append(DoIndentation("@lv_count INTEGER  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_AddrCount INTEGER  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_DuplAddrCount INTEGER ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_tmp_relation_id1 NUMERIC_ID  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_tmp_relation_id2 NUMERIC_ID  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_ErrorNo INTEGER  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_RowCount INTEGER ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_GroupId NUMERIC_ID  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_ShipToFlagExists CHAR   ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_BillToFlagExists CHAR  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_tmp_ErrorNo INTEGER  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_tmp_ErrorMessage VARCHAR(2000) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_Operation VARCHAR(25)   ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_ErrorMessage VARCHAR(2000) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lvMasterCustomerId VARCHAR(12)  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lvSubCustomerId VARCHAR(12) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @RetainCusRelation VARCHAR(100)  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @DupCusRelation VARCHAR(100) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @isdelete INT", IndentDirection.NONE, True))
            ' @LV_USE_HOUSEHOLDING and @LV_MergeHousehold keep their declared defaults unless the
            ' householding check below assigns them. Later, the household merge call runs only
            ' when @LV_USE_HOUSEHOLDING equals 'Y'.
            sp_Code.Append(DoIndentation(", @LV_USE_HOUSEHOLDING dbo.YES_NO = ''", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @LV_MergeHousehold dbo.YES_NO = ''", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @RetainedLabelName VARCHAR(80) ", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
            ' The outputs start as a failure: -1 and a generic message. They are set to 0 and ''
            ' only on the success path, just before its RETURN. A caller therefore sees success
            ' only when the whole body has run and committed.
            sp_Code.Append(DoIndentation("SELECT ", IndentDirection.INSIDE, True))
            sp_Code.Append(DoIndentation("@isdelete = 0 ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @op_ErrorNo = -1 ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @op_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Error' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))

            ' The label name is read once, up front, and feeds the CUS_ADDRESS_DETAIL update that
            ' rewrites LABEL_NAME and FORMATTED_DETAIL on moved rows. If no CUSTOMER row matches,
            ' the variable stays NULL. NULL plus CHAR(13) is also NULL, so both columns would then
            ' be set to NULL.
            sp_Code.Append(DoIndentation("SELECT @RetainedLabelName = LABEL_NAME FROM CUSTOMER(NOLOCK) WHERE MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID = @ip_RetainedSubCus", IndentDirection.INSIDE, True))
            sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))


            ' The householding guard applies only when the APP_PARAMETER row USE_HOUSEHOLDING has
            ' the value 'Y'. Otherwise the block is skipped, @LV_USE_HOUSEHOLDING keeps its
            ' default, and households and regular customers can be merged together.
            sp_Code.Append(DoIndentation("/*	BEGIN - Check to see if USE_HOUSEHOLDING = 'Y'	*/ ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("IF EXISTS (SELECT 1 FROM dbo.APP_PARAMETER WHERE PARAMETER_NAME = 'USE_HOUSEHOLDING' AND PARAMETER_VALUE = 'Y') ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("	/*	Set value for variable @LV_USE_HOUSEHOLDING that we will refer to later	*/ ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("	SELECT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		@LV_USE_HOUSEHOLDING = 'Y' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		 ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("	/*	Check CUSTOMER_CLASS_CODE for Duplicate and Retained Customer	*/ ", IndentDirection.NONE, True))
            ' These two variables are declared inside the IF, but T-SQL variables are scoped to
            ' the batch, not the block. They still count against the single procedure scope.
            sp_Code.Append(DoIndentation("	DECLARE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		@Dupl_CUSTOMER_CLASS_CODE		dbo.CODE_CODE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		, @Ret_CUSTOMER_CLASS_CODE		dbo.CODE_CODE ", IndentDirection.NONE, True))
            ' One SELECT over at most two CUSTOMER rows fills both class codes. For each row, the
            ' CASE assigns the code only to the variable belonging to that customer and reassigns
            ' the other variable to itself, so the order in which the rows are read does not
            ' matter. A customer with no row leaves its variable NULL.
            sp_Code.Append(DoIndentation("	SELECT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		@Dupl_CUSTOMER_CLASS_CODE = ( ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			CASE  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				WHEN C.Master_Customer_ID = @IP_DuplMastCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("					AND C.Sub_Customer_ID = @IP_DuplSubCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				THEN C.CUSTOMER_CLASS_CODE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				ELSE @Dupl_CUSTOMER_CLASS_CODE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			END) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		, @Ret_CUSTOMER_CLASS_CODE = ( ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			CASE  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				WHEN C.Master_Customer_ID = @IP_RetainedMastCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("					AND C.Sub_Customer_ID = @IP_RetainedSubCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				THEN C.CUSTOMER_CLASS_CODE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				ELSE @Ret_CUSTOMER_CLASS_CODE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			END) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("	FROM ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		dbo.CUSTOMER AS C ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("	WHERE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		( ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			C.Master_Customer_ID = @IP_DuplMastCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			AND C.Sub_Customer_ID = @IP_DuplSubCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		)  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		OR ( ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			C.Master_Customer_ID = @IP_RetainedMastCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			AND C.Sub_Customer_ID = @IP_RetainedSubCus ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		); ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("   ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("	 ", IndentDirection.NONE, True))
            ' Worked cases: both codes 'HOUSEHOLD' gives 'Y', both codes something else gives 'N',
            ' and one of each gives 'Z'. A NULL code makes both comparisons unknown, so a missing
            ' customer row or a NULL class code also falls to ELSE and yields 'Z'.
            sp_Code.Append(DoIndentation("	SELECT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		@LV_MergeHousehold = ( ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			CASE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				WHEN @Dupl_CUSTOMER_CLASS_CODE = 'HOUSEHOLD' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("AND @Ret_CUSTOMER_CLASS_CODE = 'HOUSEHOLD' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("					THEN 'Y' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				WHEN @Dupl_CUSTOMER_CLASS_CODE <> 'HOUSEHOLD' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("AND @Ret_CUSTOMER_CLASS_CODE <> 'HOUSEHOLD' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("					THEN 'N' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("				ELSE 'Z' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			END) ", IndentDirection.NONE, True))

            ' 'Z' stops the merge before any customer data is changed. Error number 999, row count
            ' 0, operation SELECT and the message below are recorded, and control jumps straight
            ' to EXIT_ERROR.
            sp_Code.Append(DoIndentation("		IF @LV_MergeHousehold = 'Z' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		BEGIN ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			SELECT @lv_ErrorNo = 999,  @lv_RowCount = 0, @lv_Operation = 'SELECT' , @lv_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Householding is enabled. You cannot merge a household with a regular customer.' ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("			GOTO EXIT_ERROR  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("		END ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("END	/*	END - Check to see if USE_HOUSEHOLDING = 'Y'	*/ ", IndentDirection.NONE, True))

            ' ArrangeDataSequence runs before anything is read. The two loads that follow store
            ' their results in the class fields pkTableColsDS and mainDS rather than in locals.
            ' The Finally block later clears pkTableColsDS but leaves mainDS as loaded.
            ArrangeDataSequence()
            pkTableColsDS = GetPrimaryKeyCols()
            mainDS = GetDupMergeData()
            ' MergeDataForSequenceNo is called twice. The first result becomes cc and drives the
            ' loop in its view order. The second goes to the field updateStatusView, whose
            ' RowFilter is then set to an empty filter so that view exposes every row of its
            ' underlying table.
            cc = MergeDataForSequenceNo()
            updateStatusView = MergeDataForSequenceNo()
            updateStatusView.RowFilter = ""

            ' This query runs now, while the text is being built, not inside the generated
            ' procedure. It lists the merge-setup tables that have a MODOPER column by joining
            ' CUS_DUP_MERGE_TABLE to the sysObjects and sysColumns catalog tables by name. The
            ' query has no parameters, and Nothing is passed as the third argument.
            sr = New DataAccess.SimpleRequest("MODOPER Table Check", "SELECT " & Environment.NewLine & _
                "	CDMT.TABLE_NAME " & Environment.NewLine & _
                "FROM " & Environment.NewLine & _
                "	dbo.CUS_DUP_MERGE_TABLE AS CDMT " & Environment.NewLine & _
                "	INNER JOIN sysObjects AS SO ON CDMT.TABLE_NAME = SO.name " & Environment.NewLine & _
                "	INNER JOIN sysColumns AS SC ON SO.ID = SC.ID " & Environment.NewLine & _
                "		AND SC.name = 'MODOPER' " & Environment.NewLine, Nothing)
            ' The RequestSet holds just this one request. The GetDataSet call on [Global] runs it,
            ' and the result is kept in the class field modColDS.
            rs.Add(sr)
            modColDS = [Global].GetDataSet(rs)

            ' #TABLE_PK_COLUMN is emitted before BEGIN TRANSACTION. It collects the primary key
            ' columns of every merge-setup table, found through
            ' INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE and OBJECTPROPERTY IsPrimaryKey. A local
            ' temp table created inside a procedure is dropped automatically when the procedure
            ' ends, so each run starts without it.
            sp_Code.Append(DoIndentation("SELECT C.COLUMN_NAME, C.TABLE_NAME ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("INTO #TABLE_PK_COLUMN ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("FROM INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE AS C (NOLOCK) ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("INNER JOIN dbo.CUS_DUP_MERGE_TABLE AS CDMT (NOLOCK) ON C.TABLE_NAME = CDMT.TABLE_NAME ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("WHERE  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("OBJECTPROPERTY(OBJECT_ID(C.CONSTRAINT_NAME), 'IsPrimaryKey') = 1  ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
            ' @TABLE_NAME and @PK_COLUMN_LIST are declared once at body level, so any text
            ' appended later can use them. A second DECLARE of either name anywhere in the
            ' procedure would fail to compile.
            sp_Code.Append(DoIndentation("DECLARE ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("@TABLE_NAME VARCHAR(128)", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @PK_COLUMN_LIST VARCHAR(400)", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))

            ' From here on, every change runs in one transaction. The success path ends with
            ' COMMIT TRANSACTION and RETURN. Every GOTO EXIT_ERROR reaches ROLLBACK TRANSACTION,
            ' so a failure part way through undoes the tables already merged.
            sp_Code.Append(DoIndentation("BEGIN TRANSACTION ", IndentDirection.INSIDE, True))

            ' When cc is Nothing or has no rows, none of the loop or post-loop text is written.
            ' The generated body then goes straight from BEGIN TRANSACTION to EXIT_ERROR, so every
            ' run of that procedure rolls back and reports through GetErrorMessage.
            If (Not cc Is Nothing AndAlso cc.Count > 0) Then

                ' There is one pass per setup row, in cc's order. A table can appear in several
                ' rows, once per customer column pair it holds, and each pass appends its own
                ' block. Blocks that call a helper procedure search the text built so far, or
                ' check devFlag, so that the call is written only once.
                For Each drv In cc

                    ' Values are trimmed and upper-cased so the comparisons below against
                    ' upper-case literals match however the setup rows were typed. CStr on a
                    ' DBNull value throws InvalidCastException. Every row therefore needs
                    ' TABLE_NAME, MAST_CUST_COLUMN, SUB_CUST_COLUMN and MERGE_FAIL_ACTION_CODE
                    ' filled in.
                    getTableCodeCCNames = CStr(drv.Item("TABLE_NAME"))
                    getTableCodeCCNames = getTableCodeCCNames.Trim.ToUpper
                    findstr = CStr(drv.Item("MAST_CUST_COLUMN"))
                    replStr = CStr(drv.Item("SUB_CUST_COLUMN"))
                    findstr = findstr.Trim.ToUpper
                    replStr = replStr.Trim.ToUpper
                    LastComment = CStr(drv.Item("MERGE_FAIL_ACTION_CODE"))
                    LastComment = LastComment.Trim.ToUpper
                    ' Example: the columns MASTER_CUSTOMER_ID and SUB_CUSTOMER_ID give
                    ' "MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =
                    ' @ip_DuplSubCus". This predicate selects the duplicate's rows in the current
                    ' table through the current column pair.
                    pkColist = findstr & " = @ip_DuplMastCus AND " & replStr & " =  @ip_DuplSubCus"

                    'checking whether this transfer files had been called previously if not then call this now 
                    If sp_Code.ToString.IndexOf("usp_CUS595_FILES_TRANSFER_SP") = -1 Then
                        ' This call is written on the first pass only. The search looks for the
                        ' procedure name in everything appended so far, and once this EXECUTE is
                        ' present, later passes find it. The same text-search guard protects the
                        ' other once-only calls below, so that name appearing anywhere earlier in
                        ' the text, even inside a comment, would suppress the call.
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("EXECUTE dbo.usp_CUS595_FILES_TRANSFER_SP @ip_RetainedMastCus,@ip_RetainedSubCus,@ip_DuplMastCus,@ip_DuplSubCus, @lv_RowCount OUT, @lv_Operation OUT, @lv_ErrorNo OUT, @lv_ErrorMessage OUT ", IndentDirection.NONE, True))
                        ' The transfer procedure reports through its OUT parameters. A non-zero
                        ' @lv_ErrorNo jumps to EXIT_ERROR with the row count, operation and
                        ' message it returned.
                        sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)  ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("GOTO EXIT_ERROR ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.OUTSIDE, True))
                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                    End If

                    ' Only rows whose action code is DELETE get the extra handling in this If. All
                    ' rows, including these, then continue to labelName, where the per-table move
                    ' logic is chosen.
                    If (LastComment = "DELETE") Then
                        'DELETE FROM WEB_USER_BILLME Table
                        If getTableCodeCCNames = "WEB_USER_BILLME" Then
                            ' For WEB_USER_BILLME with the DELETE action, a tracking row is
                            ' inserted into CUS595_SSO_RECORDS first. Then the duplicate's rows
                            ' are deleted only when the retained customer already has at least
                            ' one; otherwise nothing is deleted here. The INSERT has no column
                            ' list, so its five values must match the table's column order: job
                            ' id, duplicate master and sub, retained master and sub.
                            sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("INSERT INTO CUS595_SSO_RECORDS VALUES	( ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("@ip_TrsJobID,@ip_DuplMastCus,@ip_DuplSubCus,@ip_RetainedMastCus,@ip_RetainedSubCus ) ", IndentDirection.NONE, True))

                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in inserting records for DUPLICATE Customer in table : CUS595_SSO_RECORDS for DUPLICATE Customer (@ip_DuplMastCus-str(@ip_DuplSubCus)"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "INSERT", LastComment), IndentDirection.NONE, True))

                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("DELETE FROM dbo.WEB_USER_BILLME", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID = @ip_DuplMastCus", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_DuplSubCus", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND EXISTS( ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("SELECT 1 ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM dbo.WEB_USER_BILLME (NOLOCK) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID = @ip_RetainedMastCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_RetainedSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(")", IndentDirection.OUTSIDE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in deleting records for DUPLICATE Customer for table : WEB_USER_BILLME for DUPLICATE Customer (@ip_DuplMastCus-str(@ip_DuplSubCus)"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "DELETE", LastComment), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))
                            ' This jumps past the remaining DELETE-action checks to labelName.
                            ' There the WEB_USER_BILLME branch appends its own block as well,
                            ' which inserts another CUS595_SSO_RECORDS row and moves to the
                            ' retained customer any duplicate rows that survived this delete.
                            GoTo labelName
                        End If
                        ' The award tables share a single usp_MergeAwardTables call. It takes the
                        ' caller id and both customer keys and returns row count, operation, error
                        ' number and message through OUT parameters. The text-search guard is
                        ' shared with the matching branch after labelName, so whichever branch
                        ' meets an award table first writes the call and the other adds nothing.
                        If CALNENIX.Common.Utilities.StringInArr(getTableCodeCCNames, New String() {"AWD_NOMINEE", "AWD_NOMINEE_NOMINATION", "AWD_NOMINEE_REVIEWER", "AWD_PROGRAM", "AWD_PROGRAM_RECOGNITION", "AWD_PROGRAM_REVIEWER", "AWD_PROGRAM_SPONSOR"}) Then
                            'checking whether this transfer files had been called previously if not then call this now
                            If sp_Code.ToString.IndexOf("usp_MergeAwardTables") = -1 Then
                                sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("EXECUTE dbo.usp_MergeAwardTables @ip_Called_From,@ip_RetainedMastCus,@ip_RetainedSubCus,@ip_DuplMastCus,@ip_DuplSubCus, @lv_RowCount OUT, @lv_Operation OUT, @lv_ErrorNo OUT, @lv_ErrorMessage OUT ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)  ", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("GOTO EXIT_ERROR ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("", IndentDirection.OUTSIDE, True))
                                sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            End If
                        ElseIf getTableCodeCCNames = "CUS_CREDIT_CARD_PROFILE" Then
                            ' Credit card profiles are reconciled only when both customers have at
                            ' least one. Each side of the INTERSECT yields the constant 1 when
                            ' that customer has a row, so the intersection is non-empty exactly
                            ' when both customers do.
                            sp_Code.Append(DoIndentation("IF EXISTS(", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("  SELECT 1  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM dbo.CUS_CREDIT_CARD_PROFILE AS A (NOLOCK) WHERE   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("A.MASTER_CUSTOMER_ID = @ip_DuplMastCus   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND A.SUB_CUSTOMER_ID = @ip_DuplSubCus   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("INTERSECT  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SELECT 1  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM dbo.CUS_CREDIT_CARD_PROFILE AS D (NOLOCK) WHERE  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("D.MASTER_CUSTOMER_ID = @ip_RetainedMastCus   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND D.SUB_CUSTOMER_ID = @ip_RetainedSubCus   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(")", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                            ' Order references are repointed before the delete at the end of this
                            ' block, so no ORDER_DETAIL_CC_INFO row is left pointing at a profile
                            ' that is about to be removed. For each duplicate profile, the CROSS
                            ' APPLY picks one retained profile with the same PAYMENT_HANDLER,
                            ' MERCHANT_ID and CC_REFERENCE. When none matches, CROSS APPLY yields
                            ' no row and that order line keeps its old id.
                            sp_Code.Append(DoIndentation("IF EXISTS (SELECT 1 FROM dbo.ORDER_DETAIL_CC_INFO (NOLOCK) WHERE CUS_CREDIT_CARD_PROFILE_ID IN (", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SELECT CUS_CREDIT_CARD_PROFILE_ID FROM CUS_CREDIT_CARD_PROFILE (NOLOCK) WHERE  MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus)) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("UPDATE D ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SET CUS_CREDIT_CARD_PROFILE_ID = CR.CUS_CREDIT_CARD_PROFILE_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM ORDER_DETAIL_CC_INFO D ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("INNER JOIN CUS_CREDIT_CARD_PROFILE CD ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("ON D.CUS_CREDIT_CARD_PROFILE_ID = CD.CUS_CREDIT_CARD_PROFILE_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CD.MASTER_CUSTOMER_ID =  @ip_DuplMastCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CD.SUB_CUSTOMER_ID  =  @ip_DuplSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("CROSS APPLY ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("(SELECT TOP 1  CUS_CREDIT_CARD_PROFILE_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM  CUS_CREDIT_CARD_PROFILE CR ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE CR.PAYMENT_HANDLER = CD.PAYMENT_HANDLER ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.MERCHANT_ID = CD.MERCHANT_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.CC_REFERENCE = CD.CC_REFERENCE ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.MASTER_CUSTOMER_ID  =  @ip_RetainedMastCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.SUB_CUSTOMER_ID  =  @ip_RetainedSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(") CR ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :ORDER_DETAIL_CC_INFO"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, False))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            ' The same repointing is applied to ORDER_DEFERRED_RECEIPTS. Example:
                            ' duplicate profile 10 and retained profile 20 share handler, merchant
                            ' and reference, so receipts on 10 move to 20. A duplicate profile 11
                            ' with no such twin keeps its receipts.
                            sp_Code.Append(DoIndentation("IF EXISTS (SELECT 1 FROM dbo.ORDER_DEFERRED_RECEIPTS (NOLOCK) WHERE CUS_CREDIT_CARD_PROFILE_ID IN (", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SELECT CUS_CREDIT_CARD_PROFILE_ID FROM CUS_CREDIT_CARD_PROFILE (NOLOCK) WHERE  MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus)) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("UPDATE D ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SET CUS_CREDIT_CARD_PROFILE_ID = CR.CUS_CREDIT_CARD_PROFILE_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM ORDER_DEFERRED_RECEIPTS D ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("INNER JOIN CUS_CREDIT_CARD_PROFILE CD ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("ON D.CUS_CREDIT_CARD_PROFILE_ID = CD.CUS_CREDIT_CARD_PROFILE_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CD.MASTER_CUSTOMER_ID =  @ip_DuplMastCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CD.SUB_CUSTOMER_ID  =  @ip_DuplSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("CROSS APPLY ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("(SELECT TOP 1  CUS_CREDIT_CARD_PROFILE_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("FROM  CUS_CREDIT_CARD_PROFILE CR ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE CR.PAYMENT_HANDLER = CD.PAYMENT_HANDLER ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.MERCHANT_ID = CD.MERCHANT_ID ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.CC_REFERENCE = CD.CC_REFERENCE ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.MASTER_CUSTOMER_ID  =  @ip_RetainedMastCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND CR.SUB_CUSTOMER_ID  =  @ip_RetainedSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(") CR ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :ORDER_DEFERRED_RECEIPTS"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, False))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            ' Only duplicate profiles with a retained twin on the same three
                            ' columns are deleted. Profiles without a twin stay with the duplicate
                            ' here; CUS_CREDIT_CARD_PROFILE reaches the generic GetUpdateSQL block
                            ' after labelName, which handles the rows left over.
                            sp_Code.Append(DoIndentation("DELETE FROM CUS_CREDIT_CARD_PROFILE ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID  =  @ip_DuplMastCus", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID  =  @ip_DuplSubCus", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND EXISTS ( SELECT 1 FROM CUS_CREDIT_CARD_PROFILE AS D (NOLOCK)", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE  D.PAYMENT_HANDLER = CUS_CREDIT_CARD_PROFILE.PAYMENT_HANDLER AND", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("D.MERCHANT_ID = CUS_CREDIT_CARD_PROFILE.MERCHANT_ID AND", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("D.CC_REFERENCE = CUS_CREDIT_CARD_PROFILE.CC_REFERENCE AND", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("D.MASTER_CUSTOMER_ID =  @ip_RetainedMastCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND D.SUB_CUSTOMER_ID  =  @ip_RetainedSubCus )", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))

                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in deleting records for table :CUS_CREDIT_CARD_PROFILE"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "DELETE", LastComment), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))
                        Else
                            'CUS_VOLUNTEER table are already handled by merging process no need to handle exclusively
                            If (getTableCodeCCNames = "CUS_VOLUNTEER" _
                                AndAlso (CALNENIX.Common.Utilities.StringsEqual(findstr, "MASTER_CUSTOMER_ID") AndAlso (CALNENIX.Common.Utilities.StringsEqual(replStr, "SUB_CUSTOMER_ID")))) Then
                                ' CUS_VOLUNTEER keyed by MASTER_CUSTOMER_ID and SUB_CUSTOMER_ID
                                ' skips the generic delete. The matching branch after labelName
                                ' moves those rows and sets the volunteer flag instead. Other
                                ' column pairs of CUS_VOLUNTEER still fall through to
                                ' GetAllDeleteSQL.
                                GoTo labelName
                            End If

                            ' The And operator evaluates all three comparisons, unlike AndAlso,
                            ' which is harmless here because each operand is a plain string
                            ' comparison.
                            If getTableCodeCCNames = "XBT_CUSTOMER" _
                                And findstr = "CONTACT_MAST_CUST" _
                                And replStr = "CONTACT_SUB_CUST" Then

                                ' For the XBT_CUSTOMER contact columns, the duplicate's
                                ' XBT_CUSTOMER_POINT rows move to the retained customer first,
                                ' except for any PRODUCT_ID the retained customer already holds.
                                ' This avoids a second point row for one product, and those
                                ' skipped rows stay with the duplicate. Only afterwards does
                                ' GetAllDeleteSQL append the XBT_CUSTOMER handling for the same
                                ' column pair.
                                sp_Code.Append(DoIndentation("IF EXISTS(", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("  SELECT 1  ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("FROM dbo.XBT_CUSTOMER_POINT AS A (NOLOCK) WHERE   ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("A.MASTER_CUSTOMER_ID = @ip_DuplMastCus   ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("AND A.SUB_CUSTOMER_ID = @ip_DuplSubCus   ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation(")", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("UPDATE dbo.XBT_CUSTOMER_POINT SET MASTER_CUSTOMER_ID = @ip_RetainedMastCus, ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("SUB_CUSTOMER_ID  =  @ip_RetainedSubCus ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID  =  @ip_DuplMastCus", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID  =  @ip_DuplSubCus", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("AND NOT EXISTS ( SELECT 1 FROM XBT_CUSTOMER_POINT AS D (NOLOCK)", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("WHERE  D.PRODUCT_ID = XBT_CUSTOMER_POINT.PRODUCT_ID AND", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("D.MASTER_CUSTOMER_ID =  @ip_RetainedMastCus ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("AND D.SUB_CUSTOMER_ID  =  @ip_RetainedSubCus )", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                                LastComment = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :XBT_CUSTOMER_POINT"

                                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))

                                ' sp_Code is a StringBuilder, which is a reference type, so
                                ' GetAllDeleteSQL appends straight into the same text being built.
                                ' Its last argument is passed empty in both calls.
                                GetAllDeleteSQL("XBT_CUSTOMER", findstr, replStr, sp_Code, "")
                            Else

                                GetAllDeleteSQL(getTableCodeCCNames, findstr, replStr, sp_Code, "")
                            End If

                        End If
                    End If
' Every row reaches this point, either by leaving the DELETE handling or through a GoTo. Exactly
' one branch of the chain below is taken per row, chosen by table name and, for some tables, by
' column pair. A table not named anywhere gets the generic GetUpdateSQL block.
labelName:
                    If getTableCodeCCNames = "CUS_ADDRESS" Then
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))

                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                        ' UpdateDUPLICATEAddress has no once-only guard. It is written, and run,
                        ' once for each CUS_ADDRESS row in the setup.
                        sp_Code.Append(DoIndentation("EXECUTE dbo.UpdateDUPLICATEAddress @ip_RetainedMastCus, @ip_RetainedSubCus, @ip_DuplMastCus, @ip_DuplSubCus ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))
                        ' @@ERROR and @@ROWCOUNT both reset after every statement. That is why
                        ' they are captured together in one SELECT directly after the EXECUTE. Any
                        ' statement placed between the two would make the check read that
                        ' statement's result instead.
                        sp_Code.Append(DoIndentation("SELECT @lv_ErrorNo = @@ERROR,  @lv_RowCount = @@ROWCOUNT , @lv_Operation = 'UPDATE' , @lv_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Error executing UpdateDUPLICATEAddress' ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("GOTO EXIT_ERROR  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))

                        ' The generic update for CUS_ADDRESS comes after the helper procedure, so
                        ' it moves whatever addresses the helper left with the duplicate.
                        sp_Code.Append(DoIndentation(GetUpdateSQL(getTableCodeCCNames, findstr, replStr, pkColist), IndentDirection.NONE, True))
                        ' These are T-SQL line comments written with AppendLine rather than
                        ' through DoIndentation, so they appear in the procedure text exactly as
                        ' written.
                        sp_Code.AppendLine("--3246-8338497: Posible Address corruption")
                        sp_Code.AppendLine("--In case the customer to retain has an address which is linked to an address of the duplicate customer")
                        sp_Code.AppendLine("--and address status code of the linked address is different from the one of the original address- we need to update the status")
                        sp_Code.AppendLine("--in cus address table for the retained customer")
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                        ' This handles retained-customer address detail rows that name the
                        ' duplicate as company (COMPANY_MAST_CUST and COMPANY_SUB_CUST). When such
                        ' a row's ADDRESS_STATUS_CODE differs from the status on its CUS_ADDRESS
                        ' row, the detail status is copied onto that CUS_ADDRESS row.
                        sp_Code.Append(DoIndentation("IF EXISTS (SELECT	1 FROM	CUS_ADDRESS CA", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("INNER JOIN	CUS_ADDRESS_DETAIL CAD ON	CAD.CUS_ADDRESS_ID = CA.CUS_ADDRESS_ID", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("WHERE	CAD.MASTER_CUSTOMER_ID = @ip_RetainedMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND		CAD.SUB_CUSTOMER_ID = @ip_RetainedSubCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND		CAD.COMPANY_MAST_CUST = @ip_DuplMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND		CAD.COMPANY_SUB_CUST = @ip_DuplSubCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND		CAD.ADDRESS_STATUS_CODE <> CA.ADDRESS_STATUS_CODE)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                        ' These variables are declared in the text on every CUS_ADDRESS pass. All
                        ' DECLAREs share the procedure's scope, so a setup with two CUS_ADDRESS
                        ' rows would declare @RETAIN_ADDRESS_STATUS_CODE twice, and the DDL would
                        ' not compile.
                        sp_Code.Append(DoIndentation("DECLARE @RETAIN_ADDRESS_STATUS_CODE CODE_CODE", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(",@LINKED_ADDRESS_ID NUMERIC_ID = -1", IndentDirection.NONE, True))
                        ' @LINKED_ADDRESS_ID starts at -1 and changes only if this SELECT reads a
                        ' row, so the UPDATE below runs only on a real hit. With several matching
                        ' rows, the assignment keeps values from one of them. The NOT EXISTS test
                        ' is not tied to the outer row: if the retained customer has any two
                        ' detail rows on one address with different statuses, nothing is selected
                        ' and no status is copied.
                        sp_Code.Append(DoIndentation("SELECT @RETAIN_ADDRESS_STATUS_CODE = ADDRESS_STATUS_CODE,@LINKED_ADDRESS_ID = CUS_ADDRESS_ID", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM CUS_ADDRESS_DETAIL CAD	WHERE MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID = @ip_RetainedSubCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND	COMPANY_MAST_CUST = @ip_DuplMastCus	AND	COMPANY_SUB_CUST = @ip_DuplSubCus AND NOT EXISTS ( ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SELECT	1 FROM CUS_ADDRESS_DETAIL cad1 inner join	CUS_ADDRESS_DETAIL cad2", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("on cad1.cus_Address_id = cad2.cus_Address_id and cad1.master_customer_id = cad2.master_customer_id", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("and cad1.sub_customer_id = cad2.sub_customer_id	and cad1.CUS_ADDRESS_ID = cad2.CUS_ADDRESS_ID", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("and cad1.address_Status_code <> cad2.address_Status_code WHERE	cad1.master_customer_id = @ip_RetainedMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND	cad1.sub_customer_id = @ip_RetainedSubCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(")", IndentDirection.OUTSIDE, True))
                        sp_Code.Append(DoIndentation("If @LINKED_ADDRESS_ID > -1 UPDATE CUS_ADDRESS SET ADDRESS_STATUS_CODE = @RETAIN_ADDRESS_STATUS_CODE	WHERE CUS_ADDRESS_ID  = @LINKED_ADDRESS_ID", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("End", IndentDirection.OUTSIDE, True))


                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                    ElseIf getTableCodeCCNames = "CUS_ADDRESS_DETAIL" AndAlso findstr.Trim = "MASTER_CUSTOMER_ID" AndAlso replStr.Trim = "SUB_CUSTOMER_ID" Then
                        ' This branch applies only when CUS_ADDRESS_DETAIL is keyed by
                        ' MASTER_CUSTOMER_ID and SUB_CUSTOMER_ID. Rows for other column pairs in
                        ' this table fall through to the generic update at the end of the chain.
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))

                        ' The flag is set to 'N' first because a SELECT assignment that reads no
                        ' rows leaves the variable unchanged. The next SELECT turns it to 'Y' only
                        ' when the retained customer already has a ship-to address. In the update
                        ' below, 'Y' sets the moved rows' SHIP_TO_FLAG to 'N', so moved rows do
                        ' not add a second ship-to.
                        sp_Code.Append(DoIndentation("SELECT @lv_ShipToFlagExists = 'N' ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SELECT @lv_ShipToFlagExists = 'Y'  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM dbo.CUS_ADDRESS_DETAIL (NOLOCK)    ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID =  @ip_RetainedMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_RetainedSubCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SHIP_TO_FLAG = 'Y'  ", IndentDirection.NONE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in selecting from cus_address_detail for Ship to Flag."
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "SELECT", LastComment), IndentDirection.NONE, True))


                        ' The bill-to flag gets the same two-step test, and the update below uses
                        ' it in the same way to clear BILL_TO_FLAG on moved rows.
                        sp_Code.Append(DoIndentation("SELECT @lv_BillToFlagExists = 'N' ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("SELECT @lv_BillToFlagExists = 'Y' ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM dbo.CUS_ADDRESS_DETAIL (NOLOCK)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID =  @ip_RetainedMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_RetainedSubCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND BILL_TO_FLAG = 'Y' ", IndentDirection.NONE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in selecting from cus_address_detail for Bill to Flag."
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "SELECT", LastComment), IndentDirection.NONE, True))

                        ' @lv_AddrCount counts the duplicate's detail rows that repeat an address
                        ' the retained customer already has, matching on both CUS_ADDRESS_ID and
                        ' ADDRESS_TYPE_CODE. @lv_DuplAddrCount is reset to 0 in the same SELECT.
                        ' If the next block is skipped, it therefore holds 0 rather than a value
                        ' left from an earlier pass.
                        sp_Code.Append(DoIndentation("SELECT @lv_AddrCount = 0  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(", @lv_DuplAddrCount = 0  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(", @lv_AddrCount = COUNT(1)   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM dbo.CUS_ADDRESS_DETAIL AS C (NOLOCK)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE EXISTS (SELECT 1 FROM dbo.CUS_ADDRESS_DETAIL AS CAD (NOLOCK)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE CAD.MASTER_CUSTOMER_ID =  @ip_RetainedMastCus    ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CAD.SUB_CUSTOMER_ID = @ip_RetainedSubCus   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CAD.CUS_ADDRESS_ID = C.CUS_ADDRESS_ID ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CAD.ADDRESS_TYPE_CODE = C.ADDRESS_TYPE_CODE)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND C.MASTER_CUSTOMER_ID =  @ip_DuplMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND C.SUB_CUSTOMER_ID =  @ip_DuplSubCus  ", IndentDirection.NONE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in selecting from cus_address_detail Link Address Count (@lv_AddrCount)."
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "SELECT", LastComment), IndentDirection.NONE, True))

                        ' When there is overlap, the duplicate's total detail count is read. The
                        ' overlapping rows are a subset of those rows, so the total is at least
                        ' @lv_AddrCount, and the overlapping rows are deleted rather than moved.
                        sp_Code.Append(DoIndentation("IF @lv_AddrCount > 0  ", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("BEGIN  ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("SELECT @lv_DuplAddrCount = COUNT(1)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM dbo.CUS_ADDRESS_DETAIL (NOLOCK)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID = @ip_DuplMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_DuplSubCus  ", IndentDirection.NONE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in selecting from cus_address_detail."
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "SELECT", LastComment), IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("IF @lv_DuplAddrCount >= @lv_AddrCount ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("BEGIN  ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("DELETE C FROM dbo.CUS_ADDRESS_DETAIL AS C", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE EXISTS (SELECT 1 FROM dbo.CUS_ADDRESS_DETAIL AS CAD (NOLOCK)  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE CAD.MASTER_CUSTOMER_ID = @ip_RetainedMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CAD.SUB_CUSTOMER_ID = @ip_RetainedSubCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CAD.CUS_ADDRESS_ID = C.CUS_ADDRESS_ID  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CAD.ADDRESS_TYPE_CODE = C.ADDRESS_TYPE_CODE ) ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND C.MASTER_CUSTOMER_ID =  @ip_DuplMastCus ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND C.SUB_CUSTOMER_ID = @ip_DuplSubCus ", IndentDirection.NONE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in deleteing from cus_address_detail for Linked Addresses."
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "DELETE", LastComment), IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END  ", IndentDirection.OUTSIDE, True))
                        sp_Code.Append(DoIndentation("END  ", IndentDirection.OUTSIDE, True))

                        ' The move runs when rows remain after the delete or when there was no
                        ' overlap. Three rows with one overlapping give counts 1 and 3: that row
                        ' is deleted and 3 > 1 moves the other two. Two rows both overlapping give
                        ' 2 and 2: both are deleted and nothing is updated. No overlap gives 0 and
                        ' 0: nothing is deleted and @lv_AddrCount = 0 moves every row.
                        sp_Code.Append(DoIndentation("IF (@lv_DuplAddrCount > @lv_AddrCount) OR (@lv_AddrCount = 0)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("BEGIN  ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("BEGIN  ", IndentDirection.INSIDE, True))

                        sp_Code.Append(DoIndentation("UPDATE " & getTableCodeCCNames & "", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SET  " & findstr & " =  @ip_RetainedMastCus ,  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("" & replStr & " =  @ip_RetainedSubCus ,  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("LABEL_NAME =  @RetainedLabelName,  ", IndentDirection.NONE, True))
                        ' Moved rows take the retained customer's label name. FORMATTED_DETAIL is
                        ' replaced by that name followed by a carriage return, CHAR(13), and the
                        ' previous formatted text is not kept.
                        sp_Code.Append(DoIndentation("FORMATTED_DETAIL =  @RetainedLabelName + CHAR(13) ,  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("MODOPER = @ip_Called_From , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126) AS DATETIME) ,", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("BILL_TO_FLAG = CASE  @lv_BillToFlagExists  WHEN 'Y' THEN 'N' ELSE BILL_TO_FLAG END , ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SHIP_TO_FLAG = CASE  @lv_ShipToFlagExists  WHEN 'Y' THEN 'N' ELSE SHIP_TO_FLAG END , ", IndentDirection.NONE, True))
                        ' Moved rows are placed after the retained customer's own rows by adding
                        ' the retained maximum priority_seq plus 1, or 0 when the retained
                        ' customer has none. Example: retained rows at 0, 1 and 2 and duplicate
                        ' rows at 0 and 1 end up as 3 and 4. The subquery reads only retained
                        ' rows, which this update does not change.
                        sp_Code.Append(DoIndentation("priority_seq = priority_seq + (select ISNULL(max(priority_seq) + 1,0) from cus_address_detail where MASTER_CUSTOMER_ID = @ip_RetainedMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID =  @ip_RetainedSubCus )   ", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("WHERE  " & pkColist & "", IndentDirection.NONE, True))

                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in Updating records for table :" & getTableCodeCCNames & ""
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        sp_Code.Append(DoIndentation("End ", IndentDirection.OUTSIDE, True))

                        sp_Code.Append(DoIndentation("End ", IndentDirection.OUTSIDE, True))

                    ElseIf getTableCodeCCNames = "CUS_ADDRESS_DETAIL_KEY_LINE" AndAlso findstr.Trim = "MASTER_CUSTOMER_ID" AndAlso replStr.Trim = "SUB_CUSTOMER_ID" Then
                        ' Key lines move only for addresses where the retained customer has no key
                        ' line of its own. A duplicate row whose CUS_ADDRESS_ID the retained
                        ' customer already has on a key line is not updated and stays with the
                        ' duplicate customer.
                        sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("UPDATE CADK", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SET   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("CADK.MASTER_CUSTOMER_ID = @ip_RetainedMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(", CADK.SUB_CUSTOMER_ID =  @ip_RetainedSubCus   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(", CADK.MODOPER = @ip_Called_FROM, MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126) AS DATETIME)    ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM CUS_ADDRESS_DETAIL_KEY_LINE CADK", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE  CADK.MASTER_CUSTOMER_ID =  @ip_DuplMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND    CADK.SUB_CUSTOMER_ID   =   @ip_DuplSubCus", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("AND NOT EXISTS ( SELECT 1", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("FROM CUS_ADDRESS_DETAIL_KEY_LINE A", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE A.MASTER_CUSTOMER_ID = @ip_RetainedMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND A.SUB_CUSTOMER_ID = @ip_RetainedSubCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CADK.CUS_ADDRESS_ID = A.CUS_ADDRESS_ID)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END --END for 'CUS_ADDRESS_DETAIL_KEY_LINE'", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("", IndentDirection.OUTSIDE, True))

                    ElseIf getTableCodeCCNames = "CUS_ALIAS" Then
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                        ' Aliases are copied, not moved. Each duplicate alias whose SEARCH_NAME
                        ' and ALIAS_CODE the retained customer lacks is inserted for it, and
                        ' ISNULL makes two NULL codes compare equal. The new sequence is
                        ' GetMaxAliasSequenceNumber_FN's result, or 0 for NULL, plus the old one:
                        ' maximum 3 and sequences 1 and 2 give 4 and 5. ADDOPER is copied, ADDDATE
                        ' is now, MODOPER and MODDATE are NULL, CONCURRENCY_ID is 0.
                        sp_Code.Append(DoIndentation("INSERT INTO dbo.CUS_ALIAS", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("(MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID, CUS_ALIAS_SEQ, SEARCH_NAME, ALIAS_CODE, ADDOPER, ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("ADDDATE, MODOPER, MODDATE, CONCURRENCY_ID )", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("SELECT @ip_RETAINEDMASTCUS, @ip_RETAINEDSUBCUS, ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("ISNULL(dbo.GetMaxAliasSequenceNumber_FN(@ip_RetainedMastCus, @ip_RetainedSubCus),0) + CUS_ALIAS_SEQ , ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SEARCH_NAME, ALIAS_CODE,ADDOPER, ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("GETDATE(), NULL,NULL, 0", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("FROM   dbo.CUS_ALIAS (NOLOCK)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE  MASTER_CUSTOMER_ID =  @ip_DuplMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND    SUB_CUSTOMER_ID   =   @ip_DuplSubCus", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("AND    NOT EXISTS (", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SELECT   1  FROM  dbo.CUS_ALIAS AS CA (NOLOCK)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE CA.MASTER_CUSTOMER_ID  =  @ip_RetainedMastCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND   CA.SUB_CUSTOMER_ID    =    @ip_RetainedSubCus", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND   CA.SEARCH_NAME   =  CUS_ALIAS.SEARCH_NAME", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND   ISNULL(CA.ALIAS_CODE, 'NULL') = ISNULL(CUS_ALIAS.ALIAS_CODE, 'NULL') )", IndentDirection.NONE, True))

                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in Updating records for table :" & getTableCodeCCNames.ToUpper & ""
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "update", LastComment), IndentDirection.NONE, True))

                        ' After the copy, the duplicate's aliases with a sequence above 0 are
                        ' deleted. Any left over, with sequence 0 or less, are kept but have
                        ' SEARCH_NAME set to ''.
                        sp_Code.Append(DoIndentation("DELETE FROM dbo.CUS_ALIAS ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID =  @ip_DuplMastCus ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_DuplSubCus ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND CUS_ALIAS_SEQ > 0 ", IndentDirection.NONE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error in Deleting records for table :" & getTableCodeCCNames.ToUpper & ""
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "delete", LastComment), IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("UPDATE CUS_ALIAS SET SEARCH_NAME= ''   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID =  @ip_DuplMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID =   @ip_DuplSubCus ", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))

                    ElseIf getTableCodeCCNames = "CUS_COMMUNICATION" OrElse getTableCodeCCNames = "CUS_COMM_HISTORY" Then

                        ' CUS_COMMUNICATION and CUS_COMM_HISTORY share one
                        ' usp_UpdateCommunicationHistory call, written at whichever of the two
                        ' comes first. Neither table gets any other update in this branch.
                        If sp_Code.ToString.IndexOf("usp_UpdateCommunicationHistory") = -1 Then
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("EXECUTE dbo.usp_UpdateCommunicationHistory @ip_Called_From,@ip_RetainedMastCus,@ip_RetainedSubCus,@ip_DuplMastCus,@ip_DuplSubCus ", IndentDirection.NONE, True))

                            LastComment = "CUS595_UpdateDupCustomer_SP : Error while updating CUS_COMMUNICATION table"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("End ", IndentDirection.OUTSIDE, True))
                        End If

                    ElseIf getTableCodeCCNames = "CUS_RELATIONSHIP" Then

                        ' BEGIN is written on every CUS_RELATIONSHIP pass, but
                        ' usp_DeleteDUPLICATERelationship only on the first. The procedure writes
                        ' straight into @op_ErrorNo and @op_ErrorMessage, and the check that
                        ' follows looks only at @@ERROR from the EXECUTE.
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                        If sp_Code.ToString.IndexOf("usp_DeleteDUPLICATERelationship") = -1 Then
                            sp_Code.Append(DoIndentation("EXECUTE dbo.usp_DeleteDUPLICATERelationship @ip_RetainedMastCus,  @ip_RetainedSubCus, @ip_DuplMastCus, @ip_DuplSubCus, @ip_RetainedCusName, @ip_Called_From, @op_ErrorNo out,@op_ErrorMessage out ", IndentDirection.NONE, True))

                            sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SELECT @lv_ErrorNo = @@ERROR,  @lv_RowCount = @@ROWCOUNT , @lv_Operation = 'DELETE' , @lv_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Error executing usp_DeleteDUPLICATERelationship' ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("GOTO EXIT_ERROR  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))
                        End If

                        ' This applies when both customers have RECORD_TYPE 'I' and the retained
                        ' customer already has a primary employer relationship. The duplicate's
                        ' primary employer flags are then cleared before its relationships move,
                        ' so the retained customer does not end up with two primary employers.
                        sp_Code.Append(DoIndentation("IF EXISTS (SELECT 1 FROM CUSTOMER  (NOLOCK) WHERE RECORD_TYPE = 'I' AND MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID =  @ip_RetainedSubCus)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(" AND EXISTS (SELECT 1 FROM CUSTOMER  (NOLOCK) WHERE RECORD_TYPE = 'I' AND MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus)", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("UPDATE dbo.CUS_RELATIONSHIP ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SET PRIMARY_EMPLOYER_FLAG = 'N'   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(", MODOPER= @ip_Called_From, MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126) AS DATETIME)    ", IndentDirection.NONE, True))

                        sp_Code.Append(DoIndentation("WHERE " & findstr & " = @ip_DuplMastCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND  " & replStr & " = @ip_DuplSubCus  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND PRIMARY_EMPLOYER_FLAG = 'Y'    ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("AND EXISTS ( ", IndentDirection.INSIDE, True))
                        sp_Code.Append(DoIndentation("SELECT 1 FROM dbo.CUS_RELATIONSHIP (NOLOCK) WHERE ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("MASTER_CUSTOMER_ID  = @ip_RetainedMastCus AND   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SUB_CUSTOMER_ID  =  @ip_RetainedSubCus AND    ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("PRIMARY_EMPLOYER_FLAG = 'Y'   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(") ", IndentDirection.OUTSIDE, True))
                        LastComment = "CUS595_UpdateDupCustomer_SP : Error while updating CUS_RELATIONSHIP table"
                        sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("End ", IndentDirection.OUTSIDE, True))
                        ' The generic update then moves the duplicate's relationships through the
                        ' current column pair in pkColist, after the delete and flag handling
                        ' above.
                        sp_Code.Append(DoIndentation(GetUpdateSQL(getTableCodeCCNames, findstr, replStr, pkColist), IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))

                    ElseIf getTableCodeCCNames = "ORDER_DETAIL" OrElse getTableCodeCCNames = "COM_COMMITTEE_MEMBER" _
                        OrElse getTableCodeCCNames = "CRT_CUS_REQUIREMENT_DETAIL" OrElse getTableCodeCCNames = "CUS_ADDRESS" _
                        OrElse getTableCodeCCNames = "ORDER_MBR_ASSOCIATE" Then
                        ' For these tables the generic update is wrapped in BEGIN/END.
                        ' COM_COMMITTEE_MEMBER first gets a once-only
                        ' DeleteDupCommitteeInformation call, so its update only sees the
                        ' committee rows the helper left in place.
                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))

                        If getTableCodeCCNames = "COM_COMMITTEE_MEMBER" AndAlso sp_Code.ToString.IndexOf("DeleteDupCommitteeInformation") = -1 Then
                            sp_Code.Append(DoIndentation("EXECUTE DeleteDupCommitteeInformation @ip_RetainedMastCus,  @ip_RetainedSubCus, @ip_DuplMastCus, @ip_DuplSubCus   ", IndentDirection.NONE, True))

                            sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SELECT @lv_ErrorNo = @@ERROR,  @lv_RowCount = @@ROWCOUNT , @lv_Operation = 'DELETE' , @lv_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Error executing DeleteDupCommitteeInformation' ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("GOTO EXIT_ERROR  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))

                        End If

                        sp_Code.Append(DoIndentation(GetUpdateSQL(getTableCodeCCNames, findstr, replStr, pkColist), IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))

                    ElseIf getTableCodeCCNames = "CUS_CREDIT_CARD" Then

                        sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                        ' UpdateCreditCardInformation is written on every CUS_CREDIT_CARD pass,
                        ' with no once-only guard, ahead of the generic update that moves whatever
                        ' card rows remain.
                        sp_Code.Append(DoIndentation("EXECUTE UpdateCreditCardInformation @ip_RetainedMastCus,  @ip_RetainedSubCus, @ip_DuplMastCus, @ip_DuplSubCus   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("SELECT @lv_ErrorNo = @@ERROR,  @lv_RowCount = @@ROWCOUNT , @lv_Operation = 'UPDATE' , @lv_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Error executing UpdateCreditCardInformation' ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)   ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("GOTO EXIT_ERROR  ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("/*	Adding Error Handling for Stored Procedure execution */ ", IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation(GetUpdateSQL(getTableCodeCCNames, findstr, replStr, pkColist), IndentDirection.NONE, True))
                        sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                    Else
                        ' This handles CUSTOMER's primary-contact and subgroup pointers. The
                        ' duplicate's pair is copied to the retained customer only when the
                        ' retained pair is entirely NULL and the duplicate's pair is set and
                        ' differs from the duplicate's own key in at least one half. Example:
                        ' retained has no primary contact and the duplicate names contact X, so
                        ' the retained customer gets X.
                        If getTableCodeCCNames = "CUSTOMER" AndAlso CALNENIX.Common.Utilities.StringInArr(findstr.Trim, New String() {"PRIMARY_CONTACT_MAST_CUST_ID", "COM_SUBGROUP_MAST_CUST_ID"}) Then
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("if exists (SELECT 1 FROM CUSTOMER with (NOLOCK) where MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID = @ip_RetainedSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("AND " & findstr & " IS NULL AND " & replStr & " IS NULL )", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            ' @lvMasterCustomerId and @lvSubCustomerId are shared by every block
                            ' of this kind. A SELECT that finds no duplicate row leaves them
                            ' holding whatever an earlier block assigned.
                            sp_Code.Append(DoIndentation("SELECT @lvMasterCustomerId = " & findstr & ",@lvSubCustomerId = " & replStr & " FROM ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("CUSTOMER with (NOLOCK) where MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID = @ip_DuplSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("if ((@lvMasterCustomerId IS NOT NULL) AND (@lvMasterCustomerId <> @ip_DuplMastCus)) OR ((@lvSubCustomerId IS NOT NULL) AND (@lvSubCustomerId <> @ip_DuplSubCus)) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("UPDATE CUSTOMER  SET " & findstr & " =  @lvMasterCustomerId , " & replStr & " =  @lvSubCustomerId, ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("MODOPER =  @ip_Called_From  , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126)  AS DATETIME) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE  MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID = @ip_RetainedSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error while updating CUSTOMER table"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))

                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        ElseIf (getTableCodeCCNames = "CUSTOMER" AndAlso CALNENIX.Common.Utilities.StringsEqual(findstr.Trim, "PRIMARY_FAMILY_CONTACT_MAST_CUST_ID")) Then
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            ' References from other customers to the duplicate as primary family
                            ' contact are redirected to the retained customer, excluding the
                            ' duplicate's own row. The duplicate's own family-contact pair is then
                            ' set to NULL.
                            sp_Code.Append(DoIndentation("UPDATE CUSTOMER SET PRIMARY_FAMILY_CONTACT_MAST_CUST_ID=@ip_RetainedMastCus,PRIMARY_FAMILY_CONTACT_SUB_CUST_ID=@ip_RetainedSubCus WHERE PRIMARY_FAMILY_CONTACT_MAST_CUST_ID=@ip_DuplMastCus AND PRIMARY_FAMILY_CONTACT_SUB_CUST_ID=@ip_DuplSubCus AND (MASTER_CUSTOMER_ID<>@ip_DuplMastCus OR (MASTER_CUSTOMER_ID=@ip_DuplMastCus And SUB_CUSTOMER_ID<>@ip_DuplSubCus))", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("UPDATE CUSTOMER SET PRIMARY_FAMILY_CONTACT_MAST_CUST_ID=NULL,PRIMARY_FAMILY_CONTACT_SUB_CUST_ID=NULL WHERE MASTER_CUSTOMER_ID=@ip_DuplMastCus AND SUB_CUSTOMER_ID=@ip_DuplSubCus", IndentDirection.NONE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error while updating CUSTOMER table"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))

                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        ElseIf CALNENIX.Common.Utilities.StringInArr(getTableCodeCCNames, New String() {"AWD_NOMINEE", "AWD_NOMINEE_NOMINATION", "AWD_NOMINEE_REVIEWER", "AWD_PROGRAM", "AWD_PROGRAM_RECOGNITION", "AWD_PROGRAM_REVIEWER", "AWD_PROGRAM_SPONSOR", "ABS_REVIEWER", "ABS_REVIEWER_TERM", "ABS_REVIEWER_EXPERTISE"}) Then
                            'checking whether this transfer files had been called previously if not then call this now
                            If sp_Code.ToString.IndexOf("usp_MergeAwardTables") = -1 Then
                                ' The award and ABS tables share the single usp_MergeAwardTables
                                ' call with the DELETE-action branch above, and the ABS tables
                                ' appear only in this list. Whichever branch meets one of these
                                ' tables first writes the call.
                                sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("EXECUTE dbo.usp_MergeAwardTables @ip_Called_From,@ip_RetainedMastCus,@ip_RetainedSubCus,@ip_DuplMastCus,@ip_DuplSubCus, @lv_RowCount OUT, @lv_Operation OUT, @lv_ErrorNo OUT, @lv_ErrorMessage OUT ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)  ", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("GOTO EXIT_ERROR ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("", IndentDirection.OUTSIDE, True))
                                sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            End If
                        ElseIf getTableCodeCCNames = "WEB_USER_BILLME" Then
                            ' A tracking row is inserted into CUS595_SSO_RECORDS with the same
                            ' five positional values as the DELETE branch. Any remaining duplicate
                            ' WEB_USER_BILLME rows then move to the retained customer, with
                            ' MODOPER and MODDATE stamped.
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("INSERT INTO CUS595_SSO_RECORDS VALUES	( ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("@ip_TrsJobID,@ip_DuplMastCus,@ip_DuplSubCus,@ip_RetainedMastCus,@ip_RetainedSubCus ) ", IndentDirection.NONE, True))

                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in inserting records for DUPLICATE Customer in table : CUS595_SSO_RECORDS for DUPLICATE Customer (@ip_DuplMastCus-str(@ip_DuplSubCus)"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "INSERT", LastComment), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("IF EXISTS (SELECT 1 FROM WEB_USER_BILLME   (NOLOCK) WHERE MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("UPDATE WEB_USER_BILLME ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SET MASTER_CUSTOMER_ID =  @ip_RetainedMastCus , ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SUB_CUSTOMER_ID =  @ip_RetainedSubCus   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(",MODOPER =  @ip_Called_From  , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126)  AS DATETIME)    ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE  MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :WEB_USER_BILLME"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        ElseIf getTableCodeCCNames = "CUS_VOLUNTEER" AndAlso CALNENIX.Common.Utilities.StringsEqual(findstr, "MASTER_CUSTOMER_ID") AndAlso CALNENIX.Common.Utilities.StringsEqual(replStr, "SUB_CUSTOMER_ID") Then
                            ' usp_DeleteVolunteerRelationship is written once. Then the
                            ' duplicate's CUS_VOLUNTEER rows move to the retained customer and,
                            ' inside the same IF, the retained CUSTOMER row gets
                            ' CUS_VOLUNTEER_FLAG 'Y'. The flag is therefore set only when the
                            ' duplicate had volunteer rows.
                            If sp_Code.ToString.IndexOf("usp_DeleteVolunteerRelationship") = -1 Then
                                sp_Code.Append(DoIndentation("BEGIN", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("EXECUTE dbo.usp_DeleteVolunteerRelationship @ip_Called_From,@ip_RetainedMastCus,@ip_RetainedSubCus,@ip_DuplMastCus,@ip_DuplSubCus, @lv_RowCount OUT, @lv_Operation OUT, @lv_ErrorNo OUT, @lv_ErrorMessage OUT ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)  ", IndentDirection.INSIDE, True))
                                sp_Code.Append(DoIndentation("GOTO EXIT_ERROR ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                            End If

                            sp_Code.Append(DoIndentation("IF EXISTS (SELECT 1 FROM CUS_VOLUNTEER   (NOLOCK) WHERE MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus) ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                            sp_Code.Append(DoIndentation("UPDATE CUS_VOLUNTEER ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SET MASTER_CUSTOMER_ID =  @ip_RetainedMastCus , ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SUB_CUSTOMER_ID =  @ip_RetainedSubCus   ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(",MODOPER =  @ip_Called_From  , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126)  AS DATETIME)    ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE  MASTER_CUSTOMER_ID = @ip_DuplMastCus AND SUB_CUSTOMER_ID =  @ip_DuplSubCus", IndentDirection.NONE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :CUS_VOLUNTEER"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))

                            sp_Code.Append(DoIndentation("UPDATE CUSTOMER ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("SET CUS_VOLUNTEER_FLAG =  'Y'  ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation(",MODOPER =  @ip_Called_From  , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126)  AS DATETIME)    ", IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("WHERE  MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID =  @ip_RetainedSubCus", IndentDirection.NONE, True))
                            LastComment = "CUS595_UpdateDupCustomer_SP : Error in Update records for table :CUSTOMER"
                            sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        ElseIf CALNENIX.Common.Utilities.StringInArr(getTableCodeCCNames, New String() {"CUS_HOUSEHOLD", "CUS_HH_MEMBER", "FND_HH_CREDIT", "FND_HH_RECOGNITION"}) Then ' these table are being executed in sp Housing
                            If Not devFlag Then
                                devFlag = True
                                sp_Code.Append(DoIndentation("/*	Execute stored procedure to perform Household Merge if householding is enabled	*/ ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("IF @LV_USE_HOUSEHOLDING = 'Y'  ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation(" ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("	EXECUTE dbo.Household_Merge ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		@IP_Called_From ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @IP_RetainedMastCus ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @IP_RetainedSubCus ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @IP_DuplMastCus ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @IP_DuplSubCus ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @LV_MergeHousehold ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @OP_ErrorNo OUTPUT ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		, @OP_ErrorMessage OUTPUT ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("		 ", IndentDirection.NONE, True))
                                ' Household_Merge reports through the procedure's own output
                                ' parameters. Its number and message are copied into the @lv_*
                                ' variables, with row count fixed at 1 and operation UPDATE,
                                ' before the usual non-zero check.
                                sp_Code.Append(DoIndentation("SELECT @lv_ErrorNo = @op_ErrorNo,  @lv_RowCount = 1 , @lv_Operation = 'UPDATE' , @lv_ErrorMessage = @op_ErrorMessage ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("  IF (@lv_ErrorNo <> 0)   ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("	GOTO EXIT_ERROR 	 ", IndentDirection.NONE, True))
                                sp_Code.Append(DoIndentation("END ", IndentDirection.NONE, True))
                            End If
                        Else

                            ' Any table not named above gets only the generic update from
                            ' GetUpdateSQL, wrapped in its own BEGIN/END.
                            sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))

                            sp_Code.Append(DoIndentation(GetUpdateSQL(getTableCodeCCNames, findstr, replStr, pkColist), IndentDirection.NONE, True))
                            sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))
                        End If
                    End If
                    ' A line break separates each table's block in the generated text.
                    sp_Code.Append(System.Environment.NewLine)
                Next

                ' Once every table has been handled, two new relationship ids are drawn from
                ' GETNEXTID. They are used for a pair of rows that link the two customers and name
                ' each other as reciprocal.
                sp_Code.Append(DoIndentation("EXEC dbo.GETNEXTID 'CUS_RELATIONSHIP', 'CUS_RELATIONSHIP_ID', @ip_Called_From, @lv_tmp_relation_id1 OUTPUT  ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error fetching the CUS_RELATIONSHIP_ID sequence"

                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "FETCH", LastComment), IndentDirection.NONE, True))

                sp_Code.Append(DoIndentation("EXEC GETNEXTID 'cus_relationship', 'cus_relationship_id', @ip_Called_From, @lv_tmp_relation_id2 OUTPUT  ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error fetching the CUS_RELATIONSHIP_ID sequence"
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "FETCH", LastComment), IndentDirection.NONE, True))

                ' Example: the two calls return 101 and 102. Row 102 runs from the duplicate to
                ' the retained customer with MERGED_FROM and reciprocal 101, and row 101 runs back
                ' with MERGED_TO and reciprocal 102. BEGIN_DATE uses CONVERT style 112, which
                ' keeps only the date, giving midnight today. ADDDATE uses style 126 and keeps the
                ' time.
                sp_Code.Append(DoIndentation("INSERT INTO dbo.CUS_RELATIONSHIP(    ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("CUS_RELATIONSHIP_ID,       ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RECIPROCAL_ID,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATED_MASTER_CUSTOMER_ID, RELATED_SUB_CUSTOMER_ID,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATED_name,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATIONSHIP_TYPE, ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATIONSHIP_CODE,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RECIPROCAL_CODE,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("PRIMARY_EMPLOYER_FLAG,   ", IndentDirection.NONE, True))

                sp_Code.Append(DoIndentation("BEGIN_DATE,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("ADDDATE,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("ADDOPER )   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("Values (      ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@lv_tmp_relation_id2,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@lv_tmp_relation_id1,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_DuplMastCus, @ip_DuplSubCus,", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_RetainedMastCus, @ip_RetainedSubCus,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_RetainedCusName,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'DUPLICATE',", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'MERGED_FROM',   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'MERGED_TO',           ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'N',  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("CAST(CONVERT(VARCHAR(23), GETDATE(), 112) AS DATETIME),  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("CAST(CONVERT(VARCHAR(23), GETDATE(), 126) AS DATETIME),", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_called_from)  ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error inserting relationship for DUPLICATE Customer"
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "INSERT", LastComment), IndentDirection.NONE, True))

                sp_Code.Append(DoIndentation("INSERT INTO dbo.CUS_RELATIONSHIP(  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("CUS_RELATIONSHIP_ID, ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RECIPROCAL_ID, ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("MASTER_CUSTOMER_ID, SUB_CUSTOMER_ID,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATED_MASTER_CUSTOMER_ID, RELATED_SUB_CUSTOMER_ID,  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATED_name,", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATIONSHIP_TYPE, ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RELATIONSHIP_CODE,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RECIPROCAL_CODE,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("PRIMARY_EMPLOYER_FLAG,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("BEGIN_DATE, ADDDATE, ADDOPER ) ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("Values ( ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@lv_tmp_relation_id1,   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@lv_tmp_relation_id2,", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_RetainedMastCus, @ip_RetainedSubCus, ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_DuplMastCus, @ip_DuplSubCus,", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_DuplCusName,", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'DUPLICATE',", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'MERGED_TO',    ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'MERGED_FROM',    ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("'N',   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("CAST(CONVERT(VARCHAR(23), GETDATE(), 112) AS DATETIME),   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("CAST(CONVERT(VARCHAR(23), GETDATE(), 126) AS DATETIME), ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("@ip_called_from)  ", IndentDirection.NONE, True))
                ' This removes the retained customer's relationships whose positive RECIPROCAL_ID
                ' matches no existing CUS_RELATIONSHIP_ID. Rows with a RECIPROCAL_ID of 0 or less
                ' are never deleted by this statement.
                sp_Code.Append(DoIndentation("DELETE FROM dbo.CUS_RELATIONSHIP WHERE MASTER_CUSTOMER_ID = @ip_RetainedMastCus AND SUB_CUSTOMER_ID = @ip_RetainedSubCus AND  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RECIPROCAL_ID NOT IN (SELECT CUS_RELATIONSHIP_ID FROM dbo.CUS_RELATIONSHIP WHERE CUS_RELATIONSHIP_ID IN   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("(SELECT RECIPROCAL_ID FROM dbo.CUS_RELATIONSHIP WHERE  MASTER_CUSTOMER_ID = @ip_RetainedMastCus  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_RetainedSubCus ))  and RECIPROCAL_ID>0", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error inserting relationship for Retain Customer"
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "INSERT", LastComment), IndentDirection.NONE, True))

                ' Companies (RECORD_TYPE 'C') that named the duplicate as primary contact now name
                ' the retained customer. The IF EXISTS keeps the update and its check from running
                ' when no company does.
                sp_Code.Append(DoIndentation("if exists(Select 1 from customer where PRIMARY_CONTACT_MAST_CUST_ID=@ip_DuplMastCus and PRIMARY_CONTACT_SUB_CUST_ID=@ip_DuplSubCus and CUSTOMER.RECORD_TYPE = 'C') ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("Update customer SET PRIMARY_CONTACT_MAST_CUST_ID=@ip_RetainedMastCus,PRIMARY_CONTACT_SUB_CUST_ID=@ip_RetainedSubCus where PRIMARY_CONTACT_MAST_CUST_ID=@ip_DuplMastCus and PRIMARY_CONTACT_SUB_CUST_ID=@ip_DuplSubCus and CUSTOMER.RECORD_TYPE = 'C' ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in updating customer Primary contact."
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("END ", IndentDirection.NONE, True))
                ' The duplicate customer row is kept but marked: its status becomes DUPL, order
                ' placement is turned off, and MERGED_TO_MAST_CUST and MERGED_TO_SUB_CUST point at
                ' the retained customer.
                sp_Code.Append(DoIndentation("UPDATE Customer   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("SET CUSTOMER_STATUS_CODE = 'DUPL'   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(", CAN_PLACE_ORDER_FLAG = 'N'  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(", MERGED_TO_MAST_CUST = @ip_RetainedMastCus  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(", MERGED_TO_SUB_CUST = @ip_RetainedSubCus  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(", CUSTOMER_STATUS_date = getdate()  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(", MODOPER= @ip_Called_From , MODDATE = CAST(CONVERT(VARCHAR(23), GETDATE() , 126) AS DATETIME) ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("WHERE MASTER_CUSTOMER_ID =  @ip_DuplMastCus   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("AND SUB_CUSTOMER_ID = @ip_DuplSubCus  ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in updating customer status to DUPLICATE."
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))
                ' usp_Merge_CustomerNameDetails runs inside TRY/CATCH instead of being followed by
                ' an @@ERROR check. The CATCH records ERROR_NUMBER() and jumps to EXIT_ERROR, so a
                ' failure here also rolls back the whole merge.
                sp_Code.AppendLine(DoIndentation("BEGIN TRY", IndentDirection.NONE, True))
                sp_Code.AppendLine(DoIndentation(" EXECUTE [dbo].[usp_Merge_CustomerNameDetails]  @ip_Called_From, @ip_RetainedMastCus, @ip_RetainedSubCus, @ip_DuplMastCus, @ip_DuplSubCus ", IndentDirection.NONE, True))
                sp_Code.AppendLine(DoIndentation("END TRY", IndentDirection.NONE, True))
                sp_Code.AppendLine(DoIndentation("BEGIN CATCH", IndentDirection.NONE, True))
                sp_Code.AppendLine(DoIndentation(" SELECT @lv_ErrorNo = ERROR_NUMBER(),  @lv_RowCount = 0 , @lv_Operation = 'UPDATE' , @lv_ErrorMessage = 'CUS595_UpdateDupCustomer_SP : Error in updating customer status to NAME DETAILS.'", IndentDirection.NONE, True))
                sp_Code.AppendLine(DoIndentation(" GOTO EXIT_ERROR", IndentDirection.NONE, True))
                sp_Code.AppendLine(DoIndentation("END CATCH", IndentDirection.NONE, True))

                ' The ELSE belongs to the outer IF. When the call comes from 'CUS595' with a
                ' positive group id, the whole group is deleted only on the last record
                ' (@ip_CurrentRecord = @ip_TotalRecords), and nothing happens for earlier records.
                ' For any other caller, or a group id of 0 or less, the duplicate is removed from
                ' each group it belongs to.
                sp_Code.Append(DoIndentation("IF (@ip_called_From = 'CUS595' AND @ip_GroupId > 0 )  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("BEGIN  ", IndentDirection.INSIDE, True))
                sp_Code.Append(DoIndentation("IF  (@ip_CurrentRecord = @ip_TotalRecords )  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("BEGIN  ", IndentDirection.INSIDE, True))
                ' Detail rows are deleted before the group row they belong to.
                sp_Code.Append(DoIndentation("DELETE FROM CUS_DUP_CUST_GROUP_DETAIL   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("WHERE DUP_CUST_GROUP_ID = @ip_GroupId  ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in deleting from CUS_DUP_CUST_GROUP_DETAIL table for GroupId : Str(@ip_GroupId)"
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "DELETE", LastComment), IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("DELETE FROM CUS_DUP_CUST_GROUP   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("WHERE DUP_CUST_GROUP_ID = @ip_GroupId  ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in deleting from CUS_DUP_CUST_GROUP table for GroupId : Str(@ip_GroupId) "
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "DELETE", LastComment), IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))
                sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))
                sp_Code.Append(DoIndentation("ELSE  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("BEGIN   ", IndentDirection.INSIDE, True))
                ' @DUPMERGECOUNT holds, per group, how many detail rows the duplicate has in it.
                ' Example: the duplicate appears once in group 7, whose customer_count is 3. That
                ' detail row is deleted and the count becomes 2.
                sp_Code.Append(DoIndentation("DECLARE @DUPMERGECOUNT TABLE ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("( DUP_CUST_GROUP_ID numeric, ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("TotalCount numeric ) ", IndentDirection.NONE, True))

                sp_Code.Append(DoIndentation("INSERT INTO @DUPMERGECOUNT (DUP_CUST_GROUP_ID, TotalCount) ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("SELECT DUP_CUST_GROUP_ID ,COUNT(*) 'TotalCount' ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("FROM cus_dup_cust_group_detail (NOLOCK)", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("WHERE  cus_dup_cust_group_detail.MASTER_CUSTOMER_ID = @ip_DuplMastCus  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("AND cus_dup_cust_group_detail.SUB_CUSTOMER_ID = @ip_DuplSubCus  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("group by DUP_CUST_GROUP_ID", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in selecting records  from cus_dup_cust_group_detail."
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "SELECT", LastComment), IndentDirection.NONE, True))

                sp_Code.Append(DoIndentation("DELETE FROM cus_dup_cust_group_detail ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("WHERE  cus_dup_cust_group_detail.MASTER_CUSTOMER_ID = @ip_DuplMastCus ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("AND cus_dup_cust_group_detail.SUB_CUSTOMER_ID = @ip_DuplSubCus ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("AND cus_dup_cust_group_detail.DUP_CUST_GROUP_ID in (select DUP_CUST_GROUP_ID from @DUPMERGECOUNT) ", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in deleting from cus_dup_cust_group_detail table for GroupId : Str(@lv_GroupId)  for DUPLICATE Customer :  @ip_DuplMastCus = + str (@ip_DuplSubCus)  "
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "Delete", LastComment), IndentDirection.NONE, True))

                ' The count is decreased by the recorded number for each group. Groups where the
                ' duplicate had no detail rows are absent from @DUPMERGECOUNT and are left
                ' unchanged.
                sp_Code.Append(DoIndentation("UPDATE cus_dup_cust_group   ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("set cus_dup_cust_group.customer_count = cus_dup_cust_group.customer_count - DT.TotalCount ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("FROM @DUPMERGECOUNT DT", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("WHERE cus_dup_cust_group.DUP_CUST_GROUP_ID = DT.DUP_CUST_GROUP_ID", IndentDirection.NONE, True))
                LastComment = "CUS595_UpdateDupCustomer_SP : Error in updating from cus_dup_cust_group table for GroupId : Str(@lv_GroupId)"
                sp_Code.Append(DoIndentation(GetErrorCode("@@ERROR", "@@ROWCOUNT", "UPDATE", LastComment), IndentDirection.NONE, True))

                sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))

                ' This applies when the duplicate is a master customer (sub 0) merged into a
                ' master customer (sub 0) and the duplicate's master id has sub-customers.
                ' usp_MERGESUBCUSTOMER is then called with all of this procedure's inputs. It
                ' writes @op_ErrorNo and @op_ErrorMessage directly, and only @@ERROR from the call
                ' is checked.
                sp_Code.Append(DoIndentation("If Exists (Select 1 from customer where MASTER_CUSTOMER_ID = @ip_DuplMastCus and SUB_CUSTOMER_ID  > 0 and @ip_DuplSubCus = 0 and @ip_RetainedSubCus=0)", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("BEGIN ", IndentDirection.INSIDE, True))
                sp_Code.Append(DoIndentation("EXECUTE dbo.usp_MERGESUBCUSTOMER @ip_Called_From,@ip_RetainedMastCus,@ip_RetainedSubCus,@ip_DuplMastCus,@ip_DuplSubCus, @ip_GroupId, @ip_TotalRecords, @ip_CurrentRecord, @ip_TrsJobID, @op_ErrorNo out, @op_ErrorMessage	out", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(" Select @lv_ErrorNo=@@ERROR", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("IF (@lv_ErrorNo <> 0)  ", IndentDirection.INSIDE, True))
                sp_Code.Append(DoIndentation("GOTO EXIT_ERROR ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("", IndentDirection.OUTSIDE, True))
                sp_Code.Append(DoIndentation("END ", IndentDirection.OUTSIDE, True))

                ' On the success path the transaction commits, the outputs become 0 and '', and
                ' the procedure returns. The EXIT_ERROR section below therefore runs only when
                ' something jumps to it, or when the loop section was never generated.
                sp_Code.Append(DoIndentation("Commit Transaction  ", IndentDirection.OUTSIDE, True))
                sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("SELECT ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(" @op_ErrorNo = 0 ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation(", @op_ErrorMessage = ''  ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("RETURN ", IndentDirection.NONE, True))
                sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
            End If
            ' At EXIT_ERROR the transaction is rolled back. GetErrorMessage then turns the four
            ' @lv_* values into the output error number and message returned to the caller.
            sp_Code.Append(DoIndentation("EXIT_ERROR: ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("ROLLBACK TRANSACTION ", IndentDirection.NONE, True))

            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("EXEC dbo.GetErrorMessage ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("@lv_ErrorNo ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_RowCount ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_Operation ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @lv_ErrorMessage ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @op_ErrorNo OUTPUT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation(", @op_ErrorMessage OUTPUT ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("RETURN ", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("", IndentDirection.NONE, True))
            sp_Code.Append(DoIndentation("END", IndentDirection.OUTSIDE, True))
            ' The text is returned without being executed; running it against a database is left
            ' to the caller.
            Return sp_Code.ToString()
        Catch ex As Exception
            ' Throw ex rethrows the same exception object, but its stack trace restarts at this
            ' line.
            Throw ex
        Finally
            ' Return sp_Code.ToString() is evaluated before Finally runs, so clearing sp_Code here
            ' does not affect the returned text. The fields updateStatusView and pkTableColsDS are
            ' also set to Nothing, even on success, while mainDS and modColDS keep what was
            ' loaded.
            sp_Code = Nothing
            sr = Nothing
            rs = Nothing
            cc = Nothing
            drv = Nothing
            cc = Nothing
            updateStatusView = Nothing
            pkTableColsDS = Nothing
        End Try

    End Function

#End Region

End Class

End Namespace
