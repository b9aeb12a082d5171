' Extends the generated AR transaction detail record with constructors that pass every argument
' straight to the base class, and overrides the account description to read it from the linked
' account info.
Option Strict Off
Option Explicit On
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AccountingInfo

<Serializable()> Public Class ARTransactionDetail
  Inherits CALNENIX.API.Generated.AccountingInfo.ARTransactionDetail

  ''' <summary>
  ''' Lets the runtime deserialize this type by passing info and context to the base constructor.
  ''' </summary>
  Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Sub New()
    MyBase.New()
  End Sub

  Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub
  ''' <summary>
  ''' This returns Nothing, not an empty string, when no account info is found, so callers must
  ''' handle Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property AccountDescription As String
    Get
      ' The check stops a missing AccountInfo from causing a null-reference exception when
      ' Description is read.
      If AccountInfo IsNot Nothing Then
        Return AccountInfo.Description
      End If
      Return Nothing

    End Get
  End Property

End Class

End Namespace
