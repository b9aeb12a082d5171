Option Strict Off

#Region " Option Statements "
 
#End Region

#Region " Namespace Imports "
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Interfaces
#End Region

Namespace FundRaisingInfo

<Serializable(),  _
    Description("FundRaising Team")>   _
Public Class FundRaisingTeam
	Inherits BusinessObject
    Implements IFundRaisingTeam
#Region " Constructors "

	''' <summary>
	''' Public default constructor.  
	''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()

        MyBase.New()
    End Sub

	''' <summary>
	''' Public constructor specifying the Container
	''' </summary>
    ''' <param name="Container">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
	Public Sub New(ByVal Container As IBusinessObjectCollection)

		MyBase.New(Container)
				
	End Sub
	
	''' <summary>
	''' Public Constructor specifying the Container and the DataRow
	''' </summary>
    ''' <param name="Container">
    ''' </param>
    ''' <param name="Row">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

		MyBase.New(Container, Row)
		
	End Sub


	''' <summary>
	''' Public constructor specifying the schema
	''' </summary>
	''' <param name="Schema"></param>
	''' <remarks></remarks>
	Public Sub New(ByVal Schema As ISchema)

		MyBase.New(Schema)
    End Sub

	''' <summary>
	''' Public constructor specifying serialization information
	''' </summary>
	''' <param name="info"></param>
	''' <param name="context"></param>
	''' <remarks></remarks>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Deserialization of this Serializable type passes through this signature, so it must stay
		' if saved teams are to be restored.
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Public Overrides "

	''' <summary>
	''' Defines the Container Type, used by <see cref="Server.ServiceAgent.LoadCollection">Collection Factory methods</see>.
	''' </summary>
	''' <value>Type</value>    
	''' <remarks></remarks>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Collection factory methods use this type to hold loaded teams, so it must remain a
			' collection of this record type.
			Return GetType(FundRaisingTeams)
		End Get
	End Property
	
#End Region
	
