' Extends the generated auction-item default view and passes every construction path
' (deserialization, empty, container, container with row, schema) unchanged to the base. Its only
' added behaviour is in BuildRow, which lets the base build the row before filling in the new id
' and the two map codes.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingDefaultAuctionItemDefaultView
    Inherits Generated.FundRaisingInfo.FundRaisingDefaultAuctionItemDefaultView

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' Every new row draws its id from the next number for FND_AUCTION_ITEM_DEFAULT_ID, and both
    ''' map codes start as "DEFAULT".
    ''' </summary>
    Protected Overrides Sub BuildRow()
        ' The base builds the row first, so the id and map codes assigned after it replace any
        ' values the base gives those fields.
        MyBase.BuildRow()

        Me.FundRaisingAuctionItemDefaultId = [Global].App.NextNumber("FND_AUCTION_ITEM_DEFAULT", "FND_AUCTION_ITEM_DEFAULT_ID")
        Me.MapCategoryCode.Code = "DEFAULT"
        Me.MapTypeCode.Code = "DEFAULT"
    End Sub
End Class

End Namespace
