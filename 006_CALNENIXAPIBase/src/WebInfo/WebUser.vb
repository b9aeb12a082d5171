' Adds web-user rules to the generated web user. A user ID is rejected if another customer already
' holds it. Passwords are checked against a configured pattern and a 30-character limit. Setting
' the master or sub customer ID on an unsaved row derives a user ID from the customer's primary
' email address or ID and assigns a random password, and both assignments go through the checking
' setters. The customer is taken from the parent object when that object is a customer; otherwise
' it is looked up by the two IDs.
Imports System.Text.RegularExpressions

Namespace WebInfo
<Serializable()>
Public Class WebUser
    Inherits CALNENIX.API.Generated.WebInfo.WebUser


#Region "CONSTRUCTORS"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
        ' Rows added to a collection start their directory date on the current server date, with
        ' the time dropped.
        Me.DirectoryStartDate = CALNENIX.[Global].App.ServerDateTime.Date
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "PROPERTIES and METHODS"
#Region "BEHAVIOR"
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' Customer ID checks run here only when the web user has a parent that is not a customer.
        ' Under a customer parent, the IDs are not checked here.
        If Me.ParentObject IsNot Nothing _
            AndAlso Not TypeOf Me.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer Then
            CALNENIX.API.Base.CustomerInfo.CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
        End If
    End Sub

    Public Overrides Property MasterCustomerId As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(ByVal Value As String)
            MyBase.MasterCustomerId = Value

            ' Setting the master ID may fill in a user ID and password for a new row;
            ' DefaultInfoForNewRecords decides when it does nothing.
            Call DefaultInfoForNewRecords()
        End Set
    End Property
    Public Overrides Property SubCustomerId As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(value As Integer)
            MyBase.SubCustomerId = value

            ' On unsaved rows credentials are cleared first so that DefaultInfoForNewRecords sees an
            ' empty UserId and builds new ones for the new sub customer.
            If Me.SourceRow.RowState = DataRowState.Added OrElse Me.SourceRow.RowState = DataRowState.Detached Then
                Me.UserId = ""
                Me.Password = ""
            End If

            Call DefaultInfoForNewRecords()
        End Set
    End Property

    ''' <summary>
    ''' Hold the IDs of the customer that already owns a requested user ID. CheckForDuplicateUserId
    ''' sets them, and they are passed to the duplicate issue.
    ''' </summary>
    Private _DuplicateMasterCustomerId As String = System.String.Empty
    Private _DuplicateSubCustomerId As Int32

    Public Overrides Property UserId As String
        Get
            Return MyBase.UserId
        End Get
        Set(ByVal Value As String)
            Dim IsDuplicateUserId As Boolean = CheckForDuplicateUserId(Value)

            ' The issue is asserted first with False and then with the real result. A duplicate
            ' value is not stored; only a property change notice is raised.
            SameUserIDIssue.Assert(False, Me, _DuplicateMasterCustomerId, _DuplicateSubCustomerId)
            SameUserIDIssue.Assert(IsDuplicateUserId, Me, _DuplicateMasterCustomerId, _DuplicateSubCustomerId)

            If Not IsDuplicateUserId Then
                MyBase.UserId = Value
            Else
                NotifyPropertyChanged("UserId")
            End If
        End Set
    End Property
    Public Overrides Property Password As String
        Get
            Return MyBase.Password
        End Get
        Set(ByVal Value As String)
            Dim IsValid As Boolean
            Dim PasswordLengthValid As Boolean
            Dim validationMask As String

            Dim msPasswordSelectMethod As String
            msPasswordSelectMethod = "RANDOM"

            If IsNewObjectFlag AndAlso CALNENIX.Common.Utilities.StringsEqual(msPasswordSelectMethod, "LASTNAME") Then
                IsValid = True
            Else
                ' A value that does not match the configured pattern raises the password standard
                ' issue and is not stored.
                validationMask = CALNENIX.[Global].App.ApplicationRuntimeParameters.PasswordValidationMask

                ' With no mask configured any password is accepted.
                If Not String.IsNullOrEmpty(validationMask) Then
                    IsValid = System.Text.RegularExpressions.Regex.IsMatch(Value, validationMask)

                    CALNENIX.API.Base.PersonaSecurityInfo.PasswordSecurityStandardIssue.Assert(Not IsValid, Me)
                Else
                    IsValid = True
                End If
            End If

            If IsValid Then

                ' Accepted passwords longer than 30 characters are cut to their first 30, so a
                ' 35-character value keeps characters 1 to 30. The length issue is raised only for
                ' objects in the added state; others are truncated silently.
                If Value.Length > 30 Then
                    Value = Value.Substring(0, 30)
                    PasswordLengthValid = False
                Else
                    PasswordLengthValid = True
                End If

                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.AddedState Then
                    PasswordLengthIssue.Assert(Not PasswordLengthValid, Me)
                End If

                MyBase.Password = Value

            Else
                NotifyPropertyChanged("Password")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Acts only on unsaved rows (added or detached) that have no user ID yet and whose customer
    ''' can be found.
    ''' </summary>
    Private Sub DefaultInfoForNewRecords()
        Dim oCustomer As CALNENIX.API.CustomerInfo.ICustomer = CustomerRecord

        If Me.SourceRow.RowState <> DataRowState.Added AndAlso Me.SourceRow.RowState <> DataRowState.Detached Then
            Exit Sub
        End If

        If Me.UserId.Length > 0 Then
            Exit Sub
        End If

        If oCustomer Is Nothing Then
            Exit Sub
        End If

        ' With no email, MasterCustomerId M100 and SubCustomerId 3 give the user ID M1003; with
        ' SubCustomerId 0 the result is just M100.
        Dim lstrNewName As String = oCustomer.PrimaryEmailAddress

        If lstrNewName.Length = 0 Then
            lstrNewName = Me.MasterCustomerId
        End If

        If Me.SubCustomerId <> 0 Then
            lstrNewName = lstrNewName & Me.SubCustomerId
        End If

        ' Goes through the UserId setter, so a name already used by another customer is rejected
        ' there.
        Me.UserId = lstrNewName

        ' The default password is a random one from the password generator's template.
        Me.Password = RandomPasswordGenerator.GeneratePassword()
    End Sub

    ''' <summary>
    ''' Queries WEB_USER for rows with the given user ID. A row counts as a duplicate only if its
    ''' master customer ID differs from this user's, so other sub customers of the same master may
    ''' share the ID. With several such rows, the last one's IDs are kept. A failed or empty query
    ''' returns False.
    ''' </summary>
    Private Function CheckForDuplicateUserId(ByVal UserId As String) As Boolean
        Dim IsDuplicateUserId As Boolean = False

        Dim oSelectRequest As CALNENIX.SqlObjects.ISelectRequest = Nothing

        oSelectRequest = New CALNENIX.SqlObjects.SelectRequest("oGetRequest")

        oSelectRequest.Tables.Add("WEB_USER")
        oSelectRequest.Tables("WEB_USER").ResultColumns.Add("MASTER_CUSTOMER_ID", "MasterCustomerId")
        oSelectRequest.Tables("WEB_USER").ResultColumns.Add("SUB_CUSTOMER_ID", "SubCustomerId")
        oSelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("WEB_USER", "USER_ID", "USER_ID", UserId))

        Dim oResult As CALNENIX.SqlObjects.IQueryResult
        oResult = CALNENIX.[Global].App.Execute(oSelectRequest)

        If (Not oResult Is Nothing) AndAlso oResult.Success AndAlso oResult.DataSet.Tables(0).Rows.Count >= 1 Then
            For Each Row As DataRow In oResult.DataSet.Tables(0).Rows
                If Not CALNENIX.Common.Utilities.StringsEqual(MasterCustomerId, CStr(Row("MasterCustomerId"))) Then
                    _DuplicateMasterCustomerId = CStr(Row("MasterCustomerId"))
                    _DuplicateSubCustomerId = CInt(Row("SubCustomerId"))

                    IsDuplicateUserId = True
                End If

            Next
        End If

        Return IsDuplicateUserId
    End Function
#End Region

#Region "RELATIONSHIPS"
    Private ReadOnly Property CustomerRecord() As CALNENIX.API.CustomerInfo.ICustomer
        Get
            Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers = Nothing

            'If the Parent is the Customer object then just return it, there is 
            'no point in doing a FIND on an unsaved collection
            If Not Container.ParentObject Is Nothing _
               AndAlso TypeOf Container.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer Then
                Return DirectCast(Container.ParentObject, CALNENIX.API.CustomerInfo.ICustomer)
            Else
                ' Otherwise the customer is fetched by this web user's master and sub customer
                ' IDs, and only the first match is used. Returns Nothing when no customer matches.
                oCustomers = DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)

                With oCustomers
                    .Filter.Add("MasterCustomerID", CALNENIX.Enumerations.QueryOperatorEnum.EqualTo, Me.MasterCustomerId)
                    .Filter.Add("SubCustomerID", CALNENIX.Enumerations.QueryOperatorEnum.EqualTo, SubCustomerId.ToString)
                    .Fill()

                    If .Count > 0 Then
                        Return oCustomers(0)
                    End If
                End With

                Return Nothing
            End If
        End Get
    End Property
#End Region
#End Region
End Class
End Namespace
