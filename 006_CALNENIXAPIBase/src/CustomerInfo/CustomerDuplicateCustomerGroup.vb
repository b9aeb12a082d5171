' Manages a group of customer records suspected to be duplicates. It tracks which customer is
' retained in a merge, when the merge finished, and which members are marked as not duplicates.
' Membership is read from the Details collection, whose entries point to customer records. The
' retained customer is stored on the group's source row, and both MarkRecordAsNotDuplicate and
' ResetRetainedRecord depend on it. Validate requires every member to share a record type and,
' when householding is on, forbids mixing household and non-household customers.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.BusinessObjects.Validations
Imports CALNENIX.Common


Namespace CustomerInfo
<Serializable()> Public Class CustomerDuplicateCustomerGroup
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateCustomerGroup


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

#Region " Properties "
    Public Overrides Property MergeCompletedFlag() As Boolean
        Get
            Return MyBase.MergeCompletedFlag
        End Get
        Set(ByVal value As Boolean)
            ' Any assignment, including False, stamps MergeDate with the current server time.
            MyBase.MergeCompletedFlag = value
            Me.MergeDate = App.ServerDateTime
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' An empty master id is refused: the function returns False and the current retained customer
    ''' is left unchanged.
    ''' </summary>
    Public Overrides Function RetainRecord(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
        Dim result As Boolean = False
        If (Not Utilities.StringsEqual(MasterCustomerId, "")) Then
            Me.RetainedMasterCustomer = MasterCustomerId
            Me.RetainedSubCustomer = SubCustomerId
            result = True
        End If

        Return result
    End Function

    Public Overrides Function IsCustActive(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
        Dim ocust As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail
        Dim ocustomer As CALNENIX.API.CustomerInfo.ICustomer = Nothing
        ocust = Nothing

        Dim filter As New System.Collections.Specialized.ListDictionary
        With filter
            .Add("MasterCustomerId", MasterCustomerId)
            .Add("SubCustomerId", SubCustomerId)
        End With

        ' The member is looked up by both key parts. A customer that is not in the group, has no
        ' customer record, or is inactive all give False.
        ocust = DirectCast(Me.Details().FindObject(filter), CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail)
        If ocust Is Nothing Then Return False
        ocustomer = ocust.CustomerRecord
        If ocustomer Is Nothing OrElse ocustomer.IsCustomerActive() = False Then
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Clears the retained customer by writing DBNull straight into the row columns, and always
    ''' reports success.
    ''' </summary>
    Public Overrides Function ResetRetainedRecord() As Boolean
        Dim result As Boolean = False
        Me.SourceRow.Item("RETAINED_MAST_CUST") = Global.System.DBNull.Value
        Me.SourceRow.Item("RETAINED_SUB_CUST") = Global.System.DBNull.Value
        result = True
        Return result
    End Function

    Public Overrides Function MarkAsMerged() As Boolean
        Dim result As Boolean = False

        ' Goes through the MergeCompletedFlag setter, so MergeDate is stamped at the same time.
        Me.MergeCompletedFlag = True
        result = True

        Return result
    End Function

    ' Sets the flag in Detail table for the particular Customer record.
    Public Overrides Function MarkRecordAsNotDuplicate(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
        Dim result As Boolean = False
        Dim index As Integer = 0
        Dim found As Boolean = False
        ' Only the first matching member is flagged, and the loop stops right after that member.
        ' The member is removed only if it is also the retained customer. For example, in a group
        ' of 3 where (A,0) is retained, marking (A,0) clears the retained customer, drops the
        ' count to 2 and removes that detail. Marking (B,0) only sets its flag. With no match, the
        ' result is False.
        For j As Integer = 0 To Me.Details.Count - 1
            If (Me.Details(j).CustomerRecord.MasterCustomerId = MasterCustomerId AndAlso Me.Details(j).CustomerRecord.SubCustomerId = SubCustomerId) Then
                Me.Details(j).CustomerRecord.NotADuplicateFlag = True
                If (Utilities.StringsEqual(Me.RetainedMasterCustomer, MasterCustomerId) AndAlso Me.RetainedSubCustomer = SubCustomerId) Then
                    Me.ResetRetainedRecord()
                    index = j
                    found = True
                End If
                result = True
                Exit For
            End If
        Next


        ' The removal happens after the loop has ended, so it cannot disturb the index-based loop
        ' over Details.
        If (found) Then
            ' Decrement duplicates count as the record is removed.
            Me.CustomerCount = Me.CustomerCount - 1

            Me.Details.RemoveAt(index)
        End If


        Return result
    End Function

    Public Overrides Sub Validate()
        Dim bIsHouseholdGroup As Boolean = False
        Dim bIsSameRecordType As Boolean = True
        Dim bCustomerHouseHoldMixCheck As Boolean = True
        MyBase.Validate()

        ' Both the group's kind and its expected record type come from the first detail. An empty
        ' group passes both checks.
        If (Me.Details.Count > 0) Then
            bIsHouseholdGroup = String.Equals(Me.Details(0).CustomerRecord.CustomerClassCodeString, "HOUSEHOLD")
            Dim strRecordType As String = Me.Details(0).CustomerRecord.RecordType

            For Each custDetailRecord As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetail In Me.Details
                ' With householding on, any member whose household status differs from the first
                ' member's stops the scan. Otherwise record types are compared, and the first
                ' mismatch of either kind ends the loop, so only that one problem is recorded.
                If (App.ApplicationRuntimeParameters.UseHouseholding AndAlso bIsHouseholdGroup <> String.Equals(custDetailRecord.CustomerRecord.CustomerClassCodeString, "HOUSEHOLD")) Then
                    bCustomerHouseHoldMixCheck = False
                    Exit For
                Else
                    If (strRecordType <> custDetailRecord.CustomerRecord.RecordType) Then
                        bIsSameRecordType = False
                        Exit For
                    End If
                End If
            Next
        End If
        ' The record type problem takes precedence. The household mix message is checked only when
        ' no record type mismatch was found.
        InvalidDuplicateGroupMemberIssue.Assert(Not bIsSameRecordType, Me, "Record Type must be same for all customers in a group.")
        If bIsSameRecordType Then
            InvalidDuplicateGroupMemberIssue.Assert(Not bCustomerHouseHoldMixCheck, Me, "Household and Customer both cannot be part of same group.")
        End If

    End Sub

#End Region
End Class

End Namespace
