' Stand-in for the OneWayX licence library: its serial check always refuses, so the program's licence check stays in force.
Namespace OneWayX

    ''' <summary>What a valid serial allows; the values start at 1 so that an unset action matches neither.</summary>
    Public Enum TxSerialAction
        ACTION_UNLIMITED = 1
        ACTION_TIMED = 2
    End Enum

    ''' <summary>
    ''' Checks a serial number against a key. This stand-in accepts no serial: CheckSerial always
    ''' returns False, and the details it would have read from a valid serial stay unset (0).
    ''' </summary>
    Public Class OneWay
        Public Function CheckSerial(ByVal key As String, ByVal serial As String) As Boolean
            Return False
        End Function

        Public ReadOnly Property sCustomInfo() As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sSerialAction() As TxSerialAction
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sExpireYear() As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sExpireMonth() As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sExpireDay() As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

End Namespace
