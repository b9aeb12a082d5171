' Validates a merge table definition used when duplicate customers are merged. For an active entry
' for the CUSTOMER table, it checks whether any configured column pair refers to the customer key
' columns or the merged-to columns. It collects those pairs into a comma-separated list for the
' validation issue.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessObjects.Validations
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
    <Serializable()> Public Class CustomerDuplicateMergeTable
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMergeTable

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
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region " Methods "

        Public Overrides Sub Validate()
            Dim strColumns As String = String.Empty
            Dim bIsValid As Boolean = False

            MyBase.Validate()

            ' Table and column names are upper-cased before comparing, so the checks ignore case.
            ' For other tables, or an inactive entry, the flag stays False and the column list
            ' stays empty.
            If Me.TableName.ToUpper() = "CUSTOMER" AndAlso Me.ActiveFlag Then
                For Each mergeTableCol As ICustomerDuplicateMergeColumn In Me.Columns
                    ' A pair counts if either its master or its sub column names a key or
                    ' merged-to column. The whole pair is then appended. For example,
                    ' MASTER_CUSTOMER_ID with SUB_CUSTOMER_ID gives
                    ' "MASTER_CUSTOMER_ID,SUB_CUSTOMER_ID", and each further matching pair is
                    ' added after another comma.
                    If ((mergeTableCol.MasterCustomerColumnString.ToUpper() = "MASTER_CUSTOMER_ID" OrElse mergeTableCol.SubCustomerColumnString.ToUpper() = "SUB_CUSTOMER_ID") OrElse _
                       (mergeTableCol.MasterCustomerColumnString.ToUpper() = "MERGED_TO_MAST_CUST" OrElse mergeTableCol.SubCustomerColumnString.ToUpper() = "MERGED_TO_SUB_CUST")) Then
                        If strColumns.Length > 0 Then
                            strColumns = strColumns & "," & mergeTableCol.MasterCustomerColumnString.ToUpper() & "," & mergeTableCol.SubCustomerColumnString.ToUpper()
                        Else
                            strColumns = mergeTableCol.MasterCustomerColumnString.ToUpper() & "," & mergeTableCol.SubCustomerColumnString.ToUpper()
                        End If

                        bIsValid = True
                    End If
                Next
            End If

            ' The assertion runs for every table, passing bIsValid and the collected list. It
            ' receives True only when at least one matching pair was found.
            InValidMergeColumn.Assert(bIsValid, Me, strColumns)
        End Sub

#End Region

    End Class

End Namespace
