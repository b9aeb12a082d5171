' Extends the generated order-line digital delivery record with derived, read-only values. It
' looks up the purchased download allowance and the file name in the DCDFileDetails entry that
' matches this record's FileId. It also formats the download and status dates as short-date
' strings that stay blank when a date is unset. Each lookup searches DCDFileDetails again on every
' read, so nothing is cached between calls.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.API.DownloadCenter

Namespace OrderInfo
    <Serializable()> _
      Public Class OrderDetailECDInfo
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetailECDInfo

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub 'New
        Public Sub New()
            MyBase.New()
        End Sub 'New
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub 'New
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub 'New
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Returns the order line's total download allowance, which is the order quantity times the
        ''' setup's DownloadsAllowed; for example, a quantity of 3 with 5 allowed gives 15. It stays
        ''' 0 when no DCDFileDetails entry matches FileId or when the setup's LimitedDownloadsFlag
        ''' is off, so 0 covers both a missing setup and unlimited downloads.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfDownloadsPurchased As Long
            Get
                Dim DigitalContentDeliverySetupObj As IBusinessObject = Nothing
                Dim digitalContentDeliverySetup As IDigitalContentDeliverySetup = Nothing
                Dim NumDownloadsPurchased As Long = 0
                DigitalContentDeliverySetupObj = DCDFileDetails.FindObject("FileId", Me.FileId)
                If Not DigitalContentDeliverySetupObj Is Nothing Then
                    digitalContentDeliverySetup = CType(DigitalContentDeliverySetupObj, IDigitalContentDeliverySetup)
                    If digitalContentDeliverySetup.LimitedDownloadsFlag Then
                        NumDownloadsPurchased = Me.OrderDetail.OrderQuantity * digitalContentDeliverySetup.DownloadsAllowed
                    End If
                End If
                Return NumDownloadsPurchased
            End Get
        End Property

        Public Overrides ReadOnly Property FileName() As String
            Get
                Dim digitalContentDeliverySetupObj As IDigitalContentDeliverySetup
                ' Uses the same FileId lookup as NumberOfDownloadsPurchased; a missing setup
                ' yields an empty name rather than Nothing.
                digitalContentDeliverySetupObj = DCDFileDetails.FindObject("FileId", Me.FileId)
                If Not digitalContentDeliverySetupObj Is Nothing Then
                    Return digitalContentDeliverySetupObj.FileName
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property DownloadUntilDateString() As String
            Get
                ' DateTime.MinValue marks an unset date, so it renders as an empty string instead
                ' of a year-one date; StatusDateString follows the same rule.
                If Me.DownloadUntilDate = DateTime.MinValue Then
                    Return String.Empty
                Else
                    Return Me.DownloadUntilDate.ToShortDateString
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property StatusDateString() As String
            Get
                If Me.StatusDate = DateTime.MinValue Then
                    Return String.Empty
                Else
                    Return Me.StatusDate.ToShortDateString
                End If
            End Get
        End Property

    End Class
End Namespace
