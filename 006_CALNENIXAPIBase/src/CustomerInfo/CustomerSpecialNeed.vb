' Extends a special-need record so that assigning a need code also copies that code's description
' into the record. Every constructor simply forwards to the base type.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo

    <Serializable()>
    Public Class CustomerSpecialNeed
        Inherits Generated.CustomerInfo.CustomerSpecialNeed

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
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

        ''' <summary>
        ''' Setting the need code overwrites Description with the code's description. A manual
        ''' Description edit stays only until the code is assigned again.
        ''' </summary>
        Public Overrides Property NeedCode As ICode
            Get
                Return MyBase.NeedCode
            End Get
            Set(ByVal value As ICode)
                ' The code is stored first, and Description is then read from it through the base
                ' getter. Assigning Nothing skips the copy and leaves the previous Description in
                ' place.
                MyBase.NeedCode = value
                If MyBase.NeedCode IsNot Nothing Then MyBase.Description = MyBase.NeedCode.Description

            End Set
        End Property

    End Class

End Namespace
