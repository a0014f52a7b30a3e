Namespace My.Resources

    ''' <summary>
    ''' The strings of Resources.resx
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Seldevio.FTDI232.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property DEVICE_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("DEVICE_NOT_FOUND")
            End Get
        End Property

        Friend ReadOnly Property OFFENDING_DEVICE_NUMBER() As String
            Get
                Return ResourceManager.GetString("OFFENDING_DEVICE_NUMBER")
            End Get
        End Property

        Friend ReadOnly Property NULL_CHAR() As String
            Get
                Return ResourceManager.GetString("NULL_CHAR")
            End Get
        End Property

        Friend ReadOnly Property NO_ID() As String
            Get
                Return ResourceManager.GetString("NO_ID")
            End Get
        End Property

        Friend ReadOnly Property NO_PORT() As String
            Get
                Return ResourceManager.GetString("NO_PORT")
            End Get
        End Property

        Friend ReadOnly Property NO_PURGE() As String
            Get
                Return ResourceManager.GetString("NO_PURGE")
            End Get
        End Property

        Friend ReadOnly Property NO_TIME_OUT() As String
            Get
                Return ResourceManager.GetString("NO_TIME_OUT")
            End Get
        End Property

        Friend ReadOnly Property NO_CONFIG_DTR() As String
            Get
                Return ResourceManager.GetString("NO_CONFIG_DTR")
            End Get
        End Property

        Friend ReadOnly Property NO_CONFIG_RTS() As String
            Get
                Return ResourceManager.GetString("NO_CONFIG_RTS")
            End Get
        End Property

        Friend ReadOnly Property NO_POWER() As String
            Get
                Return ResourceManager.GetString("NO_POWER")
            End Get
        End Property

        Friend ReadOnly Property TERMINATOR() As String
            Get
                Return ResourceManager.GetString("TERMINATOR")
            End Get
        End Property

    End Module

End Namespace
