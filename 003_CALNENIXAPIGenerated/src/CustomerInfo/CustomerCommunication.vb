Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' <summary>
    ''' Besides the [Serializable] marker, deserialization relies on the SerializationInfo
    ''' constructor below, which hands off to the base class.
    ''' </summary>
    <Serializable()>
    <Description("Customer Communication")>
    Public Class CustomerCommunication
        Inherits BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerCommunication

        ''' <summary>
        ''' These fields live in memory and do not pass through Getter/Setter, so they are kept
        ''' apart from the row's field values. Being Friend, they can be assigned by any code in
        ''' this assembly, including where the public property is read-only.
        ''' </summary>
        Friend _IsPhoneRecord As Boolean
        Friend _IsWebRecord As Boolean
        ''' <summary>
        ''' Starting these at String.Empty means the string getters return Nothing only if Nothing
        ''' is later assigned.
        ''' </summary>
        Friend _InputPhoneNumber As String = String.Empty
        Friend _DoNotCallDateString As String = String.Empty
        Friend _IsCommunicationValidated As Boolean
        Friend _OutlookCode As String = String.Empty
        Friend _CommTypeCodeInfo As CALNENIX.API.ApplicationInfo.IApplicationCode
        Friend _WebUserIdChanged As Boolean

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' This creates a record attached to a collection but with no DataRow. The base class
            ' receives Nothing for the row.
            MyBase.New(Container, Nothing)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Methods "

#Region " Base Overrides "
        ''' <summary>
        ''' This reports the collection type that holds this object, CustomerCommunications.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerCommunications)
            End Get
        End Property
#End Region

