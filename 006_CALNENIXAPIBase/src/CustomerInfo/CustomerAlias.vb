' Extends the generated customer alias so that the alias with sequence 0, the primary alias,
' cannot be deleted or edited once saved. New rows take the next sequence after the customer's
' other aliases. The search-name and alias-code setters share IsRowSavedAndDefault, which raises
' CannotModifyAliasIssue when it blocks a change.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated.CustomerInfo


Namespace CustomerInfo

    <Serializable()> _
    Partial Public Class CustomerAlias
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAlias

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary> 
        ''' Public constructor that uses a container to create the object 
        ''' </summary> 
        ''' <param name="Container">Containing object collection</param> 
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)

            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Overrides"

        Protected Overrides Sub BuildRow()
            'Initialize all of the properties, as required.

            MyBase.BuildRow()
            ' Example: other aliases numbered 0, 1 and 3 give 4. GetMaxSeq returns -1 when there
            ' are no other aliases or when the search names match, which gives 0.
            Me.CustomerAliasSeq = GetMaxSeq() + 1

        End Sub

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' Only saved rows are protected, so a new row with sequence 0 falls through to the
                ' base rule.
                If Me.IsNewObjectFlag = False AndAlso Me.CustomerAliasSeq = 0 Then
                    CannotDeletePrimaryAliasIssue.Assert(True, Me)
                    Return False
                End If

                Return MyBase.CanDelete
            End Get
        End Property

#End Region

#Region "Property Overrides"

        Private Function IsRowSavedAndDefault() As Boolean
            ' Returns True, after raising the issue, only for a Saved or Updated row with sequence
            ' 0.
            If Me.ObjectState = BusinessObjectState.Saved OrElse _
               Me.ObjectState = BusinessObjectState.Updated Then
                'Can't change the primary alias
                If Me.CustomerAliasSeq = 0 Then
                    CannotModifyAliasIssue.Assert(True, Me)
                    Return True
                End If
            End If

            Return False
        End Function
        Private Function GetMaxSeq() As Integer

            Dim oCustomerAlias As ICustomerAlias = Nothing
            Dim iMaxSeq As Integer = -1

            If Not Me.Customer Is Nothing AndAlso Not Me.Customer.SearchName = Me.SearchName Then
                For Each oCustomerAlias In Me.Customer.Aliases
                    ' The alias itself is skipped, so its own sequence never counts toward the
                    ' maximum.
                    If Not oCustomerAlias Is Me AndAlso oCustomerAlias.CustomerAliasSeq > iMaxSeq Then
                        iMaxSeq = oCustomerAlias.CustomerAliasSeq
                    End If
                Next

            End If

            Return iMaxSeq
        End Function
        Public Overrides Property SearchName() As String
            Get
                Return MyBase.SearchName
            End Get
            Set(ByVal value As String)
                Dim strOldVal As String = MyBase.SearchName

                ' The value is written first and put back when blocked, so the base setter runs
                ' twice on a refused change.
                MyBase.SearchName = value

                If IsRowSavedAndDefault() Then
                    MyBase.SearchName = strOldVal
                    Exit Property
                End If

            End Set
        End Property

        Public Overrides Property AliasCode() As ICode
            Get
                Return MyBase.AliasCode
            End Get
            Set(ByVal value As ICode)

                ' Here the check comes before the write, so a blocked value never reaches the base
                ' setter.
                If IsRowSavedAndDefault() Then
                    Exit Property
                End If

                MyBase.AliasCode = value

            End Set
        End Property
#End Region
    End Class

End Namespace
