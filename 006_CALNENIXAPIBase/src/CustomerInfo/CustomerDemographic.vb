' Adds date defaults and a date-order check to a customer demographic record. A new record
' attached to a collection starts with UserD1 set to the server's current date. Validation
' compares UserD1 against UserD2 only when UserD2 holds a value.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation


Namespace CustomerInfo
<Serializable()> Public Class CustomerDemographic
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDemographic


#Region " Constructors "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only this constructor stamps UserD1. Records loaded from a data row or from serialization
    ''' keep their stored value.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
        Me.UserD1 = App.ServerDateTime.Date
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Methods "
    Public Overrides Sub Validate()
        MyBase.Validate()

        ' This call runs on every validation with a false condition, before the USER_D2 check. The
        ' second call runs only when USER_D2 is not null, and passes True when UserD1 is later
        ' than UserD2.
        ValueShouldBeGreaterOrEqualIssue.Assert(False, Me.ValidationIssues, Me, String.Empty, String.Empty)

        If Me.SourceRow("USER_D2") IsNot Global.System.DBNull.Value Then
            ValueShouldBeGreaterOrEqualIssue.Assert(UserD1 > UserD2, _
                                                    Me.ValidationIssues, Me, "End Date", CStr(UserD1))
        End If
    End Sub

#End Region

End Class

End Namespace
