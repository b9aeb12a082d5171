' Restores award program masters from serialized data. After the base constructor rebuilds the
' items, extra per-program values stored under indexed keys are read back and applied to each
' AwardProgram in order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace AwardInfo
    ''' <summary>
    ''' A collection of Award Program Masters objects.
    ''' </summary>
    <Serializable()>
    Public Class AwardProgramMasters
        Inherits API.Generated.AwardInfo.AwardProgramMasters

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)

            Dim i As Integer = 0
            ' GetValue throws a SerializationException when a key is absent, so this count must be
            ' present in the serialized data.
            Dim AwardProgramCount As Integer = CType(info.GetValue("THE_AWP_CT", GetType(Integer)), Integer)

            If AwardProgramCount > 0 Then
                ' Index i pairs the i-th restored item with keys ending in i; for i = 2 the loop
                ' reads "THE_NCMCID2", "THE_NCSCID2" and "THE_AWP2". The list must already hold at
                ' least AwardProgramCount items.
                For i = 0 To AwardProgramCount - 1
                    Dim oAwardProgram As AwardProgram = Me.Item(i)

                    oAwardProgram.NewCustomerMasterCustomerId = CStr(info.GetValue("THE_NCMCID" & i, GetType(String)))
                    oAwardProgram.NewCustomerSubCustomerId = CInt(info.GetValue("THE_NCSCID" & i, GetType(Integer)))

                    Dim customers As API.Base.CustomerInfo.Customers = CType(info.GetValue("THE_AWP" & i, GetType(API.Base.CustomerInfo.Customers)), API.Base.CustomerInfo.Customers)
                    ' The customers collection restored for this index is attached to the program
                    ' through SetCustomerCollection.
                    oAwardProgram.SetCustomerCollection(customers)
                Next
            End If

        End Sub

    End Class
End Namespace
