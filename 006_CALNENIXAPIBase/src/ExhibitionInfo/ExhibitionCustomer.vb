' Extends the generated exhibition customer with validation of its customer and contact
' identifiers, with defaults taken from the customer record when a row is built, and with point
' totals derived from its Points collection. The first read of any point total walks Points once
' and stores every sum in private fields, guarded by _PointsCached. SpaceCreditBalance is summed
' from SpaceCredits on first read and cached through a -1 sentinel. Neither cache is reset inside
' this class, so later changes to Points or SpaceCredits do not alter totals that have already
' been read.
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.CommunicationLayer
Imports System.Data
Imports CALNENIX.API.Core.DataUtilities
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo

Namespace ExhibitionInfo
<Serializable()> _
Public Class ExhibitionCustomer
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionCustomer

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, Byval context as System.Runtime.Serialization.StreamingContext)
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

#Region "Validations and Input Cleansing"

    Public Overrides Sub Validate()
        MyBase.Validate()
        ' The customer pair is always checked; the contact pair is checked only when
        ' ContactMasterCustomer is non-empty, so an exhibitor without a contact still validates.
        CustomerInfo.CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId")
        If Me.ContactMasterCustomer.Length > 0 Then
            CustomerInfo.CustomerValidator.Assert(Me, "ContactMasterCustomer", "ContactSubCustomer")
        End If
    End Sub

#End Region

#Region "AfterBuildRow"

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        'Microsoft oracle drive doesnt supper smallint type
        If Me.SourceRow("sub_customer_id") Is DBNull.Value Then
            Me.SubCustomerId = 0
        End If
        ' Each of the following defaults needs a customer with a primary address. If either is
        ' missing, the method stops here and leaves the address, address type, directory and
        ' signage fields as the base set them.
        Dim oCustomer As CALNENIX.API.CustomerInfo.ICustomer
        oCustomer = Me.Customer
        If oCustomer Is Nothing Then Exit Sub
        If oCustomer.PrimaryAddress Is Nothing Then Exit Sub
        Me.CustomerAddressId = oCustomer.PrimaryAddress.CustomerAddressId
        ' The address type arrives as a string on the customer address and is converted to a code
        ' object through this property's own code list.
        Me.AddressTypeCode = Me.AddressTypeCode.List(oCustomer.PrimaryAddress.AddressTypeCodeString).ToCodeObject()
        Me.DirectoryName = oCustomer.LabelName
        ' SignageName is copied from DirectoryName after it is set, so both start as the
        ' customer's label name.
        Me.SignageName = Me.DirectoryName

    End Sub
#End Region

#Region "Property Overrides"

    ''' <summary>
    ''' Every total except TotalShows goes through PopulateExhibitorTotalInformation, so whichever
    ''' total is read first fills all the cached sums at once.
    ''' </summary>
    Public Overrides ReadOnly Property TotalShowPoints() As Decimal
        Get
            PopulateExhibitorTotalInformation()
            Return _TotalShowPoints
        End Get
    End Property
    Public Overrides ReadOnly Property TotalSpacePoints() As Decimal
        Get
            PopulateExhibitorTotalInformation()
            Return _TotalSpacePoints
        End Get
    End Property
    Public Overrides ReadOnly Property TotalBonusPoints() As Decimal
        Get
            PopulateExhibitorTotalInformation()
            Return _TotalBonusPoints
        End Get
    End Property
    Public Overrides ReadOnly Property TotalPoints() As Decimal
        Get
            PopulateExhibitorTotalInformation()
            Return _TotalPoints
        End Get
    End Property
    ''' <summary>
    ''' TotalShows counts Points live on every read rather than using the cache.
    ''' </summary>
    Public Overrides ReadOnly Property TotalShows() As Decimal
        Get
            Return Me.Points.Count
        End Get
    End Property
    Public Overrides ReadOnly Property TotalViolations() As Decimal
        Get
            PopulateExhibitorTotalInformation()
            Return _TotalViolations
        End Get
    End Property
    ''' <summary>
    ''' Returns the average ValueFactor per point record, for example a summed ValueFactor of 9 over
    ''' 3 records gives 3. A sum of zero or less, or an empty Points collection, returns zero, which
    ''' also avoids dividing by zero. The sum is cached, but the divisor is read live.
    ''' </summary>
    Public Overrides ReadOnly Property PriorityValue() As Decimal
        Get
            PopulateExhibitorTotalInformation()
            If _PriorityValue > 0 AndAlso Me.Points.Count > 0 Then
                Return _PriorityValue / Me.Points.Count
            End If
            Return Decimal.Zero
        End Get
    End Property


    Private _TotalShowPoints As Decimal
    Private _TotalSpacePoints As Decimal
    Private _TotalBonusPoints As Decimal
    Private _TotalPoints As Decimal
    Private _TotalShows As Decimal
    Private _TotalViolations As Decimal
    Private _PriorityValue As Decimal
    Private _PointsCached As Boolean
    ''' <summary>
    ''' -1 marks the balance as not yet computed; the first read replaces it with the sum of
    ''' CreditAmount over SpaceCredits, starting from 0.
    ''' </summary>
    Private _SpaceCreditBalance As Decimal  = - 1D
    Public Overrides ReadOnly Property SpaceCreditBalance() As Decimal
        Get
            If _SpaceCreditBalance = -1 Then
                _SpaceCreditBalance = 0
                For Each oCredit As IExhibitionSpaceCredit In Me.SpaceCredits
                    _SpaceCreditBalance = _SpaceCreditBalance + oCredit.CreditAmount
                Next
            End If
            Return _SpaceCreditBalance
        End Get
    End Property

    ''' <summary>
    ''' The fields start at zero and are only added to, so the guard flag is what prevents a second
    ''' call from doubling the totals. An empty Points collection leaves every total at zero and
    ''' still marks the cache as filled.
    ''' </summary>
    Private Sub PopulateExhibitorTotalInformation()
        If _PointsCached Then Exit Sub
        For Each oExhibitorPointTotal As IExhibitionCustomerPoint In Me.Points
            With oExhibitorPointTotal
                _TotalShowPoints = _TotalShowPoints + .ShowPoints
                _TotalSpacePoints = _TotalSpacePoints + .SpacePoints
                _TotalBonusPoints = _TotalBonusPoints + .SpecialPoints
                _TotalViolations = _TotalViolations + .Violations
                _TotalPoints = _TotalPoints + .TotalPoints
                _PriorityValue = _PriorityValue + .ValueFactor
            End With
        Next
        _PointsCached = True
    End Sub

#End Region

End Class
End Namespace
