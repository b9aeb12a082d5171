' A bindable business object for one link between a fundraising event and a team, created empty,
' inside a container collection, over a DataRow, from a schema, or by deserialization. Most
' properties read and write values by name through the base class's Getter and Setter, so every
' key string must match a name the base object knows. The nine forecast amounts instead live in
' fields of this class and never pass through Getter or Setter. The shared PropertyDescriptors
' function gives data-binding code the bindable properties in a fixed order.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo


Namespace FundRaisingInfo

<Serializable(), Description("Fund Raising Event Team Link View")> Public Class FundRaisingEventTeamLinkView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IFundRaisingEventTeamLinkView

    ''' <summary>
    ''' Forecast values are held only in these Friend fields, so other code in the same assembly can
    ''' assign them directly, skipping the property setters.
    ''' </summary>
    Friend _ForecastCorporateOtherAmount As Decimal
    Friend _ForecastMatchingGiftAmount As Decimal
    Friend _ForecastNoOfRegistrant As Long
    Friend _ForecastRegistrantAmount As Decimal
    Friend _ForecastRegistrantAverageAmount As Decimal
    Friend _ForecastSneakerSalesAmount As Decimal
    Friend _ForecastSponsorshipAmount As Decimal
    Friend _ForecastTotalRevenueAmount As Decimal
    Friend _ForecastWalkerMoney As Decimal

