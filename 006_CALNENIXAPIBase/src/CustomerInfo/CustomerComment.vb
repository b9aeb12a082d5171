' Extends the generated customer comment with the user who added it and that user's display names.
' AddedByUserList is built once from SecUser for the comment's organisation and unit, then cached
' in _oAddedByUserList. New rows default AddedByUserId to the current user. Both new and loaded
' rows fill UserName and UserNameWithId from the list entry for that id.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated.CustomerInfo


Namespace CustomerInfo

    <Serializable()> _
    Partial Public Class CustomerComment
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerComment

#Region "Instance Variables"
        Private _oAddedByUserList As ICodeList = Nothing
#End Region
#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary> 
        ''' Public constructor that uses a container to create the object 
        ''' </summary> 
        ''' <param name="Container">Containing object collection</param> 
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)

            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Overrides"

        Protected Overrides Sub BuildRow()
            'Initialize all of the properties, as required.

            MyBase.BuildRow()
            SetDefaultValues()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded comments get their display names after the fill, taken from the stored
            ' AddedByUserId.
            GetUserName()
        End Sub

#End Region

#Region "Property Overrides"
        Public Overrides Property AddedByUserId() As ICode
            Get
                Return MyBase.AddedByUserId
            End Get
            Set(ByVal value As ICode)
                MyBase.AddedByUserId = value
            End Set
        End Property
        Public Overrides Property AddedByUserList() As ICodeList
            Get
                ' The list is created on the first read and reused afterwards until the setter
                ' replaces it.
                If _oAddedByUserList Is Nothing Then
                    Dim oUser As SecUser = Nothing
                    oUser = New SecUser(Nothing, Nothing, Me, Me.OrganizationId, Me.OrganizationUnitId, "Y")

                    If Not oUser Is Nothing Then
                        _oAddedByUserList = New CodeList
                        _oAddedByUserList = oUser.List
                    End If
                End If

                Return _oAddedByUserList
            End Get
            Set(ByVal value As ICodeList)
                _oAddedByUserList = value
            End Set
        End Property
#End Region

#Region "Methods"

        Private Sub SetDefaultValues()

            ' The list entry for App.Context.UserId supplies the code object stored as
            ' AddedByUserId, and the names are then filled from it.
            Me.AddedByUserId = Me.AddedByUserList(App.Context.UserId).ToCodeObject

            GetUserName()

        End Sub

        Private Sub GetUserName()

            ' Both names come from the list entry for AddedByUserId. For id U100 with description
            ' Clerk, UserNameWithId becomes "U100 - Clerk".
            Me.UserName = Me.AddedByUserList(Me.AddedByUserId.Code).Description

            Me.UserNameWithId = Me.AddedByUserIdString + " - " + Me.AddedByUserList(Me.AddedByUserId.Code).Description
        End Sub

#End Region

    End Class
End Namespace
