' Extends a generated facility-product class with constructors that pass their arguments unchanged
' to the matching base constructors, plus an override of FacilityName. The name is read from the
' related FacilityInfo object instead of being stored on this class.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.Data
Imports CALNENIX.API.Base.ExhibitionInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.API.IssueTypes

Namespace FacilityInfo

    <Serializable()> _
    Public Class FacilityProductFacility
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityProductFacility


        ''' <summary>
        ''' This constructor takes a SerializationInfo and StreamingContext, which lets instances of
        ''' this Serializable class be rebuilt during deserialization.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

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

        ''' <summary>
        ''' Returns the facility customer's last-first name only when FacilityMasterCustomer is
        ''' non-empty and FacilityInfo is loaded. Otherwise it returns an empty string, never
        ''' Nothing.
        ''' </summary>
        Public Overrides ReadOnly Property FacilityName() As String
            Get
                ' Because AndAlso short-circuits, an empty FacilityMasterCustomer such as "" skips
                ' the FacilityInfo check entirely and falls through to String.Empty.
                If FacilityMasterCustomer.Length > 0 AndAlso Not Me.FacilityInfo Is Nothing Then

                    Return Me.FacilityInfo.LastFirstName

                End If

                Return String.Empty

            End Get
        End Property
    End Class
End Namespace
