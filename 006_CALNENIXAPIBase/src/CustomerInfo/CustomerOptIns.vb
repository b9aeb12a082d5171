' Customer opt-in collection that turns selected unsubscribed options into new opt-in records and
' resolves a customer's communication method. For that method it uses the customer's preferred
' code when one exists, otherwise an application-wide default. Both lookups are cached in instance
' fields. The preferred code is cached for the last master and sub id pair asked for, and the
' default is read from the application data cache at most once per instance.
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    <Serializable()>
    Public Class CustomerOptIns
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOptIns

        Private _CustomerDeliveryMethodOptionList As DataSet = Nothing
        Private _DefaultCommunicationMethod As String = String.Empty
        Private _CustomerPreferredDefault As String = String.Empty
        ''' <summary>
        ''' Set once the default has been looked up, so an empty default is not fetched again on
        ''' every read.
        ''' </summary>
        Private _IsDefaultFetched As Boolean = False
        ''' <summary>
        ''' _MasterCustomerID and _SubCustomerID are the key for the cached
        ''' _CustomerPreferredDefault; they start as Nothing and 0.
        ''' </summary>
        Private _MasterCustomerID As String
        Private _SubCustomerID As Integer
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Adds one opt-in for each option flagged SelectedForOptInFlag, copying its customer ids,
        ''' type code, names, product and description. The return value is True whenever the list
        ''' has at least one element, even if none was selected; an empty list returns False.
        ''' </summary>
        Public Overrides Function CreateCustomerOptIn(ByVal oUnsubscribedOptionsList As IUnSubscribedOptionsList) As Boolean
            Dim objUnSubOpt As IUnSubscribedOptions
            Dim ocustOptin As ICustomerOptIn = Nothing

            CreateCustomerOptIn = False

            For Each objUnSubOpt In oUnsubscribedOptionsList
                If objUnSubOpt.SelectedForOptInFlag Then
                    ocustOptin = Me.AddNew

                    If Not ocustOptin Is Nothing Then
                        With ocustOptin
                            .MasterCustomerId = objUnSubOpt.MasterCustomerId
                            .SubCustomerId = objUnSubOpt.SubCustomerId
                            .OptionTypeCode.Code = objUnSubOpt.OptionTypeCode
                            ' Each read-only property is unlocked just long enough to copy the
                            ' value, then locked again so it stays read-only on the new opt-in.
                            .ReadOnly("OptionShortName") = False
                            .OptionShortNameString = objUnSubOpt.OptionShortName
                            .ReadOnly("OptionShortName") = True
                            .ReadOnly("OptionShortSubName") = False
                            .OptionShortSubNameString = objUnSubOpt.OptionShortSubname
                            .ReadOnly("OptionShortSubName") = True
                            .ReadOnly("ProductId") = False
                            .ProductId = Convert.ToInt64(objUnSubOpt.ProductId)
                            .ReadOnly("ProductId") = True
                            .ReadOnly("OptionDescription") = False
                            .OptionDescription = objUnSubOpt.OptionDescription
                            .ReadOnly("OptionDescription") = True
                        End With
                    End If
                End If
                CreateCustomerOptIn = True
            Next
        End Function

        ''' <summary>
        ''' Returns the cached preferred code when the arguments match the last cached pair. With VB
        ''' string equality, Nothing equals an empty string, so a first call with an empty master id
        ''' and sub id 0 hits the empty cache. An empty result falls back to
        ''' DefaultCommunicationMethod. Example: with a non-customer parent, a call with ("A1", 0)
        ''' fills Customers once, and a second ("A1", 0) call reuses the cached value without a
        ''' query.
        ''' </summary>
        Public Overrides Function GetDefaultCommunicationMethodForCustomer(ByVal MasterCustomerID As String, ByVal SubCustomerID As Integer) As String
            Dim strCusPrefferedComMethod As String
            Dim customers As ICustomers

            strCusPrefferedComMethod = String.Empty
            If MasterCustomerID = _MasterCustomerID AndAlso SubCustomerID = _SubCustomerID Then
                strCusPrefferedComMethod = _CustomerPreferredDefault
            Else
                ' When the parent is a customer, the cache key is taken from the parent rather
                ' than from the arguments, so the returned code is always the parent customer's.
                If TypeOf ParentObject Is ICustomer Then
                    ' If ParentObject is customer, fetch the preferred comm method id from customer
                    _MasterCustomerID = CType(ParentObject, ICustomer).MasterCustomerId
                    _SubCustomerID = CType(ParentObject, ICustomer).SubCustomerId
                    _CustomerPreferredDefault = CType(ParentObject, ICustomer).PreferredCommMethodCode
                    strCusPrefferedComMethod = _CustomerPreferredDefault
                Else
                    ' if ParentObject is not a customer ,
                    ' fetch the Customers for Mastercustomerid and Subcustomer id
                    ' and get preferredcommcode from Customer object
                    _MasterCustomerID = MasterCustomerID
                    _SubCustomerID = SubCustomerID
                    _CustomerPreferredDefault = String.Empty
                    customers = Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers")
                    customers.Fill(_MasterCustomerID, _SubCustomerID)
                    ' A preferred code is taken only when exactly one customer is found; otherwise
                    ' the cached value stays empty and the default is used.
                    If customers.Count = 1 AndAlso customers.Item(0).PreferredCommMethodCode.Length > 0 Then
                        _CustomerPreferredDefault = customers.Item(0).PreferredCommMethodCode
                        strCusPrefferedComMethod = _CustomerPreferredDefault
                    End If

                End If
            End If

            ' Default Communication Method of the customer preferred Method is null or empty.
            If strCusPrefferedComMethod.Length = 0 Then
                strCusPrefferedComMethod = DefaultCommunicationMethod
            End If
            Return strCusPrefferedComMethod
        End Function

        Public Overrides Property CustomerDeliveryMethodOptionList() As DataSet
            Get
                Return _CustomerDeliveryMethodOptionList
            End Get
            Set(ByVal Value As DataSet)
                _CustomerDeliveryMethodOptionList = Value
            End Set
        End Property

        ''' <summary>
        ''' Loads the default lazily on first read and keeps it for the life of the instance.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultCommunicationMethod As String
            Get
                If _DefaultCommunicationMethod.Length = 0 AndAlso Not _IsDefaultFetched Then
                    _DefaultCommunicationMethod = GetDefaultComunicationMethod()
                    _IsDefaultFetched = True
                End If
                Return _DefaultCommunicationMethod
            End Get
        End Property

        ''' <summary>
        ''' Returns the PrimaryCode of the cached MKT COMMUNICATION_METHOD application type, or an
        ''' empty string when that type is not found.
        ''' </summary>
        Private Function GetDefaultComunicationMethod() As String
            Dim communicationMethod As IApplicationType
            Dim defaultCommunicationMethod As String

            defaultCommunicationMethod = String.Empty

            communicationMethod = CachedApplicationData.ApplicationDataCache.ApplicationType("MKT", "COMMUNICATION_METHOD")
            If Not communicationMethod Is Nothing Then
                defaultCommunicationMethod = communicationMethod.PrimaryCode
            End If
            Return defaultCommunicationMethod
        End Function

    End Class
End Namespace
