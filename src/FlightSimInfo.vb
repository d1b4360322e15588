''' <summary>
''' Where the installed flight simulator lives, as its setup recorded it in the registry.
''' </summary>
Public Class FlightSimInfo

    ''' <summary>
    ''' The simulator's folder, from the "EXE Path" value of Flight Simulator 2004's key.
    ''' </summary>
    Public ReadOnly Property InstalledPath() As String
        Get
            Return Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0", "EXE Path", "")
        End Get
    End Property

End Class
