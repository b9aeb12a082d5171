' Represents one web user record as a business object whose properties read and write named values
' through the inherited Getter and Setter, so the class declares no fields of its own. The
' constructors only forward a container, data row, schema or serialization state to
' BusinessObject, and ContainerType ties each item to the WebUsers collection type. The two
' code-typed properties each have a string companion that converts text through the code's List.
' The shared PropertyDescriptors function gives data-binding callers the bindable properties of
' the type mapped to IWebUser, in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

  <Serializable()> _
  <ComponentModel.Description("Web User")> _
  Public Class WebUser
    Inherits BusinessObject
    Implements IWebUser

#Region " Class Members "
#End Region

#Region " Class Factory Methods "

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing for the row, so this is the row-less form of the (Container, Row)
      ' constructor below.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard (SerializationInfo, StreamingContext)
    ''' signature; it hands the stored state to BusinessObject, and removing it would break
    ''' deserialization if the base type handles its own serialization.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Property Declarations "

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Overrides the base so the collection type recorded for a web user is WebUsers.
        Return GetType(WebUsers)
      End Get
    End Property

    Public Overridable Property UserId As String Implements IWebUser.UserId
      Get
        ' The key strings passed to Getter and Setter are the property names, and the same names
        ' appear in the PropertyDescriptors order list, so renaming a property means changing both
        ' places.
        Return Getter("UserId")
      End Get
      Set(Value As String)
        Setter("UserId", Value)
      End Set
    End Property

    Public Overridable Property UserIdNum As Long Implements IWebUser.UserIdNum
      Get
        Return Getter("UserIdNum")
      End Get
      Set(Value As Long)
        Setter("UserIdNum", Value)
      End Set
    End Property

    Public Overridable Property Password As String Implements IWebUser.Password
      Get
        Return Getter("Password")
      End Get
      Set(Value As String)
        Setter("Password", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements IWebUser.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements IWebUser.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so callers of this
    ''' class can only read them, and their values come only from what Getter returns.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IWebUser.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IWebUser.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IWebUser.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IWebUser.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IWebUser.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    Public Overridable Property LastLoginDate As Date Implements IWebUser.LastLoginDate
      Get
        Return Getter("LastLoginDate")
      End Get
      Set(Value As Date)
        Setter("LastLoginDate", Value)
      End Set
    End Property

    Public Overridable Property DisableLoginFlag As Boolean Implements IWebUser.DisableLoginFlag
      Get
        Return Getter("DisableLoginFlag")
      End Get
      Set(Value As Boolean)
        Setter("DisableLoginFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Child collection of sequence records, read-only and typed as IWebUserSequences; it is not in
    ''' the PropertyDescriptors order list.
    ''' </summary>
    Public Overridable ReadOnly Property Sequences As IWebUserSequences Implements IWebUser.Sequences
      Get
        Return Getter("Sequences")
      End Get
    End Property

    Public Overridable Property AvailableWebFlag As Boolean Implements IWebUser.AvailableWebFlag
      Get
        Return Getter("AvailableWebFlag")
      End Get
      Set(Value As Boolean)
        Setter("AvailableWebFlag", Value)
      End Set
    End Property

    Public Overridable Property MembersOnlyFlag As Boolean Implements IWebUser.MembersOnlyFlag
      Get
        Return Getter("MembersOnlyFlag")
      End Get
      Set(Value As Boolean)
        Setter("MembersOnlyFlag", Value)
      End Set
    End Property

    Public Overridable Property DirectoryStartDate As Date Implements IWebUser.DirectoryStartDate
      Get
        Return Getter("DirectoryStartDate")
      End Get
      Set(Value As Date)
        Setter("DirectoryStartDate", Value)
      End Set
    End Property

    Public Overridable Property DirectoryEndDate As Date Implements IWebUser.DirectoryEndDate
      Get
        Return Getter("DirectoryEndDate")
      End Get
      Set(Value As Date)
        Setter("DirectoryEndDate", Value)
      End Set
    End Property

    Public Overridable Property Comments As String Implements IWebUser.Comments
      Get
        Return Getter("Comments")
      End Get
      Set(Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    Public Overridable Property PreferredLanguage As ICode Implements IWebUser.PreferredLanguage
      Get
        Return Getter("PreferredLanguage")
      End Get
      Set(Value As ICode)
        Setter("PreferredLanguage", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text form of PreferredLanguage, not part of IWebUser and not Overridable. The getter calls
    ''' Getter on the same key with a second argument of True. The setter looks Value up in the List
    ''' of the current code, converts the match with ToCodeObject and assigns it through
    ''' PreferredLanguage, so the change still goes through that property's Setter.
    ''' </summary>
    Public Property PreferredLanguageString As String
      Get
        Return Getter("PreferredLanguage", True)
      End Get
      Set(Value As String)
        PreferredLanguage = PreferredLanguage.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Read-only and, like Sequences, left out of the PropertyDescriptors order list.
    ''' </summary>
    Public Overridable ReadOnly Property BillMeUser As IWebUserBillme Implements IWebUser.BillMeUser
      Get
        Return Getter("BillMeUser")
      End Get
    End Property

    Public Overridable Property IsPasswordChangeRequired As Boolean Implements IWebUser.IsPasswordChangeRequired
      Get
        Return Getter("IsPasswordChangeRequired")
      End Get
      Set(Value As Boolean)
        Setter("IsPasswordChangeRequired", Value)
      End Set
    End Property

    Public Overridable Property HintQuestionCode As ICode Implements IWebUser.HintQuestionCode
      Get
        Return Getter("HintQuestionCode")
      End Get
      Set(Value As ICode)
        Setter("HintQuestionCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Same pattern as PreferredLanguageString, applied to HintQuestionCode.
    ''' </summary>
    Public Property HintQuestionCodeString As String
      Get
        Return Getter("HintQuestionCode", True)
      End Get
      Set(Value As String)
        HintQuestionCode = HintQuestionCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property HintAnswer As String Implements IWebUser.HintAnswer
      Get
        Return Getter("HintAnswer")
      End Get
      Set(Value As String)
        Setter("HintAnswer", Value)
      End Set
    End Property

    Public Overridable Property LoginTried As Integer Implements IWebUser.LoginTried
      Get
        Return Getter("LoginTried")
      End Get
      Set(Value As Integer)
        Setter("LoginTried", Value)
      End Set
    End Property

#End Region

#Region " Class Method Declarations "

#End Region

#Region " Shared Helper Functions "
    ''' <summary>
    ''' Builds the descriptor list used for binding: it asks App.TypeCache for the properties of the
    ''' type App maps to IWebUser, rather than of WebUser directly, and then sorts them into the
    ''' fixed order below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim ReturnValue As PropertyDescriptorCollection
      ' order(21) declares 22 slots, indices 0 to 21, one for each name assigned below; adding a
      ' name means raising this bound.
      Dim order(21) As String
      Dim newAttributes(0) As Attribute

      order(0) = "UserId"
      order(1) = "UserIdNum"
      order(2) = "Password"
      order(3) = "MasterCustomerId"
      order(4) = "SubCustomerId"
      order(5) = "AddedBy"
      order(6) = "AddedOn"
      order(7) = "ChangedBy"
      order(8) = "ChangedOn"
      order(9) = "ConcurrencyId"
      order(10) = "LastLoginDate"
      order(11) = "DisableLoginFlag"
      order(12) = "AvailableWebFlag"
      order(13) = "MembersOnlyFlag"
      order(14) = "DirectoryStartDate"
      order(15) = "DirectoryEndDate"
      order(16) = "Comments"
      order(17) = "PreferredLanguage"
      order(18) = "IsPasswordChangeRequired"
      order(19) = "HintQuestionCode"
      order(20) = "HintAnswer"
      order(21) = "LoginTried"

      ' The single Bindable(True) attribute is passed to the type cache as the attribute filter
      ' for the property lookup.
      newAttributes(0) = New BindableAttribute(True)
      ReturnValue = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebUser)), newAttributes)
      ' PropertyDescriptorCollection.Sort puts the listed names first, in array order, and any
      ' other returned descriptors after them alphabetically. For example, if Sequences or
      ' BillMeUser were returned, they would follow LoginTried.
      Return ReturnValue.Sort(order)
    End Function
#End Region

  End Class

End Namespace
