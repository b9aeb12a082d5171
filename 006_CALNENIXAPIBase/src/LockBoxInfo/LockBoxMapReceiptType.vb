' Extends the generated lockbox receipt-type mapping by storing the bank receipt type in upper
' case and checking each receipt type code before it is stored. The ReceiptTypeCodeList getter
' queries FAR_RECEIPT_TYPE for active codes in the current organization and org unit, and the
' ReceiptTypeCode setter checks the incoming code against that list. A rejected code leaves the
' earlier value in place.
Imports System.Runtime.Serialization

Namespace LockBoxInfo

<Serializable()>
Public Class LockBoxMapReceiptType
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxMapReceiptType

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "Interface Properties"
    ''' <summary>
    ''' Property for BankReceiptType
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Property BankReceiptType() As String
        Get
            Return MyBase.BankReceiptType
        End Get
        Set(ByVal value As String)
            ' Upper-cases the value before it is stored, so "abc" is stored as "ABC".
            MyBase.BankReceiptType = value.ToUpper
        End Set
    End Property
    ''' <summary>
    ''' Get set ReceiptTypeCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ReceiptTypeCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            ' Assert error if invalid/inactive receiptdefine code is set.
            If value.Code Is Nothing OrElse (value.Code IsNot Nothing AndAlso (String.IsNullOrEmpty(value.Code) OrElse Not ReceiptTypeCodeList.Contains(value.Code))) Then
                ' A missing, empty or unlisted code passes True to
                ' InvalidOptionsInReceiptTypeCode.Assert and exits without storing, so the
                ' property keeps its previous code.
                InvalidOptionsInReceiptTypeCode.Assert(True, Me, "")
                Exit Property
            Else
                ' A valid code passes False, which lets a later valid value reset an earlier
                ' rejection.
                InvalidOptionsInReceiptTypeCode.Assert(False, Me, "")  ' If Receipt type code is valid, then reset the assert
            End If
            ' This is reached only after the code has passed the list check.
            MyBase.ReceiptTypeCode = value
        End Set
    End Property

    Public Overrides ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
        Get
            ' The list is rebuilt on every read, so each ReceiptTypeCode assignment runs a new
            ' query.
            _ReceiptTypeCodeList = New CALNENIX.API.Core.CodeList

            Dim objSelectRequest As CALNENIX.SQLObjects.ISelectRequest = New CALNENIX.SQLObjects.SelectRequest("oSelectRequest")
            ' Add tables + columns to get
            objSelectRequest.Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
            ' The first column is the code and the second is the description; the loop below reads
            ' them by position 0 and 1.
            objSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("RECEIPT_TYPE_CODE", "Code")
            objSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR", "Description")
            ' Rows are sorted by description first, then by code when two descriptions are equal.
            objSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DESCR", True)
            objSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "RECEIPT_TYPE_CODE", True)
            ' Add parameters
            objSelectRequest.Distinct = True
            ' The organization and org unit come from the current BusinessContext, so the codes
            ' offered depend on the caller's context.
            objSelectRequest.Parameters.Add(New CALNENIX.SQLObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId))
            objSelectRequest.Parameters.Add(New CALNENIX.SQLObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId))
            ' Only rows with ACTIVE_FLAG equal to "Y" are returned, so inactive receipt types fail
            ' the setter's Contains check.
            objSelectRequest.Parameters.Add(New CALNENIX.SQLObjects.ParameterItem("FAR_RECEIPT_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", System.Data.ParameterDirection.Input, CALNENIX.SQLObjects.QueryOperatorType.Equal))

            ' A failed query or no rows leaves the list empty, and then every code is rejected.
            Dim objResult As CALNENIX.SQLObjects.IQueryResult = App.Execute(objSelectRequest)
            ' Add the values obtained into the code list
            If objResult.Success AndAlso objResult.DataSet.Tables(0).Rows.Count > 0 Then
                ' When the first row's code is empty, no rows are added at all, including later
                ' rows.
                If Not objResult.DataSet.Tables(0).Rows(0).Item(0).ToString.Length = 0 Then
                    For intRecordsLoop As Integer = 0 To objResult.DataSet.Tables(0).Rows.Count - 1
                        With objResult.DataSet.Tables(0).Rows(intRecordsLoop)
                            _ReceiptTypeCodeList.Add(.Item(0).ToString(), .Item(1).ToString())
                        End With
                    Next
                End If
            End If
            ' The list is also stored in the private field, but the next read replaces it.
            Return _ReceiptTypeCodeList
        End Get
    End Property
#End Region

#Region "Overides"
    ''' <summary>
    ''' Default validation
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Validate()
        MyBase.Validate()
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Private collections
    ''' </summary>
    ''' <remarks></remarks>
    Private _ReceiptTypeCodeList As CALNENIX.API.Core.ICodeList
#End Region

End Class
End Namespace
