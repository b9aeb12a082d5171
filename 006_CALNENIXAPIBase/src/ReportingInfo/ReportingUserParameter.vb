Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Common
Imports CALNENIX.Shared

Namespace ReportingInfo
  <Serializable()>
  Public Class ReportingUserParameter
    Inherits CALNENIX.API.Generated.ReportingInfo.ReportingUserParameter

#Region "Constructors"

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="info">serialization info</param>
    ''' <param name="context">serialization context</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Container">the reporting user parameter collection that contains this object</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      MyBase.New(Container)

    End Sub

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="Container">The reporting user parameter collection that contains this object</param>
    ''' <param name="Row">The datarow that represents this object</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Schema">the schema for this object</param>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

      MyBase.New(Schema)

    End Sub

#End Region ' Constructors

#Region "Properties"

    Public Overrides ReadOnly Property DisplayOrder() As Integer
      Get
        ' Display order comes from the application parameter with the same name. It is 0 when none
        ' matches.
        Dim iParamBase As IReportingApplicationParameter = CType(Me.ApplicationParameters.FindObject("ParameterName", Me.ParameterName), IReportingApplicationParameter)
        If iParamBase IsNot Nothing Then
          Return iParamBase.DisplayOrder
        End If
      End Get
    End Property

    Public Overrides Property DefaultValue() As String
      Get
        Dim DateVal As Date
        Dim datatype As String = If(GetApplParameter(Me.ParameterName) IsNot Nothing, GetApplParameter(Me.ParameterName).DatatypeCodeString, String.Empty)

        'try to get the time portion of the date and if it is 12:00 am then display only the date otherwise display both
        If Not String.IsNullOrEmpty(datatype) AndAlso Utilities.StringsEqual(datatype, "D") AndAlso IsDate(MyBase.DefaultValue) Then
          DateVal = CDate(MyBase.DefaultValue)
          ' Midnight parses back as Date.MinValue, so a midnight value shows only its date.
          If CDate(DateVal.ToShortTimeString) = Date.MinValue Then
            Return DateVal.ToShortDateString
          Else
            Return DateVal.ToString
          End If
        Else
          Return MyBase.DefaultValue
        End If
      End Get
      Set(ByVal Value As String)
        'If the datatype is date then set invariant format
        If IsDate(Value) AndAlso GetApplParameter(Me.ParameterName) IsNot Nothing AndAlso StringsEqual(GetApplParameter(Me.ParameterName).DatatypeCodeString, "D") Then
          ' Stored in invariant format, so reading it back does not depend on the user's culture.
          ' Other values are stored as given.
          MyBase.DefaultValue = InvariantDateFormat(CDate(Value))
        Else
          MyBase.DefaultValue = Value
        End If
      End Set
    End Property

    Public Overrides Property HelpText() As String
      Get
        ' Falls back to the application parameter's help text, so only a user-specific override is
        ' ever stored.
        If MyBase.HelpText.Length > 0 Then
          Return MyBase.HelpText
        ElseIf Me.ParameterName.Length > 0 AndAlso GetApplParameter(Me.ParameterName) IsNot Nothing Then
          Return GetApplParameter(Me.ParameterName).HelpText
        Else
          Return ""
        End If

      End Get
      Set(ByVal Value As String)
        ' Stores only non-empty text that differs from both the current value and the application
        ' text. Repeating the default text therefore creates no override, and an empty value never
        ' clears one.
        If Value.Length > 0 AndAlso
           Not StringsEqual(MyBase.HelpText, Value) AndAlso
           (GetApplParameter(Me.ParameterName) Is Nothing OrElse Not StringsEqual(GetApplParameter(Me.ParameterName).HelpText, Value)) Then
          MyBase.HelpText = Value
        End If
      End Set
    End Property

    Public Overrides ReadOnly Property ListSQL() As String
      Get
        Dim oEntity As IBusinessObject
        Dim iAppParams As IReportingApplicationParameters = Nothing
        oEntity = Nothing
        Dim lstSQL As String = String.Empty

        iAppParams = ApplicationParameters

        If iAppParams IsNot Nothing AndAlso iAppParams.Count > 0 Then
          oEntity = iAppParams.FindObject("ParameterName", Me.ParameterName)
        End If

        If oEntity IsNot Nothing Then
          lstSQL = CType(oEntity, IReportingApplicationParameter).ListSql
          ' Text containing "#" is passed to the container for processing, so the container must
          ' be an IReportingUserParameters. With no matching application parameter the result is
          ' an empty string.
          If lstSQL <> String.Empty AndAlso lstSQL.IndexOf("#") > -1 Then
            lstSQL = CType(Me.Container, CALNENIX.API.ReportingInfo.IReportingUserParameters).GetProcessedListSQL(lstSQL)
          End If
        End If

        Return lstSQL
      End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' gets the reporting application Parameter object for the specified Parameter
    ''' </summary>
    ''' <returns>reportingApplParameter object</returns>
    Private Function GetApplParameter(ByVal ParamName As String) As IReportingApplicationParameter

      Return CType(ApplicationParameters.FindObject("ParameterName", ParamName), IReportingApplicationParameter)

    End Function

#End Region ' Methods

  End Class
End Namespace
