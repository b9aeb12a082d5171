' Adds Integer MinValue and MaxValue bounds to value-property metadata.
Namespace API.Core

    Public Interface IIntegerValuePropertyInfo
        Inherits IValuePropertyInfo

#Region " Properties "
        Property MinValue() As Integer
        Property MaxValue() As Integer
#End Region

    End Interface

End Namespace
