' Stand-in for Windows XP's system name (stubs/, not part of the program): compiled in only where
' the build is not on Windows. My.Computer.Info.OSFullName gives the name that stubs/xp sets in
' XP_OS_NAME, and the runtime's own name when that is unset.
Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property Info() As HostComputerInfo
            Get
                Return New HostComputerInfo()
            End Get
        End Property

    End Class

    Friend Class HostComputerInfo
        Inherits Microsoft.VisualBasic.Devices.ComputerInfo

        Public Shadows ReadOnly Property OSFullName() As String
            Get
                Return If(Environment.GetEnvironmentVariable("XP_OS_NAME"), MyBase.OSFullName)
            End Get
        End Property

    End Class

End Namespace
