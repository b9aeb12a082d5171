Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' Read-only row of FND_EVENT_TEAM_VW linking a team to an event detail. Every property is
    ''' get-only, so values arrive only through the Getter store.
    ''' </summary>
    <Serializable(), Description("Fund Raising Event Team View")> _
    Public Class FundRaisingEventTeamView
         Inherits BusinessObject
         Implements IFundRaisingEventTeamView

        ' PUBLIC CONSTRUCTORS

		' Parameterless constructor for generic processing /*--{x-----}--*/
        Public Sub New()
            MyBase.New()
        End Sub

		' Single parameter constructor for generic processing /*--{x-----}--*/
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

		' Two parameter constructor for generic processing /*--{x-----}--*/
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

		' Schema constructor for creating methods to process SQL statements outside the scope of the object. /*--{x-----}--*/
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

		' Serialization constructor for NET remoting
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As System.Type Implements IFundRaisingEventTeamView.ContainerType
            Get
                ' Ties these rows to FundRaisingEventTeamViewList, whose schema defines the seven
                ' mapped columns.
                Return GetType(FundRaisingEventTeamViewList)
            End Get
        End Property


        ' PUBLIC PROPERTIES

		' FundRaisingEventTeamId /*--{x-----}--*/
		Public Overridable ReadOnly Property FundRaisingEventTeamId() As Long Implements IFundRaisingEventTeamView.FundRaisingEventTeamId
			Get
                Return CType(Getter("FundRaisingEventTeamId"),Long)
			End Get
		End Property

		' TeamName /*--{x-----}--*/
		Public Overridable ReadOnly Property TeamName() As String Implements IFundRaisingEventTeamView.TeamName
			Get
                Return CType(Getter("TeamName"),String)
			End Get
		End Property

#Region "Team Type Code"

		''' <summary>
		''' Team Type Code "object" (including code description/s).
		''' </summary>
		''' <value>ICode object</value>
		Public Overridable ReadOnly Property TeamTypeCode() As ICode Implements IFundRaisingEventTeamView.TeamTypeCode
			Get
                Return CType(Getter("TeamTypeCode"),ICode)
			End Get
		End Property

		''' <summary>
		''' Team Type Code internal value.
		''' </summary>
		''' <value>String</value>
		Public ReadOnly Property TeamTypeCodeString() As String Implements IFundRaisingEventTeamView.TeamTypeCodeString
			Get
                ' True requests the internal code value, giving the raw team type string instead
                ' of the ICode.
                Return CType(Getter("TeamTypeCode", True),String)
			End Get
		End Property

#End Region ' Team Type Code

		' LinkedCompanyMasterCustomerId /*--{x-----}--*/
		Public Overridable ReadOnly Property LinkedCompanyMasterCustomerId() As String Implements IFundRaisingEventTeamView.LinkedCompanyMasterCustomerId
			Get
                Return CType(Getter("LinkedCompanyMasterCustomerId"),String)
			End Get
		End Property

		' LinkedCompanySubCustomerId /*--{x-----}--*/
		Public Overridable ReadOnly Property LinkedCompanySubCustomerId() As Integer Implements IFundRaisingEventTeamView.LinkedCompanySubCustomerId
			Get
                Return CType(Getter("LinkedCompanySubCustomerId"),Integer)
			End Get
		End Property

		' LinkedCompanyName /*--{x-----}--*/
		Public Overridable ReadOnly Property LinkedCompanyName() As String Implements IFundRaisingEventTeamView.LinkedCompanyName
			Get
                Return CType(Getter("LinkedCompanyName"),String)
			End Get
		End Property

		' FundRaisingEventDetailId /*--{x-----}--*/
		Public Overridable ReadOnly Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventTeamView.FundRaisingEventDetailId
			Get
                ' Together with FundRaisingEventTeamId, this forms the key of the view row.
                Return CType(Getter("FundRaisingEventDetailId"),Long)
			End Get
		End Property


        ' PUBLIC CLASS METHODS

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim AttributeList(0) As Attribute
            ' Only display properties marked as bindable
            AttributeList(0) = New BindableAttribute(True)
            ' New String(6) declares 7 elements, one per mapped property. Adding a property means
            ' adding its name and raising the bound. TeamTypeCodeString is not listed.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventTeamView)), AttributeList).Sort(New String(6) {"FundRaisingEventTeamId","TeamName","TeamTypeCode","LinkedCompanyMasterCustomerId","LinkedCompanySubCustomerId","LinkedCompanyName","FundRaisingEventDetailId"})

        End Function

    End Class

End Namespace
