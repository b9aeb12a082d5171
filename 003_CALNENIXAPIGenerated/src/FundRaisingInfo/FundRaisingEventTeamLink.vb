' Represents one link between a fund raising event detail and a team, plus the linked
' constituent's details. Most column values are read and written by string key through the base
' class Getter and Setter, and related objects (team, detail, forecasts, registrants, history,
' customer) come back from Getter cast to their interfaces. A second group of values lives in
' Friend fields that Getter and Setter never touch, so only code in the same assembly can fill
' them. Two operations are stubs that always throw. The shared PropertyDescriptors gives binding
' code the bindable properties in a fixed column order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below, which lets the base
  ''' class rebuild the object when it is deserialized.
  ''' </summary>
  <Serializable>
  <System.ComponentModel.Description("Fund Raising Event Team Link")>
  Public Class FundRaisingEventTeamLink
    Inherits BusinessObject
    Implements IFundRaisingEventTeamLink

    ''' <summary>
    ''' These Friend fields start with defaults: strings as String.Empty, numbers as zero and flags
    ''' as False. The matching read-only properties therefore return empty or zero, never Nothing,
    ''' until same-assembly code fills them. Their values never pass through Setter.
    ''' </summary>
    Friend _EventName As String = String.Empty
    ''' <summary>
    ''' CreditAmount is the only field-backed value with a public setter. Assigning it changes just
    ''' this field and does not call Setter.
    ''' </summary>
    Friend _CreditAmount As Decimal
    Friend _ActiveFlag As Boolean
    Friend _CurrentActuals As String = String.Empty
    Friend _PreviousActuals As String = String.Empty
    Friend _CurrentForecast As String = String.Empty
    Friend _NumberOfCaptains As Long
    Friend _NumberOfWalkers As Long
    Friend _NumberOfTeamLeads As Long
    Friend _IsTeamForecastByCompany As Boolean

    ''' <summary>
    ''' Builds an empty object through the base parameterless constructor, with no container, row or
    ''' schema.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to the container but starts without loaded
    ''' row data.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' The DataRow supplies the initial column values that Getter later reads by key.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the base class restores its state from info.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names FundRaisingEventTeamLinks as the collection type that holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(FundRaisingEventTeamLinks)
      End Get
    End Property

    ''' <summary>
    ''' Each key passed to Getter and Setter is the same string as the property name, and
    ''' PropertyDescriptors uses the same strings. A renamed property must keep all three in step.
    ''' If Getter returns Nothing, CLng yields 0.
    ''' </summary>
    Public Overridable Property FundRaisingEventDetailId As Long Implements IFundRaisingEventTeamLink.FundRaisingEventDetailId
      Get
        Return CLng(Getter("FundRaisingEventDetailId"))
      End Get
      Set(Value As Long)
        Setter("FundRaisingEventDetailId", Value)
      End Set
    End Property

    Public Overridable Property FundRaisingEventTeamId As Long Implements IFundRaisingEventTeamLink.FundRaisingEventTeamId
      Get
        Return CLng(Getter("FundRaisingEventTeamId"))
      End Get
      Set(Value As Long)
        Setter("FundRaisingEventTeamId", Value)
      End Set
    End Property

    Public Overridable Property TeamName As String Implements IFundRaisingEventTeamLink.TeamName
      Get
        ' CStr passes Nothing through unchanged, so callers can get Nothing rather than an empty
        ' string.
        Return CStr(Getter("TeamName"))
      End Get
      Set(Value As String)
        Setter("TeamName", Value)
      End Set
    End Property

    Public Overridable Property TeamGoalAmount As Decimal Implements IFundRaisingEventTeamLink.TeamGoalAmount
      Get
        ' CDec turns a Nothing result into 0, so a missing goal and a zero goal look the same
        ' here.
        Return CDec(Getter("TeamGoalAmount"))
      End Get
      Set(Value As Decimal)
        Setter("TeamGoalAmount", Value)
      End Set
    End Property

    Public Overridable Property TeamMessage As String Implements IFundRaisingEventTeamLink.TeamMessage
      Get
        Return CStr(Getter("TeamMessage"))
      End Get
      Set(Value As String)
        Setter("TeamMessage", Value)
      End Set
    End Property

    ''' <summary>
    ''' Read-only with no Setter key, so EventName holds only what same-assembly code wrote into
    ''' _EventName. Otherwise it stays String.Empty.
    ''' </summary>
    Public Overridable ReadOnly Property EventName As String Implements IFundRaisingEventTeamLink.EventName
      Get
        Return _EventName
      End Get
    End Property

    Public Overridable Property CreditAmount As Decimal Implements IFundRaisingEventTeamLink.CreditAmount
      Get
        Return _CreditAmount
      End Get
      Set(value As Decimal)
        _CreditAmount = value
      End Set
    End Property

    ''' <summary>
    ''' The audit values have no setters on this class. They change only in whatever Getter reads.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventTeamLink.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingEventTeamLink.AddedOn
      Get
        ' CDate of Nothing gives the default Date value, midnight on 1 January of year 1, rather
        ' than throwing.
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventTeamLink.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IFundRaisingEventTeamLink.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    ''' <summary>
    ''' Exposed read-only so callers cannot assign it. The value comes only from Getter.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingEventTeamLink.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' Related objects are returned exactly as Getter supplies them after an interface cast. A
    ''' Nothing result stays Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property EventTeamInfo As IFundRaisingEventTeam Implements IFundRaisingEventTeamLink.EventTeamInfo
      Get
        Return CType(Getter("EventTeamInfo"), IFundRaisingEventTeam)
      End Get
    End Property

    Public Overridable ReadOnly Property EventDetailInfo As IFundRaisingEventDetail Implements IFundRaisingEventTeamLink.EventDetailInfo
      Get
        Return CType(Getter("EventDetailInfo"), IFundRaisingEventDetail)
      End Get
    End Property

    ''' <summary>
    ''' ActiveFlag is read from the Friend field, not from Getter, so it stays False unless
    ''' same-assembly code sets _ActiveFlag.
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag As Boolean Implements IFundRaisingEventTeamLink.ActiveFlag
      Get
        Return _ActiveFlag
      End Get
    End Property

    Public Overridable ReadOnly Property EventTeamForecast As IFundRaisingEventForecasts Implements IFundRaisingEventTeamLink.EventTeamForecast
      Get
        Return CType(Getter("EventTeamForecast"), IFundRaisingEventForecasts)
      End Get
    End Property

    Public Overridable ReadOnly Property TeamWalkRegistrants As IFundRaisingEventRegistrants Implements IFundRaisingEventTeamLink.TeamWalkRegistrants
      Get
        Return CType(Getter("TeamWalkRegistrants"), IFundRaisingEventRegistrants)
      End Get
    End Property

    ''' <summary>
    ''' CurrentActuals, PreviousActuals and CurrentForecast are strings, not numbers, and come only
    ''' from their Friend fields.
    ''' </summary>
    Public Overridable ReadOnly Property CurrentActuals As String Implements IFundRaisingEventTeamLink.CurrentActuals
      Get
        Return _CurrentActuals
      End Get
    End Property

    Public Overridable ReadOnly Property PreviousActuals As String Implements IFundRaisingEventTeamLink.PreviousActuals
      Get
        Return _PreviousActuals
      End Get
    End Property

    Public Overridable ReadOnly Property CurrentForecast As String Implements IFundRaisingEventTeamLink.CurrentForecast
      Get
        Return _CurrentForecast
      End Get
    End Property

    ''' <summary>
    ''' The three counts are Long fields that no public member sets, so each reads 0 until filled
    ''' from inside the assembly.
    ''' </summary>
    Public Overridable ReadOnly Property NumberOfCaptains As Long Implements IFundRaisingEventTeamLink.NumberOfCaptains
      Get
        Return _NumberOfCaptains
      End Get
    End Property

    Public Overridable ReadOnly Property NumberOfWalkers As Long Implements IFundRaisingEventTeamLink.NumberOfWalkers
      Get
        Return _NumberOfWalkers
      End Get
    End Property

    Public Overridable ReadOnly Property NumberOfTeamLeads As Long Implements IFundRaisingEventTeamLink.NumberOfTeamLeads
      Get
        Return _NumberOfTeamLeads
      End Get
    End Property

    Public Overridable ReadOnly Property EventTeamCaptains As IFundRaisingEventRegistrants Implements IFundRaisingEventTeamLink.EventTeamCaptains
      Get
        Return CType(Getter("EventTeamCaptains"), IFundRaisingEventRegistrants)
      End Get
    End Property

    Public Overridable ReadOnly Property EventTeamLeads As IFundRaisingEventRegistrants Implements IFundRaisingEventTeamLink.EventTeamLeads
      Get
        Return CType(Getter("EventTeamLeads"), IFundRaisingEventRegistrants)
      End Get
    End Property

    Public Overridable Property LinkedTeamStatusCode As ICode Implements IFundRaisingEventTeamLink.LinkedTeamStatusCode
      Get
        Return CType(Getter("LinkedTeamStatusCode"), ICode)
      End Get
      Set(Value As ICode)
        Setter("LinkedTeamStatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours this property is not Overridable. The getter asks Getter for the same
    ''' key with an extra True argument, and the string form of the code comes back. The setter
    ''' looks up Value in the List of the current code object, converts the match with ToCodeObject,
    ''' and assigns it through LinkedTeamStatusCode so Setter records it. It therefore needs
    ''' LinkedTeamStatusCode to be non-Nothing before assignment, or the List call throws
    ''' NullReferenceException.
    ''' </summary>
    Public Property LinkedTeamStatusCodeString As String Implements IFundRaisingEventTeamLink.LinkedTeamStatusCodeString
      Get
        Return CStr(Getter("LinkedTeamStatusCode", True))
      End Get
      Set(Value As String)
        Me.LinkedTeamStatusCode = LinkedTeamStatusCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property TeamLinkHistory As IFundRaisingEventTeamLinkHistoryViewList Implements IFundRaisingEventTeamLink.TeamLinkHistory
      Get
        Return CType(Getter("TeamLinkHistory"), IFundRaisingEventTeamLinkHistoryViewList)
      End Get
    End Property

    ''' <summary>
    ''' Comes from _IsTeamForecastByCompany, not Getter, and defaults to False.
    ''' </summary>
    Public Overridable ReadOnly Property IsTeamForecastByCompany As Boolean Implements IFundRaisingEventTeamLink.IsTeamForecastByCompany
      Get
        Return _IsTeamForecastByCompany
      End Get
    End Property

    Public Overridable Property TeamCommitmentFlag As Boolean Implements IFundRaisingEventTeamLink.TeamCommitmentFlag
      Get
        ' CBool of a Nothing result gives False, so an unset flag reads as not committed.
        Return CBool(Getter("TeamCommitmentFlag"))
      End Get
      Set(value As Boolean)
        Setter("TeamCommitmentFlag", value)
      End Set
    End Property

    ''' <summary>
    ''' TransferFlag and the two transfer target ids are independent keys. Nothing here checks that
    ''' the ids are set when the flag is True.
    ''' </summary>
    Public Overridable Property TransferFlag As Boolean Implements IFundRaisingEventTeamLink.TransferFlag
      Get
        Return CBool(Getter("TransferFlag"))
      End Get
      Set(value As Boolean)
        Setter("TransferFlag", value)
      End Set
    End Property

    Public Overridable Property TransferToEventDetailId As Long Implements IFundRaisingEventTeamLink.TransferToEventDetailId
      Get
        Return CLng(Getter("TransferToEventDetailId"))
      End Get
      Set(value As Long)
        Setter("TransferToEventDetailId", value)
      End Set
    End Property

    ''' <summary>
    ''' The key keeps the lowercase "to" spelling, and PropertyDescriptors lists the name with that
    ''' same spelling.
    ''' </summary>
    Public Overridable Property TransfertoEventTeamId As Long Implements IFundRaisingEventTeamLink.TransfertoEventTeamId
      Get
        Return CLng(Getter("TransfertoEventTeamId"))
      End Get
      Set(value As Long)
        Setter("TransfertoEventTeamId", value)
      End Set
    End Property

    Public Overridable Property ConstituentMasterCustomerId As String Implements IFundRaisingEventTeamLink.ConstituentMasterCustomerId
      Get
        Return CStr(Getter("ConstituentMasterCustomerId"))
      End Get
      Set(value As String)
        Setter("ConstituentMasterCustomerId", value)
      End Set
    End Property

    ''' <summary>
    ''' Stored through Setter as an Integer, while the donor sub id parameter of CreateReceipt is a
    ''' Long. CInt throws OverflowException if the stored value is beyond the Integer range.
    ''' </summary>
    Public Overridable Property ConstituentSubCustomerId As Integer Implements IFundRaisingEventTeamLink.ConstituentSubCustomerId
      Get
        Return CInt(Getter("ConstituentSubCustomerId"))
      End Get
      Set(value As Integer)
        Setter("ConstituentSubCustomerId", value)
      End Set
    End Property

    Public Overridable Property LinkedConstituentName As String Implements IFundRaisingEventTeamLink.LinkedConstituentName
      Get
        Return CStr(Getter("LinkedConstituentName"))
      End Get
      Set(value As String)
        Setter("LinkedConstituentName", value)
      End Set
    End Property

    ''' <summary>
    ''' Returns the customer collection interface for the linked constituent, as supplied by Getter.
    ''' </summary>
    Public Overridable ReadOnly Property LinkedConstituentInfo As ICustomers Implements IFundRaisingEventTeamLink.LinkedConstituentInfo
      Get
        Return CType(Getter("LinkedConstituentInfo"), ICustomers)
      End Get
    End Property

    Public Overridable ReadOnly Property LinkedConstituentForecasts As IFundRaisingEventForecasts Implements IFundRaisingEventTeamLink.LinkedConstituentForecasts
      Get
        Return CType(Getter("LinkedConstituentForecasts"), IFundRaisingEventForecasts)
      End Get
    End Property

    Public Overridable ReadOnly Property TransactionDetail As IFundRaisingWalkerTransactionsView Implements IFundRaisingEventTeamLink.TransactionDetail
      Get
        Return CType(Getter("TransactionDetail"), IFundRaisingWalkerTransactionsView)
      End Get
    End Property

    ''' <summary>
    ''' Always throws NotImplementedException. Since it is Overridable, a derived class has to
    ''' override it before any call can return a Boolean.
    ''' </summary>
    Public Overridable Function CreateReceipt(strDonorMasterCustomerId As String, lngDonorSubCustomerid As Long, StrRevenueType As String, strReceiptTypeCode As String, strPaymentType As String, strDonorParty As String, intNumberofChecks As Integer, dblTransactionAmount As Decimal, bolNationalRevenue As Boolean, bolDepositatNational As Boolean, strCCReference As String, strCCName As String, dtCCExpirationDate As Date, strCvv2Number As String, StrCCIssuerNumber As Integer, StrCCStartDate As Date, strReceiptNote As String, strOrderNote As String, dblPledgeAmount As Decimal, boolCreatePaymentSchedule As Boolean, boolNoDonorInfo As Boolean) As Boolean Implements IFundRaisingEventTeamLink.CreateReceipt
      Throw New NotImplementedException(" CreateReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Always throws NotImplementedException. As with CreateReceipt, only an override can produce a
    ''' result.
    ''' </summary>
    Public Overridable Function CreateCompanyForecastingRecord() As Boolean Implements IFundRaisingEventTeamLink.CreateCompanyForecastingRecord
      Throw New NotImplementedException(" CreateCompanyForecastingRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#Region " PropertyDescriptors "
    ''' <summary>
    ''' Resolves the API type registered for IFundRaisingEventTeamLink, which can be a derived type,
    ''' and reads its properties marked Bindable(True) through the type cache.
    ''' PropertyDescriptorCollection.Sort puts the eighteen listed names first in this order, and
    ''' any other bindable property follows in the default alphabetical order. Listed names that the
    ''' type does not expose as bindable are simply absent. Shared and Overloads, so it hides rather
    ''' than overrides any base version.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventTeamLink)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {
                                            "FundRaisingEventDetailId",
                                            "FundRaisingEventTeamId",
                                            "TeamName",
                                            "TeamGoalAmount",
                                            "TeamMessage",
                                            "AddedBy",
                                            "AddedOn",
                                            "ChangedBy",
                                            "ChangedOn",
                                            "ConcurrencyId",
                                            "LinkedTeamStatusCode",
                                            "TeamCommitmentFlag",
                                            "TransferFlag",
                                            "TransferToEventDetailId",
                                            "TransfertoEventTeamId",
                                            "ConstituentMasterCustomerId",
                                            "ConstituentSubCustomerId",
                                            "LinkedConstituentName"
                                            })
    End Function
#End Region

  End Class

End Namespace
