' Wraps the generated metadata-view business object and adds synchronisation of its view columns
' with the database. SynchronizeWithDB builds a stored-procedure request from the object's
' Application and ViewName plus the current user id, sends it through App.Execute, and checks the
' result's Success. An unsuccessful response is reported through the Boolean return value and an
' entry in ValidationIssues rather than an exception. The object's own fields are read but never
' changed by the call.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace ApplicationInfo
    
    <Serializable()>
    Public Class ApplicationMetadataView
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationMetadataView

#Region " Class Implementation "


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

        ''' <summary>
        ''' Runs the synchronising procedure for this application and view as the current user. On
        ''' failure it records one DatabaseErrorIssue with each validation message on its own line
        ''' and returns False.
        ''' </summary>
        Public Overrides Function SynchronizeWithDB() As Boolean
            Dim spRequest As New SqlObjects.StoredProcedureRequest("usp_Synchronize_App_Meta_View_Column")
            spRequest.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ip_Application", Application, ParameterDirection.Input))
            spRequest.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ip_ViewName", ViewName, ParameterDirection.Input))
            ' The user id comes from the ambient App.Context, so this must run where that context
            ' has a user set.
            spRequest.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("ip_User", App.Context.UserId, ParameterDirection.Input))
            ' The output parameters are declared for the procedure call; their returned values are
            ' not read here.
            spRequest.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
            spRequest.InvocationParameters.Add(New SqlObjects.StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
            ' The stored-procedure request is wrapped in a QueryRequest with Nothing as its second
            ' argument and executed through the shared App object.
            Dim response As SqlObjects.IQueryResult = App.Execute(New SqlObjects.QueryRequest(spRequest, Nothing))
            ' On success no issue is added, and any issues already in ValidationIssues are left as
            ' they were.
            If Not response.Success Then
                Dim message As New System.Text.StringBuilder
                ' Each message is followed by a newline, so messages "A" and "B" give "A" newline
                ' "B" newline, with a trailing line break.
                For i As Int16 = 0 To response.ValidationMessages.Count - 1
                    message.Append(response.ValidationMessages(i))
                    message.Append(Environment.NewLine)
                Next
                ' When the failed response carries no messages, the loop does not run and the
                ' issue is created with an empty string.
                Me.ValidationIssues.Add(New Validation.DatabaseErrorIssue(message.ToString))
                Return False
            End If
            Return True
        End Function
#End Region

	End Class

End Namespace
