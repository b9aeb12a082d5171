' Presents a current meeting registration for web display on top of the generated view. Whether a
' linked web product view exists decides both descriptions together: the web texts are used when
' it exists, and the product's own short and long names are used when it does not.
Namespace WebInfo
<Serializable()>
Public Class CalmedorWebCurrMeetingRegistrationsView
    Inherits CALNENIX.API.Generated.WebInfo.CalmedorWebCurrMeetingRegistrationsView
#Region "CONSTRUCTORS"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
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
    ''' <summary>
    ''' Taken from the meeting product's facility label rather than from a value stored on this
    ''' view.
    ''' </summary>
    Public Overrides ReadOnly Property MeetingLocationName As String
        Get
            Return MeetingProduct.FacilityLabelName
        End Get
    End Property
    ''' <summary>
    ''' True exactly when the linked web product view is present; both description properties below
    ''' branch on this test.
    ''' </summary>
    Public Overrides ReadOnly Property IsWebEnabled As Boolean
        Get
            If Me.CalmedorWebProductView Is Nothing Then
                IsWebEnabled = False
            Else
                IsWebEnabled = True
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property WebShortDescription As String
        Get
            If IsWebEnabled Then
                Return Me.CalmedorWebProductView.WebShortDescription
            Else
                ' Fallback for registrations that have no web product view.
                Return Product.ShortName
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property WebLongDescription As String
        Get
            If IsWebEnabled Then
                Return Me.CalmedorWebProductView.WebLongDescription
            Else
                Return Product.LongName
            End If
        End Get
    End Property
#End Region

#End Region
End Class
End Namespace
