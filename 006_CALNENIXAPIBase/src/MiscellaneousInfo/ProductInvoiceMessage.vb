' Offers the subsystem values a product invoice message may use and validates its Subsystem
' against them. SubsystemList fills a code list from the cached application subsystems the first
' time it is read. Validate uses that list to raise or withdraw InvalidSubsystemIssue.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.Linq
Imports CALNENIX.Common
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessEnumerations
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Revenue
Imports CALNENIX.SqlObjects
Imports CALNENIX.Server.DataService
Imports CALNENIX.Server.BusinessRules
Imports CALNENIX.API.MediaSettings

Namespace MiscellaneousInfo

    <Serializable()> _
    Partial Public Class ProductInvoiceMessage
        Inherits CALNENIX.API.Generated.MiscellaneousInfo.ProductInvoiceMessage

#Region "Constructors"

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

#Region "Lists "

        Private _SubsystemList As ICodeList

        Public Overrides ReadOnly Property SubsystemList As ICodeList
            Get
                ' The first read builds and stores the list, so later reads return the same
                ' instance. It holds "ALL", then each cached subsystem whose ProductFlag is True,
                ' with "ORD" included even when not flagged.
                If _SubsystemList Is Nothing Then
                    _SubsystemList = New CodeList
                    Dim lSubsystems As IApplicationSubsystems = CachedApplicationData.ApplicationDataCache.SubSystems
                    _SubsystemList.Add("ALL", "ALL")
                    For llComponentId = 0 To lSubsystems.Count - 1
                        If lSubsystems(llComponentId).ProductFlag = True Then
                            _SubsystemList.Add(lSubsystems(llComponentId).Subsystem, lSubsystems(llComponentId).SubsystemName)
                        ElseIf StringsEqual(lSubsystems(llComponentId).Subsystem, "ORD") Then
                            _SubsystemList.Add(lSubsystems(llComponentId).Subsystem, lSubsystems(llComponentId).SubsystemName)
                        End If

                    Next
                End If
                Return _SubsystemList
            End Get

        End Property

#End Region

#Region "Validate"

        Public Overrides Sub Validate()
            MyBase.Validate()
            Dim lIssueType As Integer
            ' A blank Subsystem passes. Otherwise a value that GetCode turns into an empty string
            ' raises the issue. Each call asserts again, so a corrected value clears the issue at
            ' the next validation.
            If Subsystem.Length > 0 Then
                If SubsystemList.GetCode(Subsystem).Length = 0 Then
                    lIssueType = 1
                End If
            End If
            InvalidSubsystemIssue.Assert(lIssueType <> 0, Me)
        End Sub
#End Region

    End Class

End Namespace
