' Declares one bindable communication option a customer is not subscribed to. It carries customer
' ids, option codes and names, a product id and allowed-channel flags, all read-only except
' SelectedForOptInFlag.
Namespace API.Core
<System.ComponentModel.ListBindable(True), _
   System.ComponentModel.Bindable(True)> _
Public Interface IUnSubscribedOptions

#Region " Public Read Only Properties "

    ReadOnly Property MasterCustomerId() As String

    ReadOnly Property SubCustomerId() As Integer

    ReadOnly Property OptionTypeCode() As String

    ReadOnly Property OptionShortName() As String

    ReadOnly Property OptionShortSubname() As String

    ''' <summary>
    ''' Decimal here, unlike ISpeedDonationEntryDetail.ProductId, which is Long.
    ''' </summary>
    ReadOnly Property ProductId() As Decimal

    ReadOnly Property OptionDescription() As String

    ReadOnly Property DefaultCommunicationMethodCode() As String

    ReadOnly Property PromotionFlag() As Boolean

    ReadOnly Property AllowEmailFlag() As Boolean

    ReadOnly Property AllowFaxFlag() As Boolean

    ReadOnly Property AllowMailFlag() As Boolean


    'Added Property for UnSubscribedOptions
    Property SelectedForOptInFlag() As Boolean



#End Region


#Region " Public Properties "

    ''' <summary>
    ''' Settable link to the owning IUnSubscribedOptionsList.
    ''' </summary>
    Property Container() As IUnSubscribedOptionsList

#End Region


End Interface
End Namespace