#Region " Constructors "

    ''' <summary>
    ''' Builds an instance with no container, row or schema, leaving all base state at its defaults.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to the container before it has any row
    ''' data.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing row owned by the given container; Getter and Setter calls then work
    ''' against this object's base state.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for this Serializable type; it defers all restoring of state to
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Names the list type that holds objects of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(FundRaisingEventTeamLinkViewList)
        End Get
    End Property

    ''' <summary>
    ''' CType from Object to Long turns a Nothing value into 0, but a value that cannot convert,
    ''' such as DBNull, throws InvalidCastException; the other numeric getters below behave the same
    ''' way.
    ''' </summary>
    Public Overridable ReadOnly Property EventId() As Long Implements IFundRaisingEventTeamLinkView.EventId
        Get
            Return CType(Getter("EventId"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property TeamId() As Long Implements IFundRaisingEventTeamLinkView.TeamId
        Get
            Return CType(Getter("TeamId"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property GoalAmount() As Decimal Implements IFundRaisingEventTeamLinkView.GoalAmount
        Get
            Return CType(Getter("GoalAmount"), Decimal)
        End Get
    End Property

    ''' <summary>
    ''' A String CType leaves Nothing as Nothing, so callers must allow for a missing message.
    ''' </summary>
    Public Overridable ReadOnly Property TeamMessage() As String Implements IFundRaisingEventTeamLinkView.TeamMessage
        Get
            Return CType(Getter("TeamMessage"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property TeamName() As String Implements IFundRaisingEventTeamLinkView.TeamName
        Get
            Return CType(Getter("TeamName"), String)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the identifiers above it, this one is writable; the setter stores under the same key
    ''' the getter reads.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements IFundRaisingEventTeamLinkView.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingEventTeamLinkView.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds a code object rather than raw text; TeamTypeCodeString below gives the text form.
    ''' </summary>
    Public Overridable Property TeamTypeCode As CALNENIX.API.Core.ICode Implements IFundRaisingEventTeamLinkView.TeamTypeCode
        Get
            Return CType(Getter("TeamTypeCode"), ICode)
        End Get
        Set
            Setter("TeamTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Not part of the interface, so only code holding this concrete class can use it; passing True
    ''' to Getter asks for the string form of the same TeamTypeCode key.
    ''' </summary>
    Public Property TeamTypeCodeString As String
        Get
            Return CType(Getter("TeamTypeCode", True), String)
        End Get
        Set
            ' Looks up Value in the list of the current code object and stores the matching code
            ' object. TeamTypeCode must already be non-Nothing, or reading its List throws
            ' NullReferenceException.
            Me.TeamTypeCode = Me.TeamTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' These transfer targets are Integer, while EventId and TeamId are Long.
    ''' </summary>
    Public Overridable Property TransferToDetailId() As Integer Implements IFundRaisingEventTeamLinkView.TransferToDetailId
        Get
            Return CType(Getter("TransferToDetailId"), Integer)
        End Get
        Set
            Setter("TransferToDetailId", Value)
        End Set
    End Property

    Public Overridable Property TransferToTeamId() As Integer Implements IFundRaisingEventTeamLinkView.TransferToTeamId
        Get
            Return CType(Getter("TransferToTeamId"), Integer)
        End Get
        Set
            Setter("TransferToTeamId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Read-only here, so this value can only come from the base object's data and never from a
    ''' caller.
    ''' </summary>
    Public Overridable ReadOnly Property ImportStatus() As String Implements IFundRaisingEventTeamLinkView.ImportStatus
        Get
            Return CType(Getter("ImportStatus"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChapterId() As String Implements IFundRaisingEventTeamLinkView.ChapterId
        Get
            Return CType(Getter("ChapterId"), String)
        End Get
    End Property

    ''' <summary>
    ''' The chapter and the linked company are each named by a string id paired with an Integer
    ''' sub-id.
    ''' </summary>
    Public Overridable ReadOnly Property ChapterSubId() As Integer Implements IFundRaisingEventTeamLinkView.ChapterSubId
        Get
            Return CType(Getter("ChapterSubId"), Integer)
        End Get
    End Property

    Public Overridable ReadOnly Property LinkedCompanyId() As String Implements IFundRaisingEventTeamLinkView.LinkedCompanyId
        Get
            Return CType(Getter("LinkedCompanyId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property LinkedCompanySubId() As Integer Implements IFundRaisingEventTeamLinkView.LinkedCompanySubId
        Get
            Return CType(Getter("LinkedCompanySubId"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever forecasts object the base Getter supplies under this key; this class only
    ''' casts it and never assigns it.
    ''' </summary>
    Public Overridable ReadOnly Property EventTeamForecast As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts Implements IFundRaisingEventTeamLinkView.EventTeamForecast
        Get
            Return CType(Getter("EventTeamForecast"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
        End Get
    End Property

    ''' <summary>
    ''' Returns the team captains as a registrants collection read through Getter; callers cannot
    ''' replace it through this property.
    ''' </summary>
    Public Overridable ReadOnly Property EventTeamCaptains As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants Implements IFundRaisingEventTeamLinkView.EventTeamCaptains
        Get
            Return CType(Getter("EventTeamCaptains"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
        End Get
    End Property

    ''' <summary>
    ''' Each forecast property from here on simply reads or writes its Friend field, with no Setter
    ''' call and no checks, so negative or zero amounts are accepted.
    ''' </summary>
    Public Overridable Property ForecastCorporateOtherAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastCorporateOtherAmount
        Get
            Return _ForecastCorporateOtherAmount
        End Get
        Set
            _ForecastCorporateOtherAmount = Value
        End Set
    End Property

    Public Overridable Property ForecastMatchingGiftAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastMatchingGiftAmount
        Get
            Return _ForecastMatchingGiftAmount
        End Get
        Set
            _ForecastMatchingGiftAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Registrant count is Long while the other forecasts are Decimal amounts.
    ''' </summary>
    Public Overridable Property ForecastNoOfRegistrant As Long Implements IFundRaisingEventTeamLinkView.ForecastNoOfRegistrant
        Get
            Return _ForecastNoOfRegistrant
        End Get
        Set
            _ForecastNoOfRegistrant = Value
        End Set
    End Property

    Public Overridable Property ForecastRegistrantAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastRegistrantAmount
        Get
            Return _ForecastRegistrantAmount
        End Get
        Set
            _ForecastRegistrantAmount = Value
        End Set
    End Property

    Public Overridable Property ForecastRegistrantAverageAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastRegistrantAverageAmount
        Get
            Return _ForecastRegistrantAverageAmount
        End Get
        Set
            _ForecastRegistrantAverageAmount = Value
        End Set
    End Property

    Public Overridable Property ForecastSneakerSalesAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastSneakerSalesAmount
        Get
            Return _ForecastSneakerSalesAmount
        End Get
        Set
            _ForecastSneakerSalesAmount = Value
        End Set
    End Property

    Public Overridable Property ForecastSponsorshipAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastSponsorshipAmount
        Get
            Return _ForecastSponsorshipAmount
        End Get
        Set
            _ForecastSponsorshipAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own rather than computed, so changing the component forecasts does not change
    ''' this total.
    ''' </summary>
    Public Overridable Property ForecastTotalRevenueAmount As Decimal Implements IFundRaisingEventTeamLinkView.ForecastTotalRevenueAmount
        Get
            Return _ForecastTotalRevenueAmount
        End Get
        Set
            _ForecastTotalRevenueAmount = Value
        End Set
    End Property

    Public Overridable Property ForecastWalkerMoney As Decimal Implements IFundRaisingEventTeamLinkView.ForecastWalkerMoney
        Get
            Return _ForecastWalkerMoney
        End Get
        Set
            _ForecastWalkerMoney = Value
        End Set
    End Property

    Public Overridable Property TeamStatusCode As CALNENIX.API.Core.ICode Implements IFundRaisingEventTeamLinkView.TeamStatusCode
        Get
            Return CType(Getter("TeamStatusCode"), ICode)
        End Get
        Set
            Setter("TeamStatusCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as TeamTypeCodeString: Getter with True returns the text form, and the setter
    ''' needs a non-Nothing TeamStatusCode so it can search its List.
    ''' </summary>
    Public Property TeamStatusCodeString As String
        Get
            Return CType(Getter("TeamStatusCode", True), String)
        End Get
        Set
            Me.TeamStatusCode = Me.TeamStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Company-level forecasts, read through Getter under their own key, apart from
    ''' EventTeamForecast.
    ''' </summary>
    Public Overridable ReadOnly Property EventCompanyForecast As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts Implements IFundRaisingEventTeamLinkView.EventCompanyForecast
        Get
            Return CType(Getter("EventCompanyForecast"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
        End Get
    End Property

    Public Overridable ReadOnly Property LinkedCompanyInfo As CALNENIX.API.CustomerInfo.ICustomer Implements IFundRaisingEventTeamLinkView.LinkedCompanyInfo
        Get
            Return CType(Getter("LinkedCompanyInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' The name is writable here even though LinkedCompanyId and LinkedCompanySubId are read-only.
    ''' </summary>
    Public Overridable Property LinkedCompanyName() As String Implements IFundRaisingEventTeamLinkView.LinkedCompanyName
        Get
            Return CType(Getter("LinkedCompanyName"), String)
        End Get
        Set(Value As String)
            Setter("LinkedCompanyName", Value)
        End Set
    End Property


#End Region

#Region " Methods "

    ''' <summary>
    ''' Always throws NotImplementedException; because the method is Overridable, a subclass must
    ''' supply the actual behaviour before callers can use it.
    ''' </summary>
    Public Overridable Function AddSelectedTeamtoWalk(ByVal CopyFromEventDetailID As Long, ByVal CopytoEventDetailID As Long, ByVal TeamIds As String) As Boolean Implements IFundRaisingEventTeamLinkView.AddSelectedTeamtoWalk
        Throw New NotImplementedException(" AddSelectedTeamtoWalk is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region " Shared Property Descriptors "

    ''' <summary>
    ''' Gives data-binding code a descriptor collection for this view in a fixed display order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim p As PropertyDescriptorCollection
        Dim a(0) As Attribute
        ' Seventeen names at indexes 0 to 16; adding a bindable property to the ordering means
        ' enlarging this array as well as assigning the new slot.
        Dim s(16) As String

        s(0) = "EventId"
        s(1) = "TeamId"
        s(2) = "GoalAmount"
        s(3) = "TeamMessage"
        s(4) = "TeamName"
        s(5) = "OrganizationId"
        s(6) = "OrganizationUnitId"
        s(7) = "TeamTypeCode"
        s(8) = "TransferToDetailId"
        s(9) = "TransferToTeamId"
        s(10) = "ImportStatus"
        s(11) = "ChapterId"
        s(12) = "ChapterSubId"
        s(13) = "LinkedCompanyId"
        s(14) = "LinkedCompanySubId"
        s(15) = "TeamStatusCode"
        s(16) = "LinkedCompanyName"

        ' The filter keeps only properties marked Bindable(True).
        a(0) = New BindableAttribute(True)

        ' Descriptors come from the type App maps to the interface, which need not be this class,
        ' and repeat lookups go through App.TypeCache.
        p = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventTeamLinkView)), a)
        ' Sort returns a new collection: properties named in s come first in that order, so
        ' TeamStatusCode lands sixteenth even though it is declared after the forecasts, and any
        ' remaining properties follow in the collection's default alphabetical order.
        Return p.Sort(s)
    End Function

#End Region

End Class

End Namespace
