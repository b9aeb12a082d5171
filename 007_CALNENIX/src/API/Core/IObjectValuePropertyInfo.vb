Namespace API.Core

    ''' <summary>
    ''' A property whose column value is passed through unconverted.
    ''' </summary>
    Public Interface IObjectValuePropertyInfo
        Inherits IValuePropertyInfo
    End Interface

End Namespace
