#Region " Imports "

Imports CALNENIX.Enumerations

Namespace API.Core

#End Region

    ''' <summary>
    ''' ToMilitaryTime turns "2:30:00:PM" into "14:30:00"; ToAMPMTime converts in the opposite
    ''' direction.
    ''' </summary>
    Public Interface ITimeValuePropertyInfo
        Inherits IValuePropertyInfo

#Region " Public Properties "

        '**************************************************************************
        '** 
        '** Hour  - A String which represents the Hour value
        '** 
        '** Minute  - A String which represents the minute value
        '** 
        '** AMPM  - A value of AMPM_TIME which specifies
        '**     in which format to save the info (AMPM, MILTIME). 
        '** 
        '**************************************************************************
        Property Hour() As String
        ''' <summary>
        ''' Hour and Minute are strings, so their type does not reject non-numeric or out-of-range
        ''' text such as "75".
        ''' </summary>
        Property Minute() As String
        Property AMPM() As AMPM_TIME

#End Region

#Region " Public Methods "


        '**************************************************************************
        '** 
        '** ToMilitaryTime: method to convert the Time String (in H:M:S:AMPM format) 
        '** to Military Time of H:M:S 24 hour format
        '** 
        '**************************************************************************

        Function ToMilitaryTime() As String

        '**************************************************************************
        '** 
        '** ToAMPMTime: method to convert the Time String (in H:M:S 24 hour format) to
        '** AMPM format
        '** 
        '**************************************************************************

        Function ToAMPMTime() As String

#End Region

    End Interface

End Namespace
