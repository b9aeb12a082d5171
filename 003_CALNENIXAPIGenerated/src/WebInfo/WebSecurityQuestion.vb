' Represents one web security question as a business object whose properties read and write by
' name through the inherited Getter and Setter. QuestionId, Question and ActiveFlag have setters,
' while the audit and concurrency values are read-only. WebSecurityQuestions, named by
' ContainerType, defines the schema that maps these names to WEB_SEC_QUESTION columns. Its
' PropertyDescriptors calls this class's Shared PropertyDescriptors by reflection to get the
' bindable, ordered property list.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Legacy
Imports CALNENIX.Enumerations

Namespace WebInfo
<Serializable()> <ComponentModel.Description("Web Security Question")> Public Class WebSecurityQuestion
    Inherits BusinessObject
    Implements CALNENIX.API.WebInfo.IWebSecurityQuestion

#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards to the matching BusinessObject overload and adds no state of
    ''' its own.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)

        MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Overriden Properties "

    ''' <summary>
    ''' WebSecurityQuestions is the collection for these items; its InitializeClass maps
    ''' IWebSecurityQuestion to the item type through App.GetAPITypeForInterface.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(WebSecurityQuestions)
        End Get
    End Property

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The names passed to Getter and Setter match the Name values in
    ''' WebSecurityQuestions.InitializeSchema, which ties each one to a column, for example
    ''' QuestionId to QUESTION_ID.
    ''' </summary>
    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.ReadOnly)> _
    Public Overridable Property [QuestionId]() As Long Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.QuestionId
        Get
            Return CType(Getter("QuestionId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("QuestionId", Value)
        End Set
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable Property [Question]() As String Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.Question
        Get
            Return CType(Getter("Question"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Question", Value)
        End Set
    End Property

    ''' <summary>
    ''' The schema built by WebSecurityQuestions gives this property a DefaultValue of False.
    ''' </summary>
    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable Property [ActiveFlag]() As Boolean Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.ActiveFlag
        Get
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable ReadOnly Property [AddedOn]() As DateTime Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable ReadOnly Property [ChangedOn]() As String Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), String)
        End Get
    End Property

    ''' <summary>
    ''' Read-only here; the collection's schema maps it to CONCURRENCY_ID.
    ''' </summary>
    <PropertyInfo(PropertyTypeEnum.ValueProperty, AccessModifiers.Public)> _
    Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.WebInfo.IWebSecurityQuestion.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' WebSecurityQuestions.PropertyDescriptors finds this method by reflection as Public and
    ''' Static. If it is renamed or made non-Public, that list falls back to every property
    ''' TypeDescriptor reports for the item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        ' An upper bound of 7 gives eight slots, one per property of this class.
        Dim aProperties(7) As String
        Dim aAttributes(0) As Attribute
        Dim oProps As ComponentModel.PropertyDescriptorCollection

        aProperties(0) = "QuestionId"
        aProperties(1) = "Question"
        aProperties(2) = "ActiveFlag"
        aProperties(3) = "AddedBy"
        aProperties(4) = "AddedOn"
        aProperties(5) = "ChangedBy"
        aProperties(6) = "ChangedOn"
        aProperties(7) = "ConcurrencyId"
        aAttributes(0) = New ComponentModel.BindableAttribute(True)
        oProps = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSecurityQuestion)), aAttributes)

        ' Any bindable descriptor not named in the array would follow ConcurrencyId, ordered by
        ' the default comparison.
        Return oProps.Sort(aProperties)

    End Function

#End Region

End Class
End Namespace
