' Reads SQL Server catalog metadata that drives duplicate-customer merging. It finds which tables
' reference which through the customer columns listed in CUS_DUP_MERGE_COLUMN, reads the
' configured table merge order, lists the primary key columns of merge tables, and lists the child
' tables of one given table. Each method builds one SQL text, wraps it in a SimpleRequest inside a
' new RequestSet, and runs it through [Global].GetDataSet. Only GetMergeSeqData changes the
' returned DataSet. The methods share no state and can be called in any order.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Namespace CustomerInfo
    Partial Public Class CustomerDuplicateMergeTables
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMergeTables

        Private Enum IndentDirection
            NONE = 0
            INSIDE = 1
            OUTSIDE = 2
        End Enum

        ''' <summary>
        ''' Returns pairs of referenced table and referencing table, ordered by the referenced
        ''' table's name. A pair is kept only when the foreign key column of the referencing table
        ''' is configured as that table's MAST_CUST_COLUMN. References to CUSTOMER are excluded.
        ''' There is no DISTINCT, so the same pair can appear more than once when several
        ''' constraints or columns match.
        ''' </summary>
        Private Function GetPKFKData() As DataSet
            Dim request As RequestSet
            Dim simpleRequest As SimpleRequest
            Dim sqlText As StringBuilder
            Dim pkfkData As DataSet
            request = New RequestSet()

            Try
                'Getting Mapped Primary and Foreign Keys
                sqlText = New StringBuilder()
                With sqlText
                    .Append(" SELECT OBJECT_NAME(Fk_Cl.rkeyid) AS PK_Table_Name, OBJECT_NAME(SB.parent_obj) AS Fk_Table_Name   ")
                    ' The sysobjects row SB is the constraint itself: parent_obj is the table that
                    ' owns it, and the sysforeignkeys row gives the referenced table (rkeyid) and
                    ' the column id (fkey). NOLOCK reads without shared locks, so uncommitted
                    ' catalog or config rows can be seen.
                    .Append(" FROM  sysobjects as SB with (NOLOCK) inner join sysforeignkeys as Fk_Cl with (NOLOCK) ON Fk_Cl.constid = SB.id   ")
                    .Append(" INNER JOIN CUS_DUP_MERGE_COLUMN ON OBJECT_NAME(SB.parent_obj) = CUS_DUP_MERGE_COLUMN.TABLE_NAME AND  ")
                    .Append(" COL_NAME(SB.parent_obj, Fk_Cl.fkey) = CUS_DUP_MERGE_COLUMN.MAST_CUST_COLUMN ")
                    .Append(" where OBJECT_NAME(Fk_Cl.rkeyid) <> 'CUSTOMER' ")
                    .Append(" order by OBJECT_NAME(Fk_Cl.rkeyid) ")
                End With
                simpleRequest = New SimpleRequest("Primary AND Foreign Keys", sqlText.ToString, Nothing)
                request.Add(simpleRequest)

                pkfkData = [Global].GetDataSet(request)

                Return pkfkData
            Catch ex As Exception
                Throw ex
            Finally
                simpleRequest = Nothing
                request = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns the tables in CUS_DUP_MERGE_TABLE in Merge_Order order, with seq_no replaced by
        ''' the row's zero-based position. For example, Merge_Order values 10, 20 and 35 come back
        ''' as seq_no 0, 1 and 2. A null DataSet, or one with no tables or rows, is returned
        ''' unchanged.
        ''' </summary>
        Private Function GetMergeSeqData() As DataSet
            Dim request As RequestSet
            Dim simpleRequest As SimpleRequest
            Dim sqlText As String
            Dim cusDupMergeTable As DataSet
            request = New RequestSet()

            Try
                ' Get sequence number
                sqlText = "SELECT Table_name , Merge_Order as seq_no  from Cus_dup_merge_table (NOLOCK) ORDER BY Merge_Order"
                simpleRequest = New SimpleRequest("DUPLICATE Merge table", sqlText, Nothing)
                request.Add(simpleRequest)

                cusDupMergeTable = [Global].GetDataSet(request)

                If Not cusDupMergeTable Is Nothing AndAlso cusDupMergeTable.Tables.Count > 0 Then
                    'update the seq no sequencialy.
                    If cusDupMergeTable.Tables(0).Rows.Count > 0 Then
                        For i As Integer = 0 To cusDupMergeTable.Tables(0).Rows.Count - 1 Step 1
                            cusDupMergeTable.Tables(0).Rows(i).Item("seq_no") = i
                        Next
                        ' Marks the renumbered rows as unchanged, so the seq_no rewrite does not
                        ' show up as pending edits on the DataSet.
                        cusDupMergeTable.Tables(0).AcceptChanges()
                    End If
                End If

                Return cusDupMergeTable
            Catch ex As Exception
                Throw ex
            Finally
                simpleRequest = Nothing
                request = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns one row per primary key column for every table listed in CUS_DUP_MERGE_TABLE. A
        ''' table with a composite key yields several rows. The query has no ORDER BY, so row order
        ''' is not fixed.
        ''' </summary>
        Private Function GetPrimaryKeyCols() As DataSet
            Dim request As RequestSet
            Dim simpleRequest As SimpleRequest
            Dim sqlText As StringBuilder
            Dim primaryKeyData As DataSet

            request = New RequestSet()

            Try
                sqlText = New StringBuilder()

                With sqlText
                    .Append("SELECT  C.COLUMN_NAME, C.TABLE_NAME ")
                    .Append("FROM ")
                    .Append("INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE AS C (NOLOCK) ")
                    .Append("INNER JOIN dbo.CUS_DUP_MERGE_TABLE AS CDMT (NOLOCK) ON C.TABLE_NAME = CDMT.TABLE_NAME ")
                    .Append("WHERE  ")
                    ' CONSTRAINT_COLUMN_USAGE also lists foreign key, unique and check constraint
                    ' columns; this filter keeps only columns of primary key constraints.
                    .Append("OBJECTPROPERTY(OBJECT_ID(C.CONSTRAINT_NAME), 'IsPrimaryKey') = 1  ")
                End With

                simpleRequest = New SimpleRequest("Primary Key Columns", sqlText.ToString, Nothing)
                request.Add(simpleRequest)

                primaryKeyData = [Global].GetDataSet(request)

                Return primaryKeyData
            Catch ex As Exception
                Throw ex
            Finally
                simpleRequest = Nothing
                request = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns the distinct tables, present in CUS_DUP_MERGE_COLUMN, that have a foreign key to
        ''' tableName whose column name equals one of tableName's primary key column names. The
        ''' match is by column name only. Self-references are dropped by the rkeyid &lt;&gt;
        ''' parent_obj test. Passing CUSTOMER always returns no rows because of the &lt;&gt;
        ''' 'CUSTOMER' filter.
        ''' </summary>
        Private Function GetChildTable(ByVal tableName As String) As DataSet
            Dim request As RequestSet
            Dim simpleRequest As SimpleRequest
            Dim sqlText As StringBuilder
            Dim childTableData As DataSet

            request = New RequestSet()

            Try
                sqlText = New StringBuilder()

                With sqlText
                    .Append("SELECT DISTINCT ")
                    .Append("OBJECT_NAME(Fk_Cl.rkeyid) AS PK_Table_Name ")
                    .Append(", OBJECT_NAME(SB.parent_obj) AS Fk_Table_Name ")
                    .Append("FROM sysobjects AS SB (NOLOCK) ")
                    .Append("INNER JOIN sysforeignkeys AS Fk_Cl (NOLOCK) ON Fk_Cl.constid = SB.id ")
                    .Append("INNER JOIN dbo.CUS_DUP_MERGE_COLUMN AS CDMC ON OBJECT_NAME(SB.parent_obj) = CDMC.TABLE_NAME ")
                    ' This derived table holds the primary key column names of tableName; joining
                    ' on it keeps only foreign keys whose column carries one of those names.
                    .Append("INNER JOIN  (SELECT C.column_name AS PrimaryKeyCol ")
                    .Append("FROM INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE AS C (NOLOCK) ")
                    .Append("WHERE OBJECTPROPERTY(OBJECT_ID(C.CONSTRAINT_NAME) , 'IsPrimaryKey' ) = 1 ")
                    .Append("AND C.TABLE_NAME = " + Functions.QuoteString(tableName))
                    .Append(") AS PrimaryColTable ON COL_NAME(SB.parent_obj, Fk_Cl.fkey) = PrimaryColTable.PrimaryKeyCol ")
                    .Append("WHERE OBJECT_NAME(Fk_Cl.rkeyid) <> 'CUSTOMER' ")
                    .Append("AND OBJECT_NAME(Fk_Cl.rkeyid) = " + Functions.QuoteString(tableName))
                    .Append(" AND Fk_Cl.rkeyid <> SB.parent_obj")
                    .Append(" ORDER BY OBJECT_NAME(Fk_Cl.rkeyid), OBJECT_NAME(SB.parent_obj) ")
                End With

                simpleRequest = New SimpleRequest("Child Tables", sqlText.ToString, Nothing)
                request.Add(simpleRequest)

                childTableData = [Global].GetDataSet(request)

                Return childTableData

            Catch ex As Exception
                Throw ex
            Finally
                simpleRequest = Nothing
                request = Nothing
            End Try
        End Function

    End Class
End Namespace