#Region " Public Properties "

    ''' <summary>
    ''' OrganizationId
    ''' </summary>
    ''' <value> System.String</value>
    ''' <returns> System.String</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property OrganizationId() As String Implements IFundRaisingTeam.OrganizationId
		Get
            ' Each string key is the stored field name; renaming a property means changing its key
            ' here and in PropertyDescriptors.
            Return CType(Getter("OrganizationId"),String)
		End Get
		Set(ByVal Value As String)
            Setter("OrganizationId", Value)
		End Set
	End Property	 
	
    ''' <summary>
    ''' OrganizationUnitId
    ''' </summary>
    ''' <value> System.String</value>
    ''' <returns> System.String</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingTeam.OrganizationUnitId
		Get
            Return CType(Getter("OrganizationUnitId"),String)
		End Get
		Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
		End Set
	End Property	 
	
    ''' <summary>
    ''' Team
    ''' </summary>
    ''' <value> System.String</value>
    ''' <returns> System.String</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property Team() As String Implements IFundRaisingTeam.Team
		Get
            Return CType(Getter("Team"),String)
		End Get
		Set(ByVal Value As String)
            Setter("Team", Value)
		End Set
	End Property	 
	
    ''' <summary>
    ''' Description
    ''' </summary>
    ''' <value> System.String</value>
    ''' <returns> System.String</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property Description() As String Implements IFundRaisingTeam.Description
		Get
            Return CType(Getter("Description"),String)
		End Get
		Set(ByVal Value As String)
            Setter("Description", Value)
		End Set
	End Property	 
	
    ''' <summary>
    ''' ActiveFlag
    ''' </summary>
    ''' <value> System.Boolean</value>
    ''' <returns> System.Boolean</returns>
    ''' <remarks></remarks> 
    <BindableAttribute(True)> _
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements IFundRaisingTeam.ActiveFlag
		Get
            ' With Option Strict Off, CType of Nothing to Boolean yields False, so an unset flag
            ' reads as inactive.
            Return CType(Getter("ActiveFlag"),Boolean)
		End Get
	End Property
	
    ''' <summary>
    ''' TeamClassCode
    ''' </summary>
    ''' <value> CALNENIX.API.Core.ICode</value>
    ''' <returns> CALNENIX.API.Core.ICode</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property TeamClassCode() As ICode Implements IFundRaisingTeam.TeamClassCode
		Get
            Return CType(Getter("TeamClassCode"),ICode)
		End Get
		Set(ByVal Value As ICode)
            Setter("TeamClassCode", Value)
		End Set
	End Property	 
	
	<BindableAttribute(True)> _
    Public Property TeamClassCodeString() As String Implements IFundRaisingTeam.TeamClassCodeString
		Get
            ' This reads the same stored field as TeamClassCode, cast to String, so the two
            ' properties always show the same value.
            Return CType(Getter("TeamClassCode", True),String)
		End Get
		Set(ByVal Value As String)
            ' Reads the current TeamClassCode first and looks Value up in that code's own list, so
            ' a class code must already be present before a string is assigned.
            Me.TeamClassCode = Me.TeamClassCode.List(Value).ToCodeObject
		End Set
	End Property	 
	
    ''' <summary>
    ''' BeginDate
    ''' </summary>
    ''' <value> System.DateTime</value>
    ''' <returns> System.DateTime</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property BeginDate() As DateTime Implements IFundRaisingTeam.BeginDate
		Get
            ' CType of Nothing to DateTime yields DateTime.MinValue, so an unset date reads as
            ' MinValue rather than failing.
            Return CType(Getter("BeginDate"),DateTime)
		End Get
		Set(ByVal Value As DateTime)
            Setter("BeginDate", Value)
		End Set
	End Property	 
	
    ''' <summary>
    ''' EndDate
    ''' </summary>
    ''' <value> System.DateTime</value>
    ''' <returns> System.DateTime</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable Property EndDate() As DateTime Implements IFundRaisingTeam.EndDate
		Get
            Return CType(Getter("EndDate"),DateTime)
		End Get
		Set(ByVal Value As DateTime)
            Setter("EndDate", Value)
		End Set
	End Property	 
	
    ''' <summary>
    ''' AddedBy
    ''' </summary>
    ''' <value> System.String</value>
    ''' <returns> System.String</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingTeam.AddedBy
		Get
            Return CType(Getter("AddedBy"),String)
		End Get
	End Property
	
    ''' <summary>
    ''' AddedOn
    ''' </summary>
    ''' <value> System.DateTime</value>
    ''' <returns> System.DateTime</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFundRaisingTeam.AddedOn
		Get
            Return CType(Getter("AddedOn"),DateTime)
		End Get
	End Property
	
    ''' <summary>
    ''' ChangedBy
    ''' </summary>
    ''' <value> System.String</value>
    ''' <returns> System.String</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingTeam.ChangedBy
		Get
            Return CType(Getter("ChangedBy"),String)
		End Get
	End Property
	
    ''' <summary>
    ''' ChangedOn
    ''' </summary>
    ''' <value> System.DateTime</value>
    ''' <returns> System.DateTime</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFundRaisingTeam.ChangedOn
		Get
            Return CType(Getter("ChangedOn"),DateTime)
		End Get
	End Property
	
    ''' <summary>
    ''' ConcurrencyId
    ''' </summary>
    ''' <value> System.Int64</value>
    ''' <returns> System.Int64</returns>
    ''' <remarks></remarks> 
    <BindableAttribute(True)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingTeam.ConcurrencyId
		Get
            ' CType of Nothing to Long yields 0.
            Return CType(Getter("ConcurrencyId"),Long)
		End Get
	End Property
	
    ''' <summary>
    ''' FundRasingCredits
    ''' </summary>
    ''' <value> CALNENIX.API.FundRaisingInfo.IFundRaisingCredits</value>
    ''' <returns> CALNENIX.API.FundRaisingInfo.IFundRaisingCredits</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property FundRasingCredits() As IFundRaisingCredits Implements IFundRaisingTeam.FundRasingCredits
		Get
            ' The key must match the stored field name exactly as spelled.
            Return CType(Getter("FundRasingCredits"),IFundRaisingCredits)
		End Get
	End Property
	
    ''' <summary>
    ''' Solicitors
    ''' </summary>
    ''' <value> CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams</value>
    ''' <returns> CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property Solicitors() As IFundRaisingCustomerSolicitorTeams Implements IFundRaisingTeam.Solicitors
		Get
            Return CType(Getter("Solicitors"),IFundRaisingCustomerSolicitorTeams)
		End Get
	End Property
	
    ''' <summary>
    ''' CurrentSolicitors
    ''' </summary>
    ''' <value> CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams</value>
    ''' <returns> CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams</returns>
    ''' <remarks></remarks> 
	<BindableAttribute(true)> _
    Public Overridable ReadOnly Property CurrentSolicitors() As IFundRaisingCustomerSolicitorTeams Implements IFundRaisingTeam.CurrentSolicitors
		Get
            Return CType(Getter("CurrentSolicitors"),IFundRaisingCustomerSolicitorTeams)
		End Get
	End Property
	
#End Region

#Region " Public Methods "
 
    ''' <summary>
    ''' Not Implemented
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Sub RefreshCurrentSolicitorsList() Implements IFundRaisingTeam.RefreshCurrentSolicitorsList
        ' Calling this method on this class always throws; a subclass must override it before it
        ' can be used.
        Throw New NotImplementedException(" RefreshCurrentSolicitorsList is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Not Implemented
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function AddSolicitor() As IFundRaisingCustomerSolicitorTeam Implements IFundRaisingTeam.AddSolicitor
        ' Always throws here; only an override can add a solicitor.
        Throw New NotImplementedException(" AddSolicitor is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Not Implemented
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function RemoveSolicitor(ByVal UniqueId As System.Int32) As Boolean Implements IFundRaisingTeam.RemoveSolicitor
        ' Always throws here; only an override can remove a solicitor.
        Throw New NotImplementedException(" RemoveSolicitor is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
#End Region
 
#Region " Shared Methods "
 
    ''' <summary>
    ''' Initializes Property Descriptors for UI
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' This must equal the number of names placed in OrderedList below; adding a column means
        ' raising it and adding an entry, or the assignment runs past the array bound.
        Const PROPERTY_COUNT As Integer = 13
        ' Bound 0 gives a one-element array holding the single attribute filter.
        Dim BindableAttributes(0) As System.Attribute
        ' In Visual Basic the bound is the upper index, so this gives 13 slots, indices 0 to 12.
        Dim OrderedList(PROPERTY_COUNT - 1) As String
        Dim Descriptors As System.ComponentModel.PropertyDescriptorCollection

        ' These names must match the keys used by the property getters; only scalar fields are
        ' listed, not the bindable collections or TeamClassCodeString.
        OrderedList(0) = "OrganizationId"
        OrderedList(1) = "OrganizationUnitId"
        OrderedList(2) = "Team"
        OrderedList(3) = "Description"
        OrderedList(4) = "ActiveFlag"
        OrderedList(5) = "TeamClassCode"
        OrderedList(6) = "BeginDate"
        OrderedList(7) = "EndDate"
        OrderedList(8) = "AddedBy"
        OrderedList(9) = "AddedOn"
        OrderedList(10) = "ChangedBy"
        OrderedList(11) = "ChangedOn"
        OrderedList(12) = "ConcurrencyId"

        ' Passed as the filter to the type cache, so only members marked Bindable(True) are
        ' described.
        BindableAttributes(0) = New BindableAttribute(True)

        ' The type is resolved from the IFundRaisingTeam interface, so the properties described
        ' are those of the type registered for that interface.
        Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingTeam)), BindableAttributes)
        ' The result follows OrderedList order, which sets the column order on data-bound screens.
        Return Descriptors.Sort(OrderedList)

    End Function
#End Region

End Class

#Region " FundRaisingTeams Collection "

#End Region

End Namespace
