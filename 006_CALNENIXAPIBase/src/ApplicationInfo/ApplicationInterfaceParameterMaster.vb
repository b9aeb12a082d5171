' Extends the generated interface parameter master so that choosing an interface fills its detail
' rows from a template, and its IMS roles come back in a fixed order. The templates are
' application subcodes under subsystem "CCP" and type "PAYMENT_HANDLER" whose code matches the
' chosen interface, upper-cased.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
    
    <Serializable()>
    Public Class ApplicationInterfaceParameterMaster
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationInterfaceParameterMaster

#Region " Class Implementation "


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub


		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Records created inside a collection start with both organization ids set to "STARTUP".
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)

            With Me
                .OrganizationId = "STARTUP"
                .OrganizationUnitId = "STARTUP"
            End With

        End Sub


		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub


		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

        Public Overrides Property InterfaceName As ICode
            Get
                Return MyBase.InterfaceName
            End Get
            Set(ByVal value As ICode)
                ' Choosing an interface replaces every detail row with that interface's template.
                ' A Nothing value clears the selection and leaves the details as they are.
                MyBase.InterfaceName = value
                If value IsNot Nothing Then CreateParameterForInterfaceName(value.Code)
            End Set
        End Property

        Private Sub CreateParameterForInterfaceName(interfaceName As String)
            ' The code is upper-cased before it is used as the subcode filter. Existing details
            ' are removed first, so rows from an earlier choice never mix with the new ones.
            interfaceName = interfaceName.ToUpper
            Details.RemoveAll()

            Dim oSubcodes As IApplicationSubcodes = GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationSubcodes")
            With oSubcodes.Filter
                .Add("Subsystem", "CCP")
                .Add("Type", "PAYMENT_HANDLER")
                .Add("Code", interfaceName)
            End With
            oSubcodes.Fill()
            For Each item As IApplicationSubcode In oSubcodes

                ' Each matching subcode becomes one detail. Subcode gives the parameter name,
                ' Option2 gives the starting value when it is not empty, DisplayOrder gives the
                ' sequence, and RecordType is "M".
                Dim item1 As IApplicationInterfaceParameterDetail = Details.AddNew
                With item1
                    .ParameterName = item.Subcode
                    If item.Option2.Length > 0 Then
                        .ParameterValue = item.Option2
                    End If
                    .RecordType = "M"
                    .DisplaySequence = item.DisplayOrder
                End With
            Next
        End Sub

        Public Overrides ReadOnly Property IMSRoles As IApplicationIMSRoles
            Get
                ' The base collection is sorted in place on every read, by DisplayOrder and then
                ' IMSRole, both ascending.
                Dim orderby(1) As ISortPropertyInfo
                orderby(0) = New SortPropertyInfo("DisplayOrder", SortDirection.Ascending)
                orderby(1) = New SortPropertyInfo("IMSRole", SortDirection.Ascending)
                MyBase.IMSRoles.Sort(orderby)
                Return MyBase.IMSRoles
            End Get
        End Property
#End Region

	End Class

End Namespace
