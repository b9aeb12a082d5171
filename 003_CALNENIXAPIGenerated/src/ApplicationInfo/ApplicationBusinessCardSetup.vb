Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API

Namespace ApplicationInfo
''' <summary>
''' This class represents an Application Business Card Setup object.
''' </summary>
<Serializable(),
Description("Application Business Card Setup")>
Public Class ApplicationBusinessCardSetup
    Inherits BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup

    ''' <summary> 
    ''' Default Constructor. 
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary> 
    ''' Create a new ApplicationBusinessCardSetup with the Container. 
    ''' </summary>
    ''' <param name="Container">The Parent BusinessObjectCollection.</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary> 
    ''' Create a new ApplicationBusinessCardSetup with the Container and a given DataRow. 
    ''' </summary>
    ''' <param name="Container">The Parent BusinessObjectCollection.</param>
    ''' <param name="Row">The DataRow with the values to initialize this APP_BUSN_CARD_SETUP.</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary> 
    ''' Create a new ApplicationBusinessCardSetup with the given Schema. 
    ''' </summary>
    ''' <param name="Schema">The ISchema with the values to initialize this APP_BUSN_CARD_SETUP.</param>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialize this business object.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub


#Region "Base Class Template Code - Do not edit this code."

    ''' <summary>
    ''' Return the type of the containing object which has to inherit from ApplicationBusinessCardSetupList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(ApplicationBusinessCardSetupList)
        End Get
    End Property
#End Region

#Region "Properties defined on the Interface"

    ''' <summary>
    ''' Get the OrganizationUnitId value
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements IApplicationBusinessCardSetup.OrganizationUnitId
        Get
            Return Getter(Of String)("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the OrganizationId value
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements IApplicationBusinessCardSetup.OrganizationId
        Get
            Return Getter(Of String)("OrganizationId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the MessageFont value
    ''' </summary>
    Public Overridable Property MessageFont() As String Implements IApplicationBusinessCardSetup.MessageFont
        Get
            Return Getter(Of String)("MessageFont")
        End Get
        Set(ByVal Value As String)
            Setter("MessageFont", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the MessageFontSize value
    ''' </summary>
    Public Overridable Property MessageFontSize() As Integer Implements IApplicationBusinessCardSetup.MessageFontSize
        Get
            Return Getter(Of Integer)("MessageFontSize")
        End Get
        Set(ByVal Value As Integer)
            Setter("MessageFontSize", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the MessageFontColor value
    ''' </summary>
    Public Overridable Property MessageFontColor() As Long Implements IApplicationBusinessCardSetup.MessageFontColor
        Get
            Return Getter(Of Long)("MessageFontColor")
        End Get
        Set(ByVal Value As Long)
            Setter("MessageFontColor", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the MessageBoldFlag value
    ''' </summary>
    Public Overridable Property MessageBoldFlag() As Boolean Implements IApplicationBusinessCardSetup.MessageBoldFlag
        Get
            Return Getter(Of Boolean)("MessageBoldFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("MessageBoldFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the MessageItalicFlag value
    ''' </summary>
    Public Overridable Property MessageItalicFlag() As Boolean Implements IApplicationBusinessCardSetup.MessageItalicFlag
        Get
            Return Getter(Of Boolean)("MessageItalicFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("MessageItalicFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddressFont value
    ''' </summary>
    Public Overridable Property AddressFont() As String Implements IApplicationBusinessCardSetup.AddressFont
        Get
            Return Getter(Of String)("AddressFont")
        End Get
        Set(ByVal Value As String)
            Setter("AddressFont", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddressFontSize value
    ''' </summary>
    Public Overridable Property AddressFontSize() As Integer Implements IApplicationBusinessCardSetup.AddressFontSize
        Get
            Return Getter(Of Integer)("AddressFontSize")
        End Get
        Set(ByVal Value As Integer)
            Setter("AddressFontSize", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddressFontColor value
    ''' </summary>
    Public Overridable Property AddressFontColor() As Long Implements IApplicationBusinessCardSetup.AddressFontColor
        Get
            Return Getter(Of Long)("AddressFontColor")
        End Get
        Set(ByVal Value As Long)
            Setter("AddressFontColor", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddressBoldFlag value
    ''' </summary>
    Public Overridable Property AddressBoldFlag() As Boolean Implements IApplicationBusinessCardSetup.AddressBoldFlag
        Get
            Return Getter(Of Boolean)("AddressBoldFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("AddressBoldFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddressItalicFlag value
    ''' </summary>
    Public Overridable Property AddressItalicFlag() As Boolean Implements IApplicationBusinessCardSetup.AddressItalicFlag
        Get
            Return Getter(Of Boolean)("AddressItalicFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("AddressItalicFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the PhoneFont value
    ''' </summary>
    Public Overridable Property PhoneFont() As String Implements IApplicationBusinessCardSetup.PhoneFont
        Get
            Return Getter(Of String)("PhoneFont")
        End Get
        Set(ByVal Value As String)
            Setter("PhoneFont", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the PhoneFontSize value
    ''' </summary>
    Public Overridable Property PhoneFontSize() As Integer Implements IApplicationBusinessCardSetup.PhoneFontSize
        Get
            Return Getter(Of Integer)("PhoneFontSize")
        End Get
        Set(ByVal Value As Integer)
            Setter("PhoneFontSize", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the PhoneFontColor value
    ''' </summary>
    Public Overridable Property PhoneFontColor() As Long Implements IApplicationBusinessCardSetup.PhoneFontColor
        Get
            Return Getter(Of Long)("PhoneFontColor")
        End Get
        Set(ByVal Value As Long)
            Setter("PhoneFontColor", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the PhoneBoldFlag value
    ''' </summary>
    Public Overridable Property PhoneBoldFlag() As Boolean Implements IApplicationBusinessCardSetup.PhoneBoldFlag
        Get
            Return Getter(Of Boolean)("PhoneBoldFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("PhoneBoldFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the PhoneItalicFlag value
    ''' </summary>
    Public Overridable Property PhoneItalicFlag() As Boolean Implements IApplicationBusinessCardSetup.PhoneItalicFlag
        Get
            Return Getter(Of Boolean)("PhoneItalicFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("PhoneItalicFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddedBy value
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationBusinessCardSetup.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property


    ''' <summary>
    ''' Get the AddedOn value
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IApplicationBusinessCardSetup.AddedOn
        Get
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property


    ''' <summary>
    ''' Get the ChangedBy value
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationBusinessCardSetup.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property


    ''' <summary>
    ''' Get the ChangedOn value
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IApplicationBusinessCardSetup.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property


    ''' <summary>
    ''' Get the ConcurrencyId value
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationBusinessCardSetup.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property


    ''' <summary>
    ''' Get the IncludeAssociatesFlag value
    ''' </summary>
    Public Overridable Property IncludeAssociatesFlag() As Boolean Implements IApplicationBusinessCardSetup.IncludeAssociatesFlag
        Get
            Return Getter(Of Boolean)("IncludeAssociatesFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("IncludeAssociatesFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the IncludeSubsidiariesFlag value
    ''' </summary>
    Public Overridable Property IncludeSubsidiariesFlag() As Boolean Implements IApplicationBusinessCardSetup.IncludeSubsidiariesFlag
        Get
            Return Getter(Of Boolean)("IncludeSubsidiariesFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("IncludeSubsidiariesFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the ExpiredMemberFlag value
    ''' </summary>
    Public Overridable Property ExpiredMemberFlag() As Boolean Implements IApplicationBusinessCardSetup.ExpiredMemberFlag
        Get
            Return Getter(Of Boolean)("ExpiredMemberFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("ExpiredMemberFlag", Value)
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Get the bindable PropertyDescriptors of IApplicationBusinessCardSetup in the order of the properties.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim BindableAttributes() As Attribute
        Dim Descriptors As PropertyDescriptorCollection
        Dim PropertyNames(24) As String

        BindableAttributes = New Attribute(0) {}
        PropertyNames(0) = "OrganizationUnitId"
        PropertyNames(1) = "OrganizationId"
        PropertyNames(2) = "MessageFont"
        PropertyNames(3) = "MessageFontSize"
        PropertyNames(4) = "MessageFontColor"
        PropertyNames(5) = "MessageBoldFlag"
        PropertyNames(6) = "MessageItalicFlag"
        PropertyNames(7) = "AddressFont"
        PropertyNames(8) = "AddressFontSize"
        PropertyNames(9) = "AddressFontColor"
        PropertyNames(10) = "AddressBoldFlag"
        PropertyNames(11) = "AddressItalicFlag"
        PropertyNames(12) = "PhoneFont"
        PropertyNames(13) = "PhoneFontSize"
        PropertyNames(14) = "PhoneFontColor"
        PropertyNames(15) = "PhoneBoldFlag"
        PropertyNames(16) = "PhoneItalicFlag"
        PropertyNames(17) = "AddedBy"
        PropertyNames(18) = "AddedOn"
        PropertyNames(19) = "ChangedBy"
        PropertyNames(20) = "ChangedOn"
        PropertyNames(21) = "ConcurrencyId"
        PropertyNames(22) = "IncludeAssociatesFlag"
        PropertyNames(23) = "IncludeSubsidiariesFlag"
        PropertyNames(24) = "ExpiredMemberFlag"
        BindableAttributes(0) = New BindableAttribute(True)
        Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationBusinessCardSetup)), BindableAttributes)
        Return Descriptors.Sort(PropertyNames)
    End Function

End Class
End Namespace
