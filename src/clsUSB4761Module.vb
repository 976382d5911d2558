''' <summary>
''' Exposes the calls and status properties of a USB I/O module but drives no hardware. Each action
''' method only beeps, and each status property returns False, so callers always see an
''' uninitialised device with no input or button active.
''' </summary>
Friend Class clsUSB4761Module
    Friend Sub DeviceInit()
        Beep()
    End Sub
    ''' <summary>
    ''' Has no Return statement, so it beeps and yields the Boolean default, False, as WriteBit also
    ''' does.
    ''' </summary>
    Friend Function DeviceClose() As Boolean
        Beep()
    End Function
    Friend Sub ReadInputs(ByVal shtPortNo As Short)
        Beep()
    End Sub
    Friend Function WriteBit(ByVal flagState As Boolean) As Boolean
        Beep()
    End Function
#Region "DeviceParameters"
    ''' <summary>
    ''' Default property, so an instance can be indexed directly. Any index gives False.
    ''' </summary>
    Friend Default ReadOnly Property InputState(ByVal intIndex As Integer) As Boolean
        Get
            Return False
        End Get
    End Property
    Friend ReadOnly Property DeviceInitiated() As Boolean
        Get
            Return False
        End Get
    End Property
    Friend ReadOnly Property GreenButtonState() As Boolean
        Get
            Return False
        End Get
    End Property
    Friend ReadOnly Property RedButtonState() As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The motor, light and position members do nothing and report False.
    ''' </summary>
    Friend Function TurnTableMotor(ByVal flagState As Boolean) As Boolean
        Return False
    End Function
    Friend ReadOnly Property HomePositionState() As Boolean
        Get
            Return False
        End Get
    End Property

    Friend ReadOnly Property MeasPositionState() As Boolean
        Get
            Return False
        End Get
    End Property
    Friend Function GreenLight(ByVal flagState As Boolean) As Boolean
        Return False
    End Function
    Friend Function RedLight(ByVal flagState As Boolean) As Boolean
        Return False
    End Function
#End Region
End Class
