' Adds Long MinValue and MaxValue bounds to value-property metadata.
Namespace API.Core

    Public Interface ILongValuePropertyInfo
        Inherits IValuePropertyInfo

#Region " Properties "
        Property MinValue() As Long
        Property MaxValue() As Long
#End Region

    End Interface

End Namespace
