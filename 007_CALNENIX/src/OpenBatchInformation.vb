''' <summary>
''' Carries the identity of an open batch plus optional point-of-sale location data, and caches the
''' highest credit card request answer id read from the database. The organisation, unit, batch id,
''' type code and date are fixed at construction, while the Pos values are set afterwards by
''' callers. MaxCreditCardReqAnswerId queries the database on its first read and keeps the value for
''' the object's lifetime.
''' </summary>
<Serializable()>
Public Class OpenBatchInformation

    Private _OrgId As String
    Private _OrgUnitId As String
    Private _BatchId As String
    Private _BatchTypeCode As String
    Private _BatchDate As DateTime

    ''' <summary>
    ''' Retrieves present	of POS environment as stored customer preference
    ''' </summary>
    Private _PosFlag As Boolean
    Private _PosCountryCode As String
    Private _PosPostalCode As String
    Private _PosState As String
    Private _PosWarehouseID As String
    Private _PosCounty As String
    Private _PosCity As String

    Private _MaxCreditCardReqAnswerId As Long 'Retrieve and save maximum in batch when you start processing a batch


    ''' <summary>
    ''' All five identifying values must be given here because their properties are read-only and
    ''' cannot be set later.
    ''' </summary>
    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal BatchId As String, ByVal BatchTypeCode As String, ByVal BatchDate As DateTime)

        'mandatory properties
        _BatchId = BatchId
        _BatchTypeCode = BatchTypeCode
        _BatchDate = BatchDate
        _OrgId = OrgId
        _OrgUnitId = OrgUnitId
    End Sub

    Public ReadOnly Property BatchId() As String
        Get
            Return _BatchId
        End Get
    End Property

    Public ReadOnly Property BatchTypeCode() As String
        Get
            Return _BatchTypeCode
        End Get
    End Property

    Public ReadOnly Property BatchDate() As DateTime
        Get
            Return _BatchDate
        End Get
    End Property

    Public ReadOnly Property OrgId() As String
        Get
            Return _OrgId
        End Get
    End Property

    Public ReadOnly Property OrgUnitId() As String
        Get
            Return _OrgUnitId
        End Get
    End Property

    ''' <summary>
    ''' The Pos values have no validation and stay False or Nothing until a caller sets them.
    ''' </summary>
    Public Property PosFlag() As Boolean
        Get
            Return _PosFlag
        End Get
        Set(ByVal value As Boolean)
            _PosFlag = value
        End Set
    End Property

    Public Property PosCountryCode() As String
        Get
            Return _PosCountryCode
        End Get
        Set(ByVal value As String)
            _PosCountryCode = value
        End Set
    End Property

    Public Property PosPostalCode() As String
        Get
            Return _PosPostalCode
        End Get
        Set(ByVal value As String)
            _PosPostalCode = value
        End Set
    End Property

    Public Property PosState() As String
        Get
            Return _PosState
        End Get
        Set(ByVal value As String)
            _PosState = value
        End Set
    End Property

    Public Property PosCounty() As String
        Get
            Return _PosCounty
        End Get
        Set(ByVal value As String)
            _PosCounty = value
        End Set
    End Property

    Public Property PosCity() As String
        Get
            Return _PosCity
        End Get
        Set(ByVal value As String)
            _PosCity = value
        End Set
    End Property

    Public Property PosWarehouseID() As String
        Get
            Return _PosWarehouseID
        End Get
        Set(ByVal Value As String)
            _PosWarehouseID = Value
        End Set
    End Property

    ''' <summary>
    ''' this property is internally managed and should NOT be ever set by any code outside of AMS
    ''' </summary>
    Public ReadOnly Property MaxCreditCardReqAnswerId() As Long
        Get

            ' Zero marks the value as not yet loaded; an empty table gives 1 rather than zero
            ' because isnull replaces a missing maximum.
            If _MaxCreditCardReqAnswerId = 0 Then
                'one time init from database. Integrity of ID in AMS.CCP_REQ_ANS must be same as global across entire AMS system
                Dim rs As Interfaces.IResultSet
                ' Goes through the application's global data access with a request named
                ' CCP_REQ_ANS_ID, and the result is unpacked into a DataSet before reading.
                rs = [Global].App.GetData(New DataAccess.SimpleRequest("CCP_REQ_ANS_ID", "SELECT isnull(max(CCP_REQ_ANS_ID), 1) as CCP_REQ_ANS_ID from CCP_REQ_ANS", Nothing))
                Dim ds As System.Data.DataSet = rs.Unpack()
                ' Only a result of exactly one table with exactly one row is taken; anything else
                ' leaves the field at zero, so this read returns 0 and the next read queries
                ' again.
                If (ds IsNot Nothing) AndAlso (ds.Tables.Count = 1) AndAlso (ds.Tables(0).Rows.Count = 1) Then
                    ' Converted with CLng; for example, a maximum of 42 in the table makes this
                    ' property return 42 from then on without further queries.
                    _MaxCreditCardReqAnswerId = CLng(ds.Tables(0).Rows(0)("CCP_REQ_ANS_ID"))
                End If
            End If

            Return _MaxCreditCardReqAnswerId
        End Get

    End Property

End Class
