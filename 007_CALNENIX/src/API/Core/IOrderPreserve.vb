' Store of values kept per order line: every lookup takes both a string key and an order line
' number. Add records a value together with a type string, and SetValue and GetValue change and
' read it. PreserveObject and RestoreObject save and put back a business object for a given line.
#Region " Imports "

Imports CALNENIX.Utility.Extension.String
Imports CALNENIX.SqlObjects
Imports CALNENIX.Converter
Imports CALNENIX.Utility
Imports CALNENIX.API.Core.Encryption
Imports CALNENIX.API.Core.ReflectionCache
Imports CALNENIX.API.Core.Validation
Imports System.ComponentModel

#End Region

Namespace API.Core

    <ListBindable(True)> _
    <Bindable(True)> _
    Public Interface IOrderPreserve

        Sub Add(ByVal Key As String, ByVal Value As Object, ByVal TypeString As String, ByVal OrderLineNumber As Integer)

        Sub SetValue(ByVal Key As String, ByVal OrderLineNumber As Integer, ByVal Value As Object)

        Sub Clear()

        Function Count() As Integer

        Function ContainsKey(ByVal Key As String, ByVal OrderLineNumber As Integer) As Boolean

        ''' <summary>
        ''' The extra IsOriginal flag separates this overload from the two-argument GetValue below.
        ''' </summary>
        Function GetValue(ByVal Key As String, ByVal OrderLineNumber As Integer, ByVal IsOriginal As Boolean) As Object

        Function GetValue(ByVal Key As String, ByVal OrderLineNumber As Integer) As Object

        ''' <summary>
        ''' Pass the same OrderLineNumber to RestoreObject that was used here.
        ''' </summary>
        Sub PreserveObject(ByVal BusinessObject As IBusinessObject, ByVal OrderLineNumber As Integer)

        Sub RestoreObject(ByVal BusinessObject As IBusinessObject, ByVal OrderLineNumber As Integer)

    End Interface

End Namespace
