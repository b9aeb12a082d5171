' Read-only donor summary contract with name and address fields and gift statistics.
' NumberOfGifts, LargestGift, AvgGift and TotalToDate are Strings, so callers must parse them
' before doing arithmetic.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingDonorView classes implement.
  ''' </summary>
  Public Interface IFundRaisingDonorView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property SearchName() As String
    ReadOnly Property Address1() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property Zip() As String
    ReadOnly Property NumberOfGifts() As String
    ''' <summary>
    ''' FirstGift and LastGift are Date values and cannot be Nothing, so Nothing cannot mark a
    ''' missing gift date here.
    ''' </summary>
    ReadOnly Property FirstGift() As Date
    ReadOnly Property LastGift() As Date
    ReadOnly Property LargestGift() As String
    ReadOnly Property AvgGift() As String
    ReadOnly Property TotalToDate() As String
  End Interface
End Namespace
