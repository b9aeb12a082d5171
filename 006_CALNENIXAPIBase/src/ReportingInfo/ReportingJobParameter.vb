Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Namespace ReportingInfo
    ''' <summary>
    ''' Represents Job parameters for TRS.
    ''' </summary>
    <Serializable> _
    Public Class ReportingJobParameter
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingJobParameter

#Region "  Constructors "

        ''' <summary>
        ''' The constructor for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New()
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param>
        ''' <param name="Row">Data fields to be loaded into the object.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Schema">Container class reference.</param>
        ''' <remarks>For use in Web Forms.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
            'Nothing required here
        End Sub

#End Region

#Region "  Methods "

#End Region

#Region "  Properties "
        ''' <remarks>If Parameter_Type is Date then Parameter_value is showing as 1/1/1970 some where</remarks>
        Public Overrides Property ParameterValue() As String
            Get
                ' Dates render as in ReportingApplicationParameter.DefaultValue, with a midnight
                ' time shown as the date alone.
                If Functions.IsDate(MyBase.ParameterValue) Then
                    Dim CompDateTime As Date = CType(MyBase.ParameterValue, Date)
                    If CompDateTime.ToShortTimeString = Date.MinValue Then
                        Return CompDateTime.ToShortDateString
                    Else
                        Return CompDateTime.ToString
                    End If
                Else
                    Return MyBase.ParameterValue
                End If
            End Get
            Set(ByVal Value As String)
                ' Stored as given, with no invariant date conversion, unlike
                ' ReportingApplicationParameter.DefaultValue.
                MyBase.ParameterValue = Value
            End Set
        End Property

#End Region

    End Class
End Namespace
