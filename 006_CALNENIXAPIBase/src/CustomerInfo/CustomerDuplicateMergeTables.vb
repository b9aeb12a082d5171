' After a successful save, this class runs a stored procedure that updates duplicate customers.
' ExecuteSP resets the indent counter, loads the merge-sequence and key datasets, builds a SQL
' string with CreateSQLStr, and sends it as a single request through SaveData.
Imports System.Security.Permissions
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System
Imports System.Web
Imports System.ComponentModel.DesignerSerializationVisibilityAttribute
Imports System.ComponentModel.EditorBrowsableAttribute
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces.BusinessObjectDefs.AttributeDefs
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Core.BusinessObjectCollectionExtensions
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces

Namespace CustomerInfo
	<Serializable()> _
	Partial Public Class CustomerDuplicateMergeTables
		Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMergeTables

		#Region "Variables"

        ''' <summary>
        ''' Reset to 0 at the start of every ExecuteSP call, so each built statement starts at zero
        ''' indentation.
        ''' </summary>
        Private indentGlobal As Integer = 0
        Private Const indentSize As Integer = 2 '2 spaces per indent
        Private modColDS As DataSet
        Private mergeSeqDS As DataSet
        Private PKFKDS As DataSet
        Private isSwappingDone As Boolean = True
        Private mainDS As DataSet 'main dataset
        Private updateStatusView As DataView
        Private pkTableColsDS As DataSet
		#End Region

		''' <summary>
		''' Deserialization constructor for the Serializable class; passes the stored state to the
		''' base class.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

#Region "Event Handlers"

        ''' <summary>
        ''' A failed save skips the procedure, so no duplicate update runs against unsaved data.
        ''' </summary>
        Private Sub CustomerDUPLICATEMergeTables_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                ExecuteSP()
            End If
        End Sub

#End Region

#Region "Methods"
        ''' <summary>
        ''' Builds the merge statement from metadata and runs the duplicate customer update procedure.
        ''' </summary>
        Public Sub ExecuteSP()
            Dim iRequestSet As IRequestSet
            Dim iResultSet As IResultSet = Nothing

            Dim sqlstmStr As String

            Try
                ' Both datasets are loaded before CreateSQLStr is called.
                indentGlobal = 0
                mergeSeqDS = GetMergeSeqData()
                PKFKDS = GetPKFKData()

                sqlstmStr = CreateSQLStr()

                ' The procedure name is the request text, and the built SQL string is passed as
                ' its second argument.
                Dim r = New SimpleRequest("EXECUTE dbo.CUS595_UpdateDupCustomer_SP", sqlstmStr, Nothing)
                iRequestSet = New RequestSet
                iRequestSet.Add(r)
                iResultSet = SaveData(iRequestSet)

            Catch ex As Exception

                Throw ex

            End Try

        End Sub

#End Region


	End Class
End Namespace
