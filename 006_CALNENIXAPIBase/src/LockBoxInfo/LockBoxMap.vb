' Extends the generated lockbox map so that its ComplexFileFlag drives its LckMapMasters children.
' Setting the flag true copies true to each master row, while setting it false deletes every
' master through RemoveAll. A map built with only a container starts with the flag off.
Imports System.Runtime.Serialization

Namespace LockBoxInfo

<Serializable()>
Public Class LockBoxMap
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxMap

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
        ' This assignment goes through the overriding setter below, so the master rule runs here
        ' too.
        ComplexFileFlag = False 'By default ComplexFileFlag will be off
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "Interface Properties"
    Public Overrides Property ComplexFileFlag() As Boolean
        Get
            Return MyBase.ComplexFileFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.ComplexFileFlag = value
            ' With no masters loaded the setter only stores the flag.
            If LckMapMasters.Count > 0 Then
                If value Then
                    For Each objLockBoxMapMaster As CALNENIX.API.LockBoxInfo.ILockBoxMapMaster In LckMapMasters
                        objLockBoxMapMaster.ComplexFileFlag = value
                    Next
                Else
                    ' Switching a map from complex to simple removes its master records instead of
                    ' turning their flags off.
                    LckMapMasters.RemoveAll()
                End If
            End If
        End Set
    End Property
#End Region

#Region "Interface Methods"
    Public Overrides Sub Validate()
        MyBase.Validate()
    End Sub
#End Region

End Class
End Namespace
