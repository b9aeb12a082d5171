Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

''' <summary>
''' A Fund Raising Event Prize Award object
''' </summary>

    <Serializable()>
    <Description("Fund Raising Event Prize Award")>
    Public Class FundRaisingEventPrizeAward
        Inherits BusinessObject
        Implements IFundRaisingEventPrizeAward

#Region "Public Methods"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new instance of the object
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passing Nothing as the row gives an unloaded object, unlike the constructor that
            ' takes a DataRow.
            MyBase.new(Container, Nothing)
        End Sub


        ''' <summary>
        ''' Create a new instance of the object and load it with the given row
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
	MyBase.New(info, context)
            
        End Sub


        Public Overrides ReadOnly Property ContainerType() As Type
            Get

                ' Ties this item type to its collection class.
                Return GetType(FundRaisingEventPrizeAwards)

            End Get
        End Property

''' <summary>
''' Get or set the Fund Raising Event Prize Award Id
''' </summary>
Public Overridable Property FundRaisingEventPrizeAwardId() As Int64 Implements IFundRaisingEventPrizeAward.FundRaisingEventPrizeAwardId
    Get

        ' A Nothing from Getter converts to 0 here. The name must match the schema property Name
        ' exactly.
        Return CType(Me.Getter("FundRaisingEventPrizeAwardId"), Int64)

    End Get
    Set(ByVal Value As Int64)

        Me.Setter("FundRaisingEventPrizeAwardId", Value)

    End Set
End Property

''' <summary>
''' Get or set the Fund Raising Event Prize Id
''' </summary>
Public Overridable Property FundRaisingEventPrizeId() As Int64 Implements IFundRaisingEventPrizeAward.FundRaisingEventPrizeId
    Get

        Return CType(Me.Getter("FundRaisingEventPrizeId"), Int64)

    End Get
    Set(ByVal Value As Int64)

        Me.Setter("FundRaisingEventPrizeId", Value)

    End Set
End Property

''' <summary>
''' Get or set the Fund Raising Event Prize Option Id
''' </summary>
Public Overridable Property FundRaisingEventPrizeOptionId() As Int64 Implements IFundRaisingEventPrizeAward.FundRaisingEventPrizeOptionId
    Get

        Return CType(Me.Getter("FundRaisingEventPrizeOptionId"), Int64)

    End Get
    Set(ByVal Value As Int64)

        Me.Setter("FundRaisingEventPrizeOptionId", Value)

    End Set
End Property

''' <summary>
''' Get or set the Fund Raising Event Registrant Id
''' </summary>
Public Overridable Property FundRaisingEventRegistrantId() As Int64 Implements IFundRaisingEventPrizeAward.FundRaisingEventRegistrantId
    Get

        Return CType(Me.Getter("FundRaisingEventRegistrantId"), Int64)

    End Get
    Set(ByVal Value As Int64)

        Me.Setter("FundRaisingEventRegistrantId", Value)

    End Set
End Property

''' <summary>
''' Get the Added By
''' </summary>
Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventPrizeAward.AddedBy
    Get

        ' Audit and concurrency values have no setter on this class.
        Return CType(Me.Getter("AddedBy"), String)

    End Get

End Property

''' <summary>
''' Get the Added On
''' </summary>
Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventPrizeAward.AddedOn
    Get

        Return CType(Me.Getter("AddedOn"), Date)

    End Get

End Property

''' <summary>
''' Get the Changed By
''' </summary>
Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventPrizeAward.ChangedBy
    Get

        Return CType(Me.Getter("ChangedBy"), String)

    End Get

End Property

''' <summary>
''' Get the Changed On
''' </summary>
Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventPrizeAward.ChangedOn
    Get

        ' ChangedOn is not required. A Nothing from Getter converts to Date.MinValue rather than
        ' staying empty.
        Return CType(Me.Getter("ChangedOn"), Date)

    End Get

End Property

''' <summary>
''' Get the Concurrency Id
''' </summary>
Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IFundRaisingEventPrizeAward.ConcurrencyId
    Get

        Return CType(Me.Getter("ConcurrencyId"), Int64)

    End Get

End Property

#End Region
#Region " Shared Methods "

''' <summary>
''' Get the Property descriptors for all properties
''' </summary>
Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    ' The arrays start empty. ReDim sProps(8) then gives nine slots, indexes 0 through 8.
    Dim sProps(-1) As String
    Dim Attributes(-1) As Attribute
                ReDim sProps(8)
                ReDim Attributes(0)
                ' This order sets the order of the returned descriptors. Sort puts the named
                ' properties first in array order.
                sProps(0) = "FundRaisingEventPrizeAwardId"
                sProps(1) = "FundRaisingEventPrizeId"
                sProps(2) = "FundRaisingEventPrizeOptionId"
                sProps(3) = "FundRaisingEventRegistrantId"        
                sProps(4) = "AddedBy"
                sProps(5) = "AddedOn"
                sProps(6) = "ChangedBy"
                sProps(7) = "ChangedOn"
                sProps(8) = "ConcurrencyId"        
                ' Passed to GetProperties as the attribute filter, so only properties marked
                ' bindable are returned.
                Attributes(0) = New BindableAttribute(True)
    
    Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventPrizeAward)), Attributes).Sort(sProps)

End Function

#End Region

#Region " Private Methods "
#End Region

End Class
End Namespace
