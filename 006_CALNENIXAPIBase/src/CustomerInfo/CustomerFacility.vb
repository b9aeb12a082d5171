' Links a customer to a facility customer and a contact, picking the facility's primary contact
' automatically and validating both links. Setting the facility master, or a positive sub
' customer, calls SetPrimaryContact, which reads the facility's relationships, fills the contact
' fields and records the chosen contact in strOldContact. Validate checks that the facility
' resolves and is not an individual, and that any contact resolves. IsRecordExists runs a generic
' existence query that the schedule check uses against MTG_ROOM_SCHEDULE_MASTER.
Imports CALNENIX
Imports System.ComponentModel
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.API.Base.MeetingInfo
Imports CALNENIX.SqlObjects

Namespace CustomerInfo
<Serializable()> _
Public Class CustomerFacility
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerFacility
    ' This variable is used as old value of ContactMasterCustomer. To avoid recursive calling of Contact's property changes
    Private strOldContact As String = ""

#Region "Constructors"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub


    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "Private methods"

    Private Sub ValidateFacilityAndContact()
        Dim blnIsInvalid As Boolean = False
        ' The facility issue is cleared first and then raised with a specific message; an empty
        ' facility ID leaves it cleared.
        InvalidFacilityIssue.Assert(False, Me, "Invalid Facility")
        If FacilityMasterCustomer.Length > 0 Then
            If FacilityInfo Is Nothing Then
                InvalidFacilityIssue.Assert(True, Me, "Invalid Facility")
            Else
                If FacilityInfo.IsCustomerAnIndividual Then
                    InvalidFacilityIssue.Assert(True, Me, "Facility customer cannot be an Individual")
                End If
            End If
        End If

        ' A contact ID that does not resolve to ContactInfo raises the contact issue; an empty
        ' contact passes.
        If ContactMasterCustomer.Length > 0 AndAlso ContactInfo Is Nothing Then
            blnIsInvalid = True
        End If
        InvalidCustomerIssue.Assert(blnIsInvalid, Me, "Contact")
    End Sub

    ''' <summary>
    ''' Adds one query parameter per key of ColumnNameValues, taking that column's operator from
    ''' ColumnOperators under the same key. A null table name or value map, a failed query, or a
    ''' result without tables gives False; otherwise the result is True when the first table has any
    ''' row.
    ''' </summary>
    Public Function IsRecordExists(ByVal TableName As String, ByVal ColumnNameValues As Hashtable, ByVal ColumnOperators As Hashtable) As Boolean
        Dim blnResult As Boolean = False

        If Not TableName Is Nothing AndAlso Not ColumnNameValues Is Nothing Then
            Dim oRequest As New SqlObjects.ExistsRequest(TableName)
            Dim operatorType As SqlObjects.QueryOperatorType
            Dim value As Object
            Dim oItem As SqlObjects.IQueryResult

            oRequest.Tables.Add(TableName)

            Dim enumerator As IEnumerator
            Dim columnName As Object
            enumerator = ColumnNameValues.Keys.GetEnumerator()
            While enumerator.MoveNext()
                columnName = enumerator.Current
                operatorType = ColumnOperators(columnName)
                value = ColumnNameValues(columnName)

                oRequest.QueryParameters.Add(TableName, columnName, columnName, value, , operatorType)
            End While
            oItem = App.Execute(oRequest)
            If oItem.Success AndAlso Not oItem.DataSet Is Nothing AndAlso Not oItem.DataSet.Tables Is Nothing Then
                blnResult = (oItem.DataSet.Tables(0).Rows.Count > 0)
            End If
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Checks MTG_ROOM_SCHEDULE_MASTER for rows of this facility master and sub customer whose
    ''' given date column compares to the given value by the given operator.
    ''' </summary>
    Private Function IsOpenScheduleExists(ByVal pstrColumnName As String, ByVal pdtColumnValue As DateTime, ByVal pQueryOperatorType As QueryOperatorType) As Boolean
        Dim htColumnNameValues As New Hashtable()
        Dim htColumnOperators As New Hashtable()

        htColumnNameValues.Add("FACILITY_MAST_CUST", Me.FacilityMasterCustomer)
        htColumnNameValues.Add("FACILITY_SUB_CUST", Me.FacilitySubCustomer)
        htColumnNameValues.Add(pstrColumnName, pdtColumnValue)

        htColumnOperators.Add("FACILITY_MAST_CUST", CALNENIX.SqlObjects.QueryOperatorType.Equals)
        htColumnOperators.Add("FACILITY_SUB_CUST", CALNENIX.SqlObjects.QueryOperatorType.Equals)
        htColumnOperators.Add(pstrColumnName, pQueryOperatorType)

        Return IsRecordExists("MTG_ROOM_SCHEDULE_MASTER", htColumnNameValues, htColumnOperators)

    End Function

#End Region

#Region "Friend Properites"
    ''' <summary>
    ''' Set facility master customer id
    ''' </summary>
    Public Overrides Property FacilityMasterCustomer As String
        Get
            Return MyBase.FacilityMasterCustomer
        End Get
        Set(ByVal value As String)
            MyBase.FacilityMasterCustomer = value
            If value.Length > 0 Then
                ' A new non-empty master resets the sub customer through MyBase, which bypasses
                ' this class's FacilitySubCustomer setter, so SetPrimaryContact runs once. An
                ' empty master changes nothing else.
                MyBase.FacilitySubCustomer = 0
                SetPrimaryContact()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set sub customer id
    ''' </summary>
    Public Overrides Property FacilitySubCustomer As Integer
        Get
            Return MyBase.FacilitySubCustomer
        End Get
        Set(ByVal value As Integer)
            MyBase.FacilitySubCustomer = value
            If MyBase.FacilityMasterCustomer.Length > 0 Then
                ' Contact selection runs only when a master is set and the sub customer is above
                ' zero.
                If value > 0 Then
                    SetPrimaryContact()
                End If
            End If

        End Set
    End Property

    Public Overrides Sub Validate()
        MyBase.Validate()
        ValidateFacilityAndContact()
    End Sub

    Private Sub SetPrimaryContact()
        If FacilityInfo IsNot Nothing Then
            If FacilityInfo.Relationships IsNot Nothing Then
                ' A contact equal to the one last chosen here is kept. No contact, or any other
                ' contact, is cleared in the row and replaced by the first relationship flagged
                ' primary whose type code, in lower case, is contact. If none qualifies, the
                ' contact stays empty and strOldContact is reset.
                If ContactMasterCustomer.Length = 0 OrElse Not Common.Utilities.StringsEqual(strOldContact, ContactMasterCustomer & ContactSubCustomer.ToString()) Then
                    SourceRow("CONTACT_MAST_CUST") = DBNull.Value
                    SourceRow("CONTACT_SUB_CUST") = DBNull.Value
                    ContactMasterCustomer = ""
                    strOldContact = ""
                    For Each cust As CALNENIX.API.CustomerInfo.ICustomerRelationship In FacilityInfo.Relationships
                        With cust
                            If .PrimaryContactFlag AndAlso Common.Utilities.StringsEqual(.RelationshipType.Code.ToLower(), "contact") Then
                                ContactMasterCustomer = .RelatedMasterCustomerId
                                ContactSubCustomer = .RelatedSubCustomerId
                                ' Stored as master and sub joined as text, so 000123 and 0 give
                                ' 0001230, matching the comparison above.
                                strOldContact = ContactMasterCustomer & ContactSubCustomer.ToString()
                                Exit For
                            End If
                        End With
                    Next
                End If
            End If
        End If
    End Sub

#End Region
End Class

End Namespace