#Region " Field Properties "
        Public Overridable Property MasterCustomerId() As String _
            Implements ICustomerCommunication.MasterCustomerId

            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set (ByVal Value As String)

                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer _
            Implements ICustomerCommunication.SubCustomerId

            Get
                ' CInt of Nothing yields 0, and CBool of Nothing yields False. A DBNull from
                ' Getter would throw InvalidCastException in these conversions.
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set (ByVal Value As Integer)

                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property CommTypeCode() As Core.ICode _
            Implements ICustomerCommunication.CommTypeCode

            Get
                Return CType(Getter("CommTypeCode"), Core.ICode)
            End Get
            Set (ByVal Value As Core.ICode)

                Setter("CommTypeCode", Value)
            End Set
        End Property

        Public Property CommTypeCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunication.CommTypeCodeString
            Get
                ' This is backed by the same field as CommTypeCode, because the setter writes
                ' through CommTypeCode. Changing either one changes both.
                Return CType(Getter("CommTypeCode", True), String)
            End Get
            Set (ByVal Value As String)

                ' This needs CommTypeCode to be set already, because its List is used to look up
                ' the new value. If CommTypeCode is Nothing, the member access throws
                ' NullReferenceException.
                Me.CommTypeCode = Me.CommTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property CommLocationCode() As Core.ICode _
            Implements ICustomerCommunication.CommLocationCode

            Get
                Return CType(Getter("CommLocationCode"), Core.ICode)
            End Get
            Set (ByVal Value As Core.ICode)

                Setter("CommLocationCode", Value)
            End Set
        End Property

        Public Property CommLocationCodeString() As String
            Get
                Return CType(Getter("CommLocationCode", True), String)
            End Get
            Set (ByVal Value As String)

                ' This needs CommLocationCode to be set already, because its List is used to
                ' resolve the new value. If it is Nothing, the member access throws
                ' NullReferenceException.
                Me.CommLocationCode = Me.CommLocationCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property PrimaryFlag() As Boolean _
            Implements ICustomerCommunication.PrimaryFlag

            Get
                Return CBool(Getter("PrimaryFlag"))
            End Get
            Set (ByVal Value As Boolean)

                Setter("PrimaryFlag", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag() As Boolean _
            Implements ICustomerCommunication.ActiveFlag

            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set (ByVal Value As Boolean)

                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property FormattedPhoneAddress() As String _
            Implements ICustomerCommunication.FormattedPhoneAddress

            Get
                Return CStr(Getter("FormattedPhoneAddress"))
            End Get
            Set (ByVal Value As String)

                Setter("FormattedPhoneAddress", Value)
            End Set
        End Property

        Public Overridable Property PhoneCountryCode() As String _
            Implements ICustomerCommunication.PhoneCountryCode

            Get
                Return CStr(Getter("PhoneCountryCode"))
            End Get
            Set (ByVal Value As String)

                Setter("PhoneCountryCode", Value)
            End Set
        End Property

        Public Overridable Property PhoneAreaCode() As String _
            Implements ICustomerCommunication.PhoneAreaCode

            Get
                Return CStr(Getter("PhoneAreaCode"))
            End Get
            Set (ByVal Value As String)

                Setter("PhoneAreaCode", Value)
            End Set
        End Property

        Public Overridable Property PhoneNumber() As String _
            Implements ICustomerCommunication.PhoneNumber

            Get
                Return CStr(Getter("PhoneNumber"))
            End Get
            Set (ByVal Value As String)

                Setter("PhoneNumber", Value)
            End Set
        End Property

        Public Overridable Property PhoneExtension() As String _
            Implements ICustomerCommunication.PhoneExtension

            Get
                Return CStr(Getter("PhoneExtension"))
            End Get
            Set (ByVal Value As String)

                Setter("PhoneExtension", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String _
            Implements ICustomerCommunication.Comments

            Get
                Return CStr(Getter("Comments"))
            End Get
            Set (ByVal Value As String)

                Setter("Comments", Value)
            End Set
        End Property

        Public Overridable Property SearchPhoneAddress() As String _
            Implements ICustomerCommunication.SearchPhoneAddress

            Get
                Return CStr(Getter("SearchPhoneAddress"))
            End Get
            Set (ByVal Value As String)

                Setter("SearchPhoneAddress", Value)
            End Set
        End Property

        Public Overridable Property CountryCode() As String _
            Implements ICustomerCommunication.CountryCode

            Get
                Return CStr(Getter("CountryCode"))
            End Get
            Set (ByVal Value As String)

                Setter("CountryCode", Value)
            End Set
        End Property

        Public Overridable Property PublishFlag() As Boolean _
            Implements ICustomerCommunication.PublishFlag

            Get
                Return CBool(Getter("PublishFlag"))
            End Get
            Set (ByVal Value As Boolean)

                Setter("PublishFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields and ConcurrencyId have no setter here. They can only be read from the
        ''' stored field values.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String _
            Implements ICustomerCommunication.AddedBy

            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date _
            Implements ICustomerCommunication.AddedOn

            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String _
            Implements ICustomerCommunication.ChangedBy

            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date _
            Implements ICustomerCommunication.ChangedOn

            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long _
            Implements ICustomerCommunication.ConcurrencyId

            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

#End Region

#Region " Child Reference Properties "
        ''' <summary>
        ''' This is a read-only child collection taken from Getter. Callers change its contents
        ''' rather than replacing it.
        ''' </summary>
        Public Overridable ReadOnly Property CommHistories() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories _
            Implements ICustomerCommunication.CommHistories

            Get
                Return CType(Getter("CommHistories"), _
                    CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories)
            End Get
        End Property

#End Region

#End Region


#Region " Abstract Property Specific Implementations "
#End Region

#Region " Added Methods "
#End Region

#Region " Added Properties "

        ''' <summary>
        ''' This has no public setter, so its value comes only from _IsPhoneRecord as assigned
        ''' within the assembly.
        ''' </summary>
        Public Overridable ReadOnly Property IsPhoneRecord() As Boolean Implements ICustomerCommunication.IsPhoneRecord
            Get
                Return _IsPhoneRecord
            End Get
        End Property
        Public Overridable ReadOnly Property IsWebRecord() As Boolean Implements ICustomerCommunication.IsWebRecord
            Get
                Return _IsWebRecord
            End Get
        End Property

        Public Overridable ReadOnly Property CountryInfo() As CALNENIX.API.ApplicationInfo.IApplicationCountry Implements ICustomerCommunication.CountryInfo
            Get
                Return CType(Getter("CountryInfo"), CALNENIX.API.ApplicationInfo.IApplicationCountry)
            End Get
        End Property
        ''' <summary>
        ''' The raw input lives only in memory and is not written through Setter. It is also absent
        ''' from the descriptor list, so it is not bound.
        ''' </summary>
        Public Overridable Property InputPhoneNumber() As String Implements ICustomerCommunication.InputPhoneNumber
            Get
                Return _InputPhoneNumber
            End Get
            Set(value As String)
                _InputPhoneNumber = value
            End Set
        End Property
        Public Overridable Property DoNotCallFlag() As Boolean Implements ICustomerCommunication.DoNotCallFlag
            Get
                Return CBool(Getter("DoNotCallFlag"))
            End Get
            Set(value As Boolean)
                Setter("DoNotCallFlag", value)
            End Set
        End Property
        Public Overridable Property DoNotCallDate() As Date Implements ICustomerCommunication.DoNotCallDate
            Get
                ' CDate turns Nothing into the default Date value and throws InvalidCastException
                ' on DBNull. An unset date must therefore come back from Getter as Nothing or as a
                ' Date.
                Return CDate(Getter("DoNotCallDate"))
            End Get
            Set(value As Date)
                Setter("DoNotCallDate", value)
            End Set
        End Property
        ''' <summary>
        ''' This string is held apart from the DoNotCallDate field, and nothing in this class
        ''' derives it from that field. The two can differ.
        ''' </summary>
        Public Overridable ReadOnly Property DoNotCallDateString() As String Implements ICustomerCommunication.DoNotCallDateString
            Get
                Return _DoNotCallDateString
            End Get
        End Property
        ''' <summary>
        ''' Only this flag records validation. Nothing in this class resets it when the phone fields
        ''' change.
        ''' </summary>
        Public Overridable Property IsCommunicationValidated() As Boolean Implements ICustomerCommunication.IsCommunicationValidated
            Get
                Return _IsCommunicationValidated
            End Get
            Set(value As Boolean)
                _IsCommunicationValidated = value
            End Set
        End Property
        Public Overridable ReadOnly Property OutlookCode() As String Implements ICustomerCommunication.OutlookCode
            Get
                Return _OutlookCode
            End Get
        End Property
        Public Overridable Property UseForDigitalSubscriptionFlag() As Boolean Implements ICustomerCommunication.UseForDigitalSubscriptionFlag
            Get
                Return CBool(Getter("UseForDigitalSubscriptionFlag"))
            End Get
            Set(value As Boolean)
                Setter("UseForDigitalSubscriptionFlag", value)
            End Set
        End Property

        Public Overridable ReadOnly Property CommTypeCodeInfo() As IApplicationCode Implements ICustomerCommunication.CommTypeCodeInfo
            Get
                Return _CommTypeCodeInfo
            End Get
        End Property

        Public Overridable Property WebMobileDirectory() As Boolean Implements ICustomerCommunication.WebMobileDirectory
            Get
                Return CBool(Getter("WebMobileDirectory"))
            End Get
            Set(value As Boolean)
                Setter("WebMobileDirectory", value)
            End Set
        End Property
        Public Overridable ReadOnly Property CustomerInfo As ICustomer Implements ICustomerCommunication.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), ICustomer)
            End Get
        End Property
        ''' <summary>
        ''' This flag is set by callers and is not cleared by any setter in this class.
        ''' </summary>
        Public Overridable Property WebUserIdChanged() As Boolean Implements ICustomerCommunication.WebUserIdChanged
            Get
                Return _WebUserIdChanged
            End Get
            Set(value As Boolean)
                _WebUserIdChanged = value
            End Set
        End Property

#End Region

#Region " Skeleton Methods"
        ''' <summary>
        ''' This always throws here. A usable result exists only where a derived class overrides it.
        ''' </summary>
        Public Overridable Function GetPhoneStructureMask() As String Implements ICustomerCommunication.GetPhoneStructureMask
            Throw New System.NotImplementedException(" GetPhoneStructureMask is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This always throws here. Callers get a validation result only through an override.
        ''' </summary>
        Public Overridable Function IsPhoneFormatValid(PhoneFieldName As String, FieldValue As String) As Boolean Implements ICustomerCommunication.IsPhoneFormatValid
            Throw New System.NotImplementedException(" IsPhoneFormatValid is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This always throws here. Duplicate checking exists only in an override.
        ''' </summary>
        Public Overridable Function IsRecordDuplicate() As Boolean Implements ICustomerCommunication.IsRecordDuplicate
            Throw New System.NotImplementedException(" IsRecordDuplicate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region " Property Descriptors "
        ' this method needs to not be static if you need
        ' to redefine the descriptors. then you will need 
        ' to something with 'shadows' because the compiler will complain that you
        ' are overriding a public shared property
        Public Overloads Shared Function PropertyDescriptors() _
            As System.ComponentModel.PropertyDescriptorCollection
            ' This fixes the binding order for the stored fields only. The added state properties
            ' such as IsPhoneRecord, InputPhoneNumber and the *String helpers are not listed. A
            ' new bindable property left out of this list lands after these names in alphabetical
            ' order.
            Dim c As String() = New String() _
                {"MasterCustomerId", _
                 "SubCustomerId", _
                 "CommTypeCode", _
                 "CommLocationCode", _
                 "PrimaryFlag", _
                 "ActiveFlag", _
                 "FormattedPhoneAddress", _
                 "PhoneCountryCode", _
                 "PhoneAreaCode", _
                 "PhoneNumber", _
                 "PhoneExtension", _
                 "Comments", _
                 "SearchPhoneAddress", _
                 "CountryCode", _
                 "PublishFlag", _
                 "AddedBy", _
                 "AddedOn", _
                 "ChangedBy", _
                 "ChangedOn", _
                 "ConcurrencyId", _
                 "DoNotCallFlag", _
                 "DoNotCallDate", _
                 "UseForDigitalSubscriptionFlag", _
                 "WebMobileDirectory"}

            ' New System.Attribute(0) gives an upper bound of 0, so this is a one-element array
            ' holding only Bindable(True). It is passed as the filter for GetProperties.
            Dim a As System.Attribute() = _
                New System.Attribute(0) _
                {New System.ComponentModel.BindableAttribute(True)}
            Dim p As System.ComponentModel.PropertyDescriptorCollection = _
                App.TypeCache.GetProperties _
                (App.GetAPITypeForInterface(GetType(ICustomerCommunication)), a)
            ' Sort places the names in c first, in that order, and any other returned descriptors
            ' after them alphabetically. Names in c that match no descriptor are skipped. Sort
            ' returns a new collection and leaves p unchanged.
            Return p.Sort(c)
        End Function
#End Region

    End Class
End Namespace
