Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API

Namespace ApplicationInfo
''' <summary>
''' This class represents an Application Caption Translation object.
''' </summary>
<Serializable(),
Description("Application Caption Translation")>
Public Class ApplicationCaptionTranslation
    Inherits BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation

    ''' <summary> 
    ''' Default Constructor. 
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary> 
    ''' Create a new ApplicationCaptionTranslation with the Container. 
    ''' </summary>
    ''' <param name="Container">The Parent BusinessObjectCollection.</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary> 
    ''' Create a new ApplicationCaptionTranslation with the Container and a given DataRow. 
    ''' </summary>
    ''' <param name="Container">The Parent BusinessObjectCollection.</param>
    ''' <param name="Row">The DataRow with the values to initialize this APP_CAPTION_TRANSLATION.</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary> 
    ''' Create a new ApplicationCaptionTranslation with the given Schema. 
    ''' </summary>
    ''' <param name="Schema">The ISchema with the values to initialize this APP_CAPTION_TRANSLATION.</param>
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
    ''' Return the type of the containing object which has to inherit from ApplicationCaptionTranslations.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(ApplicationCaptionTranslations)
        End Get
    End Property
#End Region

#Region "Properties defined on the Interface"

    ''' <summary>
    ''' Get the EnglishCaption value
    ''' </summary>
    Public Overridable Property EnglishCaption() As String Implements IApplicationCaptionTranslation.EnglishCaption
        Get
            Return Getter(Of String)("EnglishCaption")
        End Get
        Set(ByVal Value As String)
            Setter("EnglishCaption", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the TranslatedCaption value
    ''' </summary>
    Public Overridable Property TranslatedCaption() As String Implements IApplicationCaptionTranslation.TranslatedCaption
        Get
            Return Getter(Of String)("TranslatedCaption")
        End Get
        Set(ByVal Value As String)
            Setter("TranslatedCaption", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the AddedBy value
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationCaptionTranslation.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property


    ''' <summary>
    ''' Get the AddedOn value
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IApplicationCaptionTranslation.AddedOn
        Get
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property


    ''' <summary>
    ''' Get the ChangedBy value
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationCaptionTranslation.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property


    ''' <summary>
    ''' Get the ChangedOn value
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IApplicationCaptionTranslation.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property


    ''' <summary>
    ''' Get the ConcurrencyId value
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationCaptionTranslation.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property


    ''' <summary>
    ''' Get the Language value
    ''' </summary>
    Public Overridable Property Language() As ICode Implements IApplicationCaptionTranslation.Language
        Get
            Return Getter(Of Code)("Language")
        End Get
        Set(ByVal Value As ICode)
            Setter("Language", Value)
        End Set
    End Property


    ''' <summary>
    ''' Get the Language as String value
    ''' </summary>
    Public Property LanguageString() As String Implements IApplicationCaptionTranslation.LanguageString
        Get
            Return Getter(Of String)("Language", True)
        End Get
        Set(ByVal Value As String)
            Me.Language = Me.Language.List.Item(Value).ToCodeObject
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Get the bindable PropertyDescriptors of IApplicationCaptionTranslation in the order of the properties.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim BindableAttributes() As Attribute
        Dim Descriptors As PropertyDescriptorCollection
        Dim PropertyNames(7) As String

        BindableAttributes = New Attribute(0) {}
        PropertyNames(0) = "EnglishCaption"
        PropertyNames(1) = "TranslatedCaption"
        PropertyNames(2) = "AddedBy"
        PropertyNames(3) = "AddedOn"
        PropertyNames(4) = "ChangedBy"
        PropertyNames(5) = "ChangedOn"
        PropertyNames(6) = "ConcurrencyId"
        PropertyNames(7) = "Language"
        BindableAttributes(0) = New BindableAttribute(True)
        Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationCaptionTranslation)), BindableAttributes)
        Return Descriptors.Sort(PropertyNames)
    End Function

End Class
End Namespace
