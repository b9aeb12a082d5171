' Business object for one row linking a reporting application to a table, adding sequence
' numbering and validation on top of its generated base. Changing Application reassigns SeqNumber
' to one past the highest sequence already stored for that application, read through a freshly
' filled collection. Validate adds three checks, each decided by a database lookup: whether the
' application exists in TRS_APPLICATION, whether the table name matches a user table tied to a
' BATCH application, and whether the application and sequence pair is already in TRS_APPL_TABLES.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Text

Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.API.ReportingInfo.Validation
Imports CALNENIX.SqlObjects
Imports CALNENIX.Client.Implementation
Imports SFBulkAPIConnector
Imports CALNENIX.ThirdPartyInterfaces


Namespace ReportingInfo
    ''' <summary>
    ''' Represents properties and methods for the APPLICATION_TABLE table.
    ''' </summary>
    <Serializable> _
    Public Class ReportingApplicationTable
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplicationTable

#Region "  Declarations "

        ''' <summary>
        ''' Collection used by DefaultSequence; each read of that property replaces it with a new
        ''' one, so nothing carries over between reads.
        ''' </summary>
        Private _ReportingApplicationTables As IReportingApplicationTables

#End Region

#Region "  Constructors "

        ''' <summary>
        ''' The constructor for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New()
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param>
        ''' <param name="Row">Data fields to be loaded into the object.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Schema">Container class reference.</param>
        ''' <remarks>For use in Web Forms.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
            'Nothing required here
        End Sub

#End Region

#Region "  Methods "

#End Region

#Region "  Properties "

        ''' <summary>
        ''' Gets or sets the Application code which is used in where APPLICATION_TABLE is stored.
        ''' </summary>
        ''' <value>Application code.</value>
        Public Overrides Property Application() As String
            Get
                Return CType(Getter("Application"), String)
            End Get
            Set(ByVal value As String)
                ' Only a real change reassigns the sequence, and under binary comparison a change
                ' of letter case counts as one. Setter must run before DefaultSequence because
                ' that property reads the new Application value.
                If Not (value = Application) Then
                    Setter("Application", value)
                    Me.SeqNumber = DefaultSequence
                    ' SeqNumber changes as a side effect of Application, so a change notification
                    ' for it is raised here as well.
                    NotifyPropertyChanged("SeqNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Runs base validation, then asserts three TRS issues: the application check receives the
        ''' negation of IsApplicationExist, the table check the negation of IsTRSTableExist, and the
        ''' sequence check IsSequenceNumberExist directly.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            InvalidTRSApplication.Assert(Not IsApplicationExist, Me)
            InvalidTRSTable.Assert(Not IsTRSTableExist, Me)
            InvalidTRSTableSeqNo.Assert(IsSequenceNumberExist, Me)
        End Sub
#End Region

#Region "  Private Properties "
        ''' <summary>
        ''' Loads all rows for the current Application, sorts them by SeqNumber descending and
        ''' returns the top value plus one. It returns 1 when Application is empty or no rows exist;
        ''' for example, stored sequences 1, 3 and 2 give 4. Each read fills a new collection from
        ''' the database.
        ''' </summary>
        Private ReadOnly Property DefaultSequence() As Integer
            Get
                Dim intSequence As Integer = 1
                Dim colSortedRows As List(Of IBusinessObject)
                _ReportingApplicationTables = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.ReportingInfo, "ReportingApplicationTables"), IReportingApplicationTables)
                If Application.Length > 0 Then
                    _ReportingApplicationTables.Filter.Add("Application", Application)
                    _ReportingApplicationTables.Fill()

                    colSortedRows = _ReportingApplicationTables.GetSortedList("SeqNumber", ListSortDirection.Descending)
                    If Not colSortedRows Is Nothing AndAlso colSortedRows.Count > 0 Then
                        intSequence = CInt(CType(colSortedRows.Item(0), IReportingApplicationTable).SeqNumber + 1)
                    End If
                End If
                Return intSequence
            End Get
        End Property

#End Region

#Region "  Private Functions "

       

        ''' <summary>
        ''' An empty Application counts as not existing, and TRS_APPLICATION is not queried.
        ''' </summary>
        Private Function IsApplicationExist() As Boolean
            Dim critApplicationExist As New Hashtable

            critApplicationExist.Add("Application", Application)

            Return (Application.Length > 0 AndAlso AbstractInfo.AbstractCommon.IsRecordExists("TRS_APPLICATION", critApplicationExist, Nothing))
        End Function

        ''' <summary>
        ''' The lookup runs only when Application is non-empty and SeqNumber is positive; otherwise
        ''' the result is False.
        ''' </summary>
        Private Function IsSequenceNumberExist() As Boolean
            Dim critApplicationExist As Hashtable = New Hashtable

            critApplicationExist.Add("Application", Application)
            critApplicationExist.Add("SEQ_NO", SeqNumber)

            Return (Application.Length > 0 And SeqNumber > 0 AndAlso AbstractInfo.AbstractCommon.IsRecordExists("TRS_APPL_TABLES", critApplicationExist, Nothing))
        End Function

        ''' <summary>
        ''' This  methods will check whether Selected Tbale Name is already used in any of other 
        ''' TRS application (BATCH).
        ''' For Example - (If Table name is TRANSACTION_DETAIL then, TRS_TransactionDetail and TRSCheckPayments can not use this)
        ''' </summary>
        Private Function IsTRSTableExist() As Boolean
            Dim SQLText As StringBuilder = New StringBuilder
            Dim lSelectRequest As CALNENIX.DataAccess.SimpleRequest
            Dim dsResults As DataSet = New DataSet

            SQLText = New StringBuilder

            Try
                ' An empty TableName returns False without running a query.
                If TableName.Length > 0 Then
                    With SQLText
                        .Append("SELECT 1 FROM  ")
                        ' The join keeps a table only if some BATCH application code appears
                        ' anywhere in its name, as found by CHARINDEX; for example, a table named
                        ' ABC_DETAIL matches a BATCH application coded ABC. Only user tables (type
                        ' 'U') named exactly TableName are considered.
                        .Append(" sys.objects inner join TRS_APPLICATION on CHARINDEX(APPLICATION, name) > 0 and " & _
                                " APPLICATION_TYPE_CODE = 'BATCH' ")
                        .Append("WHERE type = 'U' and name = '")
                        ' Single quotes are doubled so the name stays inside the SQL string
                        ' literal.
                        .Append(TableName.Replace("'", "''"))
                        .Append("'")
                    End With
                    lSelectRequest = New CALNENIX.DataAccess.SimpleRequest("TRS_TABLE", SQLText.ToString, Nothing)
                    dsResults = ReturnDataTableQuery(lSelectRequest)
                    ' Any returned row means a match; no table or no rows gives False.
                    If dsResults.Tables.Count > 0 AndAlso dsResults.Tables(0).Rows.Count > 0 Then
                        Return True
                    End If
                End If
                Return False
            Finally
                ' The DataSet is disposed on every path, including the early True return.
                If dsResults IsNot Nothing Then
                    dsResults.Dispose()
                    dsResults = Nothing
                End If
            End Try

        End Function
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet

            Dim requestSet As CALNENIX.DataAccess.RequestSet = Nothing
            Dim result As CALNENIX.Interfaces.IResultSet = Nothing
            Try
                requestSet = New CALNENIX.DataAccess.RequestSet
                ' Runs the request through App.GetData and unpacks the result into the DataSet
                ' returned to the caller.
                result = App.GetData(pSelectRequest)
                Return result.Unpack

            Finally
                If requestSet IsNot Nothing Then
                    requestSet.Clear()
                    requestSet = Nothing
                End If
            End Try

        End Function
#End Region

    End Class
End Namespace
