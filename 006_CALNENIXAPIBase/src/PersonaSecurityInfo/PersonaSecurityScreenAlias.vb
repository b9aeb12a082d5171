Imports FW = CALNENIX.API.Core
Imports CALNENIX.API.Core.AttributeDecorators
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo
    <Serializable()>
    Public Class PersonaSecurityScreenAlias
        Inherits Generated.PersonaSecurityInfo.PersonaSecurityScreenAlias

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Initializes a new instance of the ScreenAlias class when creating a new object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the ScreenAlias class when loading an existing object. 
        ''' </summary>
        Public Sub New(ByVal Container As FW.IBusinessObjectCollection)
            MyBase.New(Container)
            ' Only the container and schema constructors add the ALL choice. The parameterless and
            ' deserialization constructors do not.
            AddAllToPersonaCodes()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the ScreenAlias class when loading an existing object. 
        ''' </summary>
        Public Sub New(ByVal Container As FW.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            AddAllToPersonaCodes()
        End Sub

        ''' <summary>
        ''' Initializes the object when it is getting created using the New keyword.
        ''' Note: This New takes a schema object for use in creating new objects on the fly
        ''' </summary>
        Public Sub New(ByVal Schema As FW.ISchema)
            MyBase.New(Schema)
            AddAllToPersonaCodes()
        End Sub
#End Region

        ''' <summary>
        ''' There is no check for an existing ALL entry, so each call adds another one.
        ''' </summary>
        Protected Sub AddAllToPersonaCodes()
            ' Inserting at index 0 keeps ALL as the first choice. On an empty list, Add gives it
            ' the same place.
            If PersonaCode.List.Count > 0 Then
                PersonaCode.List.Insert(0, New FW.CodeEntry("ALL", "All"))
                Return
            End If
            PersonaCode.List.Add("ALL", "All")
        End Sub


    End Class
End Namespace
