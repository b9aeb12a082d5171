' Adds Decimal MinValue and MaxValue bounds to value-property metadata.
Namespace API.Core

    Public Interface IDecimalValuePropertyInfo
        Inherits IValuePropertyInfo

#Region " Properties "
        Property MinValue() As Decimal
        Property MaxValue() As Decimal
#End Region

    End Interface

End Namespace
