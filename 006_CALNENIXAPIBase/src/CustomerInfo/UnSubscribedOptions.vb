Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo

    ''' <summary>
    ''' Holds one opt-in option for one customer. The constructor sets every option value and
    ''' nothing changes them afterwards; only SelectedForOptInFlag and Container can change after
    ''' construction.
    ''' </summary>
    <Serializable(),
     ListBindable(True),
     BindableAttribute(True),
     ToolboxItemAttribute(False)>
    Public Class UnSubscribedOptions
        Implements IUnSubscribedOptions, INotifyPropertyChanged

        ''' <summary>
        ''' These defaults hold only until the constructor runs, because it assigns every one of
        ''' them except the opt-in flag and the container.
        ''' </summary>
        Private _AllowEmailFlag As Boolean = False
        Private _AllowFaxFlag As Boolean = False
        Private _AllowMailFlag As Boolean = False
        Private _DefaultCommunicationMethodCode As String = String.Empty
        Private _MasterCustomerId As String = String.Empty
        Private _OptionDescription As String = String.Empty
        Private _OptionShortName As String = String.Empty
        Private _OptionShortSubname As String = String.Empty
        Private _OptionTypeCode As String = String.Empty
        Private _ProductId As Decimal = Decimal.Zero
        Private _PromotionFlag As Boolean = False
        Private _SubCustomerId As Integer = 0

        'Set dynamically in client
        Private _SelectedForOptInFlag As Boolean = False
        ''' <summary>
        ''' This is the list that owns this item. It is assigned at most once; see the Container
        ''' setter.
        ''' </summary>
        Private _Container As IUnSubscribedOptionsList


        ''' <summary>
        ''' Values are stored exactly as passed, with no checks. A Nothing string argument replaces
        ''' the String.Empty default with Nothing.
        ''' </summary>
        Public Sub New(ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer, ByVal AllowEmailFlag As Boolean, ByVal AllowFaxFlag As Boolean, ByVal AllowMailFlag As Boolean, _
                       ByVal DefaultCommunicationMethodCode As String, ByVal OptionDescription As String, ByVal OptionShortName As String, ByVal OptionShortSubname As String, _
                       ByVal OptionTypeCode As String, ByVal ProductId As Decimal, ByVal PromotionFlag As Boolean)

            _MasterCustomerId = MasterCustomerID
            _SubCustomerId = SubCustomerID
            _AllowEmailFlag = AllowEmailFlag
            _AllowFaxFlag = AllowFaxFlag
            _AllowMailFlag = AllowMailFlag
            _DefaultCommunicationMethodCode = DefaultCommunicationMethodCode
            _OptionDescription = OptionDescription
            _OptionShortName = OptionShortName
            _OptionShortSubname = OptionShortSubname
            _OptionTypeCode = OptionTypeCode
            _ProductId = ProductId
            _PromotionFlag = PromotionFlag
        End Sub

        ''' <summary>
        ''' get an indicator of option status if CustomerInfo is an individual customer allow_email_flag
        ''' </summary>
        Public ReadOnly Property AllowEmailFlag() As Boolean Implements IUnSubscribedOptions.AllowEmailFlag
            Get
                Return _AllowEmailFlag
            End Get
        End Property

        ''' <summary>
        ''' get an indicator of option status if CustomerInfo is an individual customer allow_fax_flag
        ''' </summary>
        Public ReadOnly Property AllowFaxFlag() As Boolean Implements IUnSubscribedOptions.AllowFaxFlag
            Get
                Return _AllowFaxFlag
            End Get
        End Property

        ''' <summary>
        ''' get an indicator of option status if CustomerInfo is an individual customer allow_mail_flag
        ''' </summary>
        Public ReadOnly Property AllowMailFlag() As Boolean Implements IUnSubscribedOptions.AllowMailFlag
            Get
                Return _AllowMailFlag
            End Get
        End Property

        ''' <summary>
        ''' get a code that indicates how the customer will receive communications 
        ''' </summary>
        Public ReadOnly Property DefaultCommunicationMethodCode() As String Implements IUnSubscribedOptions.DefaultCommunicationMethodCode
            Get
                Return _DefaultCommunicationMethodCode
            End Get
        End Property

        ''' <summary>
        ''' get the master_customer_id of the customer
        ''' </summary>
        Public ReadOnly Property MasterCustomerId() As String Implements IUnSubscribedOptions.MasterCustomerId
            Get
                Return _MasterCustomerId
            End Get
        End Property

        ''' <summary>
        ''' get  the description of the option.
        ''' </summary>
        Public ReadOnly Property OptionDescription() As String Implements IUnSubscribedOptions.OptionDescription
            Get
                Return _OptionDescription
            End Get
        End Property

        ''' <summary>
        ''' short_name
        ''' </summary>
        Public ReadOnly Property OptionShortName() As String Implements IUnSubscribedOptions.OptionShortName
            Get
                Return _OptionShortName
            End Get
        End Property

        ''' <summary>
        ''' Short name of an option used for specifying a variation of coverage.
        ''' </summary>
        Public ReadOnly Property OptionShortSubname() As String Implements IUnSubscribedOptions.OptionShortSubname
            Get
                Return _OptionShortSubname
            End Get
        End Property

        ''' <summary>
        ''' indicator of whether or not the option is a mailing list or sales solicition
        ''' </summary>
        Public ReadOnly Property OptionTypeCode() As String Implements IUnSubscribedOptions.OptionTypeCode
            Get
                Return _OptionTypeCode
            End Get
        End Property

        ''' <summary>
        ''' get the product id of customer for which opt-in is required
        ''' </summary>
        Public ReadOnly Property ProductId() As Decimal Implements IUnSubscribedOptions.ProductId
            Get
                Return _ProductId
            End Get
        End Property

        ''' <summary>
        ''' Indicator if allow_email_flag is set during customer registration time.
        ''' </summary>
        Public ReadOnly Property PromotionFlag() As Boolean Implements IUnSubscribedOptions.PromotionFlag
            Get
                Return _PromotionFlag
            End Get
        End Property

        ''' <summary>
        ''' get thesub_customer_id of the customer. 
        ''' </summary>
        Public ReadOnly Property SubCustomerId() As Integer Implements IUnSubscribedOptions.SubCustomerId
            Get
                Return _SubCustomerId
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets Container of this item.
        ''' Once the container is set, it cannot be changed.
        ''' </summary>
        Public Property Container() As IUnSubscribedOptionsList Implements IUnSubscribedOptions.Container
            Get
                Return _Container
            End Get
            Set(ByVal value As IUnSubscribedOptionsList)
                ' Only the first assignment takes effect, and later ones are ignored without an
                ' error. Assigning Nothing while the container is still unset leaves it open, so a
                ' later non-Nothing value is still accepted.
                If _Container Is Nothing Then
                    _Container = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' indicics whether or not the user checked this off(true or false) for customer opt in
        ''' </summary>
        Public Property SelectedForOptInFlag() As Boolean Implements IUnSubscribedOptions.SelectedForOptInFlag
            Get
                Return _SelectedForOptInFlag
            End Get
            Set(ByVal value As Boolean)
                ' Setting the flag does not raise PropertyChanged. Bound listeners see the change
                ' only if NotifyPropertyChanged is called with this property's name.
                _SelectedForOptInFlag = value
            End Set
        End Property

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged for the given name. Exceptions thrown by event handlers reach the
        ''' caller.
        ''' </summary>
        Public Sub NotifyPropertyChanged(ByVal propertyName As String)
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Class
End Namespace
