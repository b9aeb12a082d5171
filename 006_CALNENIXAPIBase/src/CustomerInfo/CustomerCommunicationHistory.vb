' Holds the earlier values of a customer communication entry and can write them back. Objects of
' this type can never be deleted. RevertToOldCommunication copies the stored old values onto the
' parent communication, and the phone fields it restores depend on the communication type.
Namespace CustomerInfo
<Serializable()>
Public Class CustomerCommunicationHistory : Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCommunicationHistory

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' History rows are fixed: deletion is always refused.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns False and changes nothing unless the parent object is an ICustomerCommunication;
    ''' otherwise it restores the old values and returns True.
    ''' </summary>
    Public Overrides Function RevertToOldCommunication() As Boolean
        Dim oCustomerComm As CALNENIX.API.CustomerInfo.ICustomerCommunication = Nothing
        If Not Me.ParentObject Is Nothing Then
            If TypeOf Me.ParentObject Is CALNENIX.API.CustomerInfo.ICustomerCommunication Then
                oCustomerComm = DirectCast(Me.ParentObject, CALNENIX.API.CustomerInfo.ICustomerCommunication)
            End If
        End If
        If Not oCustomerComm Is Nothing Then
            oCustomerComm.PrimaryFlag = Me.OldPrimaryFlag
            oCustomerComm.ActiveFlag = Me.OldActiveFlag
            oCustomerComm.PublishFlag = Me.OldPublishFlag
            oCustomerComm.Comments = Me.OldComments
            oCustomerComm.CountryCode = Me.OldCountryCode
            oCustomerComm.DoNotCallFlag = Me.OldDoNotCallFlag
            oCustomerComm.DoNotCallDate = Me.OldDoNotCallDate
            ' For type codes other than PHONE, FAX and MOBILE only the formatted address is
            ' restored; for those three the separate country, area, number and extension parts are
            ' restored instead.
            If CALNENIX.Common.Utilities.StringInArr(oCustomerComm.CommTypeCodeString, New String() {"PHONE", "FAX", "MOBILE"}) = False Then
                oCustomerComm.FormattedPhoneAddress = Me.OldFormattedPhoneAddress
            Else
                oCustomerComm.PhoneCountryCode = Me.OldPhoneCountryCode
                oCustomerComm.PhoneAreaCode = Me.OldPhoneAreaCode
                oCustomerComm.PhoneNumber = Me.OldPhoneNumber
                oCustomerComm.PhoneExtension = Me.OldPhoneExtension
            End If
            Return True
        Else
            Return False
        End If
    End Function


End Class
End Namespace
