' Guards changes to an article author's customer link and article link on the generated base.
' Setting the master or sub customer number stores the new value and forces the AuthorCustomer
' child to reload. The change is kept only if that customer exists and is either active or has
' status DECEASED, and the customer's LabelName is then copied into AuthorName. Otherwise the
' previous numbers are put back. SubArticleId may change only while the author is Created, and it
' raises or clears an article-missing issue depending on whether the article is found.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
    <Serializable()> _
    Public Class SubscriptionArticleAuthor
        Inherits Generated.SubscriptionInfo.SubscriptionArticleAuthor

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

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
#End Region

#Region "Overridden Properties"
        Public Overrides Property AuthorMasterCustomer() As String
            Get
                Return MyBase.AuthorMasterCustomer
            End Get
            Set(ByVal Value As String)
                Dim CustomerNumber As String = MyBase.AuthorMasterCustomer
                ' Both numbers are saved first because the new master resets the sub customer to
                ' 0, and a rejected customer has to restore the pair exactly as it was.
                Dim PreviousSubCustomer As Integer = MyBase.AuthorSubCustomer
                ' An empty value leaves the author unchanged.
                If Value.Length > 0 Then
                    MyBase.AuthorMasterCustomer = Value
                    ' This call goes through the overridden AuthorSubCustomer setter, but with 0
                    ' its lookup is skipped. Only one customer check runs: for the new master with
                    ' sub customer 0.
                    AuthorSubCustomer = 0
                    RefreshChildObject("AuthorCustomer")
                    If AuthorCustomer Is Nothing Then
                        MyBase.AuthorMasterCustomer = CustomerNumber
                        MyBase.AuthorSubCustomer = PreviousSubCustomer
                    ElseIf AuthorCustomer.IsCustomerActive OrElse AuthorCustomer.CustomerStatusCodeString = "DECEASED" Then
                        AuthorName = AuthorCustomer.LabelName
                    Else
                        MyBase.AuthorMasterCustomer = CustomerNumber
                        MyBase.AuthorSubCustomer = PreviousSubCustomer
                    End If
                End If

            End Set
        End Property

        Public Overrides Property AuthorSubCustomer() As Integer
            Get
                Return MyBase.AuthorSubCustomer
            End Get
            Set(ByVal Value As Integer)
                Dim SubCustomerNumber As String = MyBase.AuthorSubCustomer
                MyBase.AuthorSubCustomer = Value
                ' A sub customer of 0, or any value while the master is empty, is stored without a
                ' lookup, so it is never rejected.
                If AuthorMasterCustomer.Length > 0 AndAlso Value > 0 Then
                    RefreshChildObject("AuthorCustomer")
                    If AuthorCustomer Is Nothing Then
                        MyBase.AuthorSubCustomer = SubCustomerNumber
                    ElseIf AuthorCustomer.IsCustomerActive OrElse AuthorCustomer.CustomerStatusCodeString = "DECEASED" Then
                        AuthorName = AuthorCustomer.LabelName
                    Else
                        MyBase.AuthorSubCustomer = SubCustomerNumber
                    End If
                End If
            End Set
        End Property

        Public Overrides Property SubArticleId() As Long
            Get
                Return CType(Getter("SubArticleId"), Long)
            End Get
            Set(ByVal Value As Long)
                If ObjectState = Enumerations.BusinessObjectState.Created Then
                    Setter("SubArticleId", Value)
                    RefreshChildObject("Article")
                    If Article Is Nothing Then
                        ValidationIssues.Add(New ArticleDoesNotExistIssue(Me, SubArticleId))
                    Else
                        Dim Key As String = ArticleDoesNotExistIssue.GetKey(Me)
                        If ValidationIssues.Contains(Key) Then ValidationIssues.Remove(Key)
                    End If
                End If
            End Set
        End Property
#End Region

#Region "Private Methods"
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Children(ChildObjectName) IsNot Nothing Then
                Children(ChildObjectName).IsFilled = False
            End If
        End Sub

#End Region
    End Class
End Namespace
