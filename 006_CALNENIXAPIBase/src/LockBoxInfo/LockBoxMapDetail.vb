' Extends the generated lockbox map detail so that its MapTypeCode decides which position and
' constant fields are editable, required or cleared. Setting MapTypeCode first nulls the fields
' the new type does not use, then refreshes the read-only and required flags. New rows default to
' COLUMN, and loaded rows get the same flags once the fill completes.
Imports System.Runtime.Serialization

Namespace LockBoxInfo

<Serializable()>
Public Class LockBoxMapDetail
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxMapDetail


#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

#Region "PrivateMethods"
    Private Sub SetReadOnlyProperties()
        ' SEQUENCE makes both positions read-only; COLUMN and CONSTANT leave them editable.
        [ReadOnly]("StartPosition") = (Common.Utilities.StringsEqual(MapTypeCodeString, "SEQUENCE"))
        [ReadOnly]("EndPosition") = (Common.Utilities.StringsEqual(MapTypeCodeString, "SEQUENCE"))
        ' ConstantValue is editable only for CONSTANT and read-only for every other type.
        [ReadOnly]("ConstantValue") = (Not Common.Utilities.StringsEqual(MapTypeCodeString, "CONSTANT"))
        ' Only COLUMN requires positions and only CONSTANT requires a value; for example, SEQUENCE
        ' requires none of the three fields.
        Required("StartPosition") = (Common.Utilities.StringsEqual(MapTypeCodeString, "COLUMN"))
        Required("EndPosition") = (Common.Utilities.StringsEqual(MapTypeCodeString, "COLUMN"))
        Required("ConstantValue") = (Common.Utilities.StringsEqual(MapTypeCodeString, "CONSTANT"))
    End Sub
    Private Sub SetMapTypeCode(ByVal strMapTypeCode As String)
        ' COLUMN drops ConstantValue, SEQUENCE drops all three fields, and CONSTANT keeps any
        ' positions that are already set, although they are no longer required.
        Select Case strMapTypeCode
            Case "COLUMN"
                SetNull("ConstantValue")
            Case "CONSTANT"
            Case "SEQUENCE"
                SetNull("StartPosition")
                SetNull("EndPosition")
                SetNull("ConstantValue")
        End Select
    End Sub
#End Region

#Region "Interface Properties"

    ''' <summary>
    ''' Property for MapTypeCode
    ''' </summary>
    Public Overrides Property MapTypeCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.MapTypeCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            MyBase.MapTypeCode = value
            ' Setting required / Readonly properties based on MapTypeCode
            SetMapTypeCode(MapTypeCodeString)
            ' The flags are refreshed after the nulling, and both steps read MapTypeCodeString
            ' after the new code has been stored in the base property.
            SetReadOnlyProperties()
        End Set
    End Property
#End Region

#Region "Overides"
    ''' <summary>
    ''' To build business object row with requires / readonly properties as per the type of map code.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' Assigns through MyBase, so the override's clearing step does not run; the flags that
        ' follow make both positions required and ConstantValue read-only.
        MyBase.MapTypeCode = MyBase.MapTypeCode.List("COLUMN").ToCodeObject
        SetReadOnlyProperties()
    End Sub
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Rows loaded from data get flags that match their stored map type.
        SetReadOnlyProperties()
    End Sub
    ''' <summary>
    ''' Default validation
    ''' </summary>
    Public Overrides Sub Validate()
        MyBase.Validate()
    End Sub
#End Region


End Class
End Namespace
