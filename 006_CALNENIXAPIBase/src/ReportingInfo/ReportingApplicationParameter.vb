Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Common

Namespace ReportingInfo
    ''' <summary>
    ''' Represents properties and methods for the APPLICATION_PARAMETER table.
    ''' </summary>
    <Serializable> _
    Public Class ReportingApplicationParameter
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplicationParameter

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
        Public Overrides Property DefaultValue() As String
            Get
                ' A date value is shown in the current culture. A midnight time is shown as the
                ' date alone, because the comparison is done as a Date and midnight equals
                ' Date.MinValue. Any other time keeps the full date and time.
                If Functions.IsDate(MyBase.DefaultValue) Then
                    Dim CompDateTime As Date = CType(MyBase.DefaultValue, Date)
                    If CompDateTime.ToShortTimeString = Date.MinValue Then
                        Return CompDateTime.ToShortDateString
                    Else
                        Return CompDateTime.ToString
                    End If
                Else
                    Return MyBase.DefaultValue
                End If
            End Get
            Set(ByVal Value As String)
                MyBase.DefaultValue = Value
                ' Only datatype "D" values that parse as dates are stored in invariant format.
                ' DatatypeCode must therefore be set before DefaultValue, or the raw text is
                ' stored.
                If StringsEqual(DatatypeCodeString, "D") AndAlso Functions.IsDate(Value) Then
                    MyBase.DefaultValue = Common.Functions.InvariantDateFormat(Value)
                Else
                    MyBase.DefaultValue = Value
                End If
            End Set
        End Property

#End Region

    End Class
End Namespace
