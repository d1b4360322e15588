Public Class FsuipcTests
    Implements IDisposable

    Private ReadOnly simFile As String = IO.Path.Combine(TempFolder(), "sim.txt")

    Public Sub New()
        ' The variable is process-wide; the assembly-wide test collection set in Ui runs tests one
        ' at a time, so no other test sees this path while it is set.
        Environment.SetEnvironmentVariable("FSUIPC_SIM", simFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' With the variable cleared, ReadSim returns Nothing, so tests in other classes find no
        ' simulator.
        Environment.SetEnvironmentVariable("FSUIPC_SIM", Nothing)
    End Sub

    Private Sub Sim(ByVal ParamArray lines() As String)
        IO.File.WriteAllLines(simFile, lines)
    End Sub

    <Fact>
    Public Sub SyncFollowsSimulator()
        ' lat -45.5, lon 90.25, heading 270, 150.25 high over ground at 50
        Sim("# test", "", "0564=-5056440", "0560=1193046471", "056C=1076724441", "0568=0", "0580=-1073741824",
            "0574=150", "0570=1073741824", "0020=12800")
        Using f = ShowForm1()
            Activate(f)
            Assert.True(f.GetFSPosButton.Enabled)
            Assert.True(f.switchToFSCheck.Enabled)
            f.getAltitudeCheck.Checked = True
            f.altMode.SelectedIndex = 0
            f.GetFSPosButton.PerformClick()
            Assert.Equal("Disconnect FS Pos", f.GetFSPosButton.Text)
            ' The heading box reads 0 until the first tick copies the simulator state in; Pump
            ' gives up after 5 seconds without failing, leaving the asserts below to report it.
            Pump(Function() f.heading.Text <> "0")
            ' -45.5 shows as S45 plus 0.5 × 60 = 30 minutes; 90.25 likewise gives E90 and 0.25 ×
            ' 60 = 15 minutes.
            Assert.Equal("S45 30.0000", f.latitude.Text)
            Assert.Equal("E90 15.0000", f.longitude.Text)
            Assert.Equal("270", f.heading.Text)
            ' altMode index 0 shows height over the ground: 150.25 − 50 = 100.25.
            Assert.Equal("100.25", f.alt.Text)

            ' A changed file shows on the next tick; MSL mode shows the height above sea level, with
            ' a fraction of 0.75 (its low part past 2^31), and unchecked boxes stay.
            Sim("0564=-5000875", "0580=1073741824", "0574=150", "0570=-1073741824", "0020=12800")
            f.altMode.SelectedIndex = 1
            ' Read as an unsigned 32-bit fraction, -1073741824 is 3221225472 / 2^32 = 0.75, so 150
            ' and that fraction make 150.75.
            Pump(Function() f.alt.Text = "150.75")
            Assert.Equal("S45 0.0000", f.latitude.Text)
            Assert.Equal("90", f.heading.Text)
            f.getAltitudeCheck.Checked = False
            f.getHeadingCheck.Checked = False
            Sim("0564=5000875", "0580=0", "0020=0", "process=" & Process.GetCurrentProcess().Id)
            Pump(Function() f.latitude.Text = "N45 0.0000")
            Assert.Equal("N45 0.0000", f.latitude.Text)
            Assert.Equal("90", f.heading.Text)
            Assert.Equal("150.75", f.alt.Text)

            ' Switch To Flight Sim only brings the simulator forward after Add.
            f.switchToFSCheck.Checked = True
            ' Add still inserts the placement with the switch box checked.
            f.AddButton.PerformClick()
            Assert.Equal(1, f.placedList.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ActivationEnablesWhatTheConnectionAllows()
        Using f = ShowForm1()
            Activate(f)
            Assert.False(f.GetFSPosButton.Enabled)
            Assert.False(f.switchToFSCheck.Enabled)
            Sim("widefs=TRUE")
            Activate(f)
            Assert.True(f.GetFSPosButton.Enabled)
            ' A WideFS connection enables syncing but not switching to the simulator.
            Assert.False(f.switchToFSCheck.Enabled)
            ' Without the variable, ReadSim returns Nothing even though sim.txt still exists.
            Environment.SetEnvironmentVariable("FSUIPC_SIM", Nothing)
            Activate(f)
            Assert.False(f.GetFSPosButton.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub VanishedSimulatorDisconnectsOnce()
        Sim("0564=5000875")
        Using f = ShowForm1()
            Activate(f)
            f.GetFSPosButton.PerformClick()
            ' Latitude starts as 31; a change means the first tick has read the file.
            Pump(Function() f.latitude.Text <> "31")
            IO.File.Delete(simFile)
            ' The first wait ends once the tick that finds the file gone turns Timer1 off; the
            ' second always runs a full second, so a box from any later tick would also be caught,
            ' and exactly one is expected.
            Dim shown = Answer(Sub()
                                   Pump(Function() Not f.Timer1.Enabled)
                                   Pump(Function() False, 1)
                               End Sub)
            Assert.Equal({"Disconnected from Flight Simulator"}, shown)
            Assert.Equal("Sync FS Position", f.GetFSPosButton.Text)
            Assert.False(f.GetFSPosButton.Enabled)
            Assert.False(f.switchToFSCheck.Enabled)
        End Using
    End Sub

End Class
