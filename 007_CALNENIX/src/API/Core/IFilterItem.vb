' One condition made of a value property, a QueryOperatorEnum operator and a string value.
' SQLClause renders it, with its table-name flag False by default.
Imports CALNENIX.Enumerations


Namespace API.Core

    Public Interface IFilterItem : Inherits IDisposable

#Region " Properties "

        Property [Property]() As IValuePropertyInfo
        Property [Operator]() As QueryOperatorEnum
        Property Value() As String

#End Region

#Region " Methods "

        Function SQLClause(Optional ByVal IncludeTableName As Boolean = False) As String

#End Region

    End Interface

End Namespace
