' Represents one general-ledger intercompany account record as a business object whose fields are
' read and written by name through the base class's Getter and Setter. The three code-typed
' columns (company number, debit account and credit account) each have a String companion. Each
' companion reads the same column through the Getter overload that takes True, and writes by
' turning its text into a code object through the column's current code list. The relation
' properties return the linked debit and credit account master records. The shared
' PropertyDescriptors function gives data binding the bindable properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Schema
Imports CALNENIX.Shared.Enumerations


Namespace GeneralLedgerInfo


    <Global.System.Serializable(),
        Global.System.ComponentModel.Description("GL Intercompany Account")>
    Public Class GLIntercompanyAccount
        Inherits CALNENIX.API.Core.BusinessObject
        Implements IGLIntercompanyAccount


        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so unlike the two-argument form the object is not
            ' attached to an existing DataRow of the container.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the standard signature, which the Serializable
        ''' attribute needs; all state is restored by the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Tells the base class which collection type holds objects of this class.
                Return GetType(GLIntercompanyAccounts)
            End Get
        End Property

#Region "Column Properties"

        Public Overridable Property OrganizationId As String Implements IGLIntercompanyAccount.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency values have no setter here, so callers can read them through
        ''' this class but cannot assign them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        Public Overridable Property CompanyNumber As ICode Implements IGLIntercompanyAccount.CompanyNumber
            Get
                Return Getter("CompanyNumber")
            End Get
            Set(ByVal Value As ICode)
                Setter("CompanyNumber", Value)
            End Set
        End Property

        Public Property CompanyNumberString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount.CompanyNumberString
            Get
                ' Uses the same column as CompanyNumber; passing True to Getter is the only thing
                ' that sets it apart from the typed getter.
                Return Getter("CompanyNumber", True)
            End Get
            Set(ByVal Value As String)
                ' Calls List on the current CompanyNumber, so that property must already hold a
                ' code object. The resolved code is then assigned through the typed property, so
                ' it goes through the same Setter call as a direct assignment.
                CompanyNumber = CompanyNumber.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property DebitAccount As ICode Implements IGLIntercompanyAccount.DebitAccount
            Get
                Return Getter("DebitAccount")
            End Get
            Set(ByVal Value As ICode)
                Setter("DebitAccount", Value)
            End Set
        End Property

        Public Property DebitAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount.DebitAccountString
            Get
                Return Getter("DebitAccount", True)
            End Get
            Set(ByVal Value As String)
                ' Same text-to-code step as CompanyNumberString, done against the current
                ' DebitAccount's list.
                DebitAccount = DebitAccount.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property CreditAccount As ICode Implements IGLIntercompanyAccount.CreditAccount
            Get
                Return Getter("CreditAccount")
            End Get
            Set(ByVal Value As ICode)
                Setter("CreditAccount", Value)
            End Set
        End Property

        Public Property CreditAccountString As String Implements CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount.CreditAccountString
            Get
                Return Getter("CreditAccount", True)
            End Get
            Set(ByVal Value As String)
                ' Same text-to-code step, done against the current CreditAccount's list, so
                ' CreditAccount must already be set.
                CreditAccount = CreditAccount.List(Value).ToCodeObject
            End Set
        End Property


#End Region

#Region "Relation Properties"

        ''' <summary>
        ''' Read-only relation, fetched by the base under the name "CreditAccountInfo" rather than
        ''' by this class.
        ''' </summary>
        Public Overridable ReadOnly Property CreditAccountInfo As IGLAccountMaster Implements IGLIntercompanyAccount.CreditAccountInfo
            Get
                Return Getter("CreditAccountInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property DebitAccountInfo As IGLAccountMaster Implements IGLIntercompanyAccount.DebitAccountInfo
            Get
                Return Getter("DebitAccountInfo")
            End Get
        End Property

#End Region

#Region "Subtype Properties"


#End Region

#Region "Helper Properties"


#End Region

#Region "Abstract Properties"


#End Region

#Region "Computed Properties"

        ''' <summary>
        ''' Although it sits under computed properties, this value is stored and read through the
        ''' same name-keyed Getter and Setter as the column properties.
        ''' </summary>
        Public Overridable Property ExternalCompanyNumber As String Implements IGLIntercompanyAccount.ExternalCompanyNumber
            Get
                Return Getter("ExternalCompanyNumber")
            End Get
            Set(ByVal Value As String)
                Setter("ExternalCompanyNumber", Value)
            End Set
        End Property


#End Region

#Region "Errors"
#End Region

#Region "Messages"

#End Region

#Region "Overridable Interface Properties for Databind Support"

#End Region

#Region "Overridable Methods"


#End Region

#Region "Abstract Methods"


#End Region


#Region "Validation Functions"

#End Region

#Region "Business Functions"

#End Region

#Region "Scripting Functions"

#End Region

#Region "Static Public Functions"

        Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' A one-element attribute array holding BindableAttribute(True), passed to the type
            ' cache together with the API type.
            Dim Attributes(0) As Attribute
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Sets the order of the returned descriptors; it names only the typed columns and
            ' ExternalCompanyNumber, not the String companions or the relation properties.
            Dim Properties As String() = {"OrganizationId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CompanyNumber", "DebitAccount", "CreditAccount", "ExternalCompanyNumber"}

            ' Looks up the API type registered for the interface, which need not be this class,
            ' then sorts its properties into the order above.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccount)), Attributes).Sort(Properties)
        End Function

#End Region

    End Class

End Namespace
