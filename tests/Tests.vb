''' <summary>
''' Runs the tests of the program's jobs through Form1, its menus, grids and status bar, with the
''' FSUIPC stand-in reading a state that each test writes. Prints "N passed, N failed" last and
''' exits non-zero on a failure.
''' </summary>
Module Tests

    ''' <summary>
    ''' Forms shown by Start are collected here so that Main can dispose of them after each test,
    ''' whether the test passed or threw.
    ''' </summary>
    Private ReadOnly opened As New List(Of Form1)
    ''' <summary>
    ''' The state file that the fsuipc module reads when the form opens and on each FSUIPC_Process
    ''' call. Start writes it, or deletes it so the simulator counts as not running.
    ''' </summary>
    Private ReadOnly statePath As String = IO.Path.Combine(IO.Path.GetTempPath(), "fsais-test-state.txt")
    ''' <summary>
    ''' The settings file the form reads at start and writes on exit. Tests change it, so Main
    ''' restores its contents after each one.
    ''' </summary>
    Private ReadOnly iniPath As String = IO.Path.Combine(Application.StartupPath, "FSAIS.INI")
    Private Const EGLL27L As String = "EGLL  27L"

    ''' <summary>
    ''' Each test is a plain Action and fails by throwing. One failure is counted and printed, and
    ''' the remaining tests still run; the return value becomes the process exit code.
    ''' </summary>
    <STAThread()> Function Main() As Integer
        Dim shippedIni As String = IO.File.ReadAllText(iniPath)
        Dim passed, failed As Integer
        For Each test As Action In New Action() {AddressOf StartShowsTitleIconAirportsAndSettings, AddressOf ExitSavesSettingsForNextStart,
                AddressOf IniWriteKeepsOtherSectionsAndKeys, AddressOf ConnectFailsWithoutSimulatorAndSucceedsWithIt,
                AddressOf RetrieveListsTrafficForFilterAndRefreshes, AddressOf GroundListsGroundTableAndTicksDisable,
                AddressOf ConflictNamesTrailingAircraftWithinItsSeparation, AddressOf SeparationHoldsTrailingAircraftAndReleasesOnce,
                AddressOf SeparationHoldsUpToThreeAircraftAtOnce,
                AddressOf HelpHandsTargetsToExplorer, AddressOf DistanceAndAtras}
            Try
                test()
                passed += 1
                Console.WriteLine("PASS " & test.Method.Name)
            Catch ex As Exception
                failed += 1
                Console.WriteLine("FAIL " & test.Method.Name & ": " & ex.Message)
            Finally
                For Each form As Form1 In opened
                    form.Dispose()
                Next
                opened.Clear()
                IO.File.WriteAllText(iniPath, shippedIni)
            End Try
        Next
        Console.WriteLine("{0} passed, {1} failed", passed, failed)
        Return If(failed = 0, 0, 1)
    End Function

    Sub Check(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception(what)
    End Sub

    Sub Near(ByVal expected As Double, ByVal actual As Object, ByVal what As String)
        ' CDbl converts the DataRow cell, which arrives as Object. The tolerance is 0.05, so an
        ' expected 10.5 accepts anything from 10.45 to 10.55.
        Check(Math.Abs(expected - CDbl(actual)) < 0.05, what & ": expected " & expected & ", got " & actual.ToString())
    End Sub

    ''' <summary>Pumps the form's messages and timers until done or the time is up.</summary>
    Function WaitFor(ByVal done As Func(Of Boolean), ByVal milliseconds As Integer) As Boolean
        ' Application.DoEvents lets the form's timers and queued messages run on this thread.
        ' Without it, a refresh that the form starts on a timer would never happen while the test
        ' waits.
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            If done() Then Return True
            Threading.Thread.Sleep(20)
        End While
        ' Checked once more after the time runs out, so a condition that became true during the
        ' last sleep still counts.
        Return done()
    End Function

    ''' <summary>A line of the state file: the offset and the bytes stored from there.</summary>
    Function Bytes(ByVal offset As Integer, ByVal data As Byte()) As String
        ' BitConverter.ToString gives "0A-1B"; replacing the dashes makes the space-separated hex
        ' fields that FSUIPC_Process splits. For example, offset &H560 with bytes 1 and 2 becomes
        ' "0560 01 02".
        Return offset.ToString("X4") & " " & BitConverter.ToString(data).Replace("-", " ") & vbLf
    End Function

    Function User(ByVal latitude As Double, ByVal longitude As Double) As String
        ' Latitude and longitude are stored as two 8-byte integers at &H560 and &H568, scaled as
        ' written here. The retrieve test expects them back in the status bar as 51.55 and -0.30.
        Return Bytes(&H560, BitConverter.GetBytes(CLng(latitude * 10001750.0 * 65536.0 * 65536.0 / 90))) &
            Bytes(&H568, BitConverter.GetBytes(CLng(longitude / 360 * 65536.0 * 65536.0 * 65536.0 * 65536.0)))
    End Function

    ''' <summary>An aircraft in the 40-byte slot at slot, with its 20-byte record.</summary>
    Function Plane(ByVal slot As Integer, ByVal id As Integer, ByVal flight As String, ByVal latitude As Single, ByVal longitude As Single,
                   ByVal heading As Integer, ByVal destination As String, ByVal runway As Byte) As String
        ' The record sits at half the slot's distance above &HE000, counted from &HD000. For slot
        ' &HF080 that is &HD000 + &H1080 \ 2 = &HD840. Slots 40 bytes apart therefore get records
        ' 20 bytes apart.
        Dim record As Integer = &HD000 + (slot - &HE000) \ 2
        ' The heading is stored as a fraction of 65536 per full turn, so 270 becomes 270 * 65536 \
        ' 360 = 49152 (&HC000). The record's eight bytes at +8 hold the origin, always "LFPG",
        ' followed by the destination.
        Return Bytes(slot, BitConverter.GetBytes(id)) & Bytes(slot + 4, BitConverter.GetBytes(latitude)) &
            Bytes(slot + 8, BitConverter.GetBytes(longitude)) & Bytes(slot + 16, BitConverter.GetBytes(CUShort(heading * 65536 \ 360))) &
            Bytes(slot + 22, Text.Encoding.ASCII.GetBytes(flight)) & Bytes(slot + 37, New Byte() {142}) &
            Bytes(record + 8, Text.Encoding.ASCII.GetBytes("LFPG" & destination)) & Bytes(record + 16, New Byte() {runway, 1})
    End Function

    ''' <summary>The user near EGLL; BAW123 trailing DLH456 by 3.7 nm on the approach to 27L.</summary>
    Function Approach() As String
        ' BAW123 sits 0.1 degree of longitude east of DLH456 on the same latitude and both fly
        ' heading 270. That gap is 6 × cos 51.47° ≈ 3.74 nm, which the conflict test expects as
        ' Separation.
        Return User(51.55, -0.3) & Plane(&HF080, &H105, "BAW123", 51.47, -0.05, 270, "EGLL", 27) &
            Plane(&HF0A8, &H201, "DLH456", 51.47, -0.15, 270, "EGLL", 27)
    End Function

    ''' <summary>Writes the simulator's state (Nothing: not running) and shows a new Form1.</summary>
    Function Start(ByVal state As String) As Form1
        ' A missing file makes FSUIPC_Open fail. The variable is set again on each start because
        ' HelpHandsTargetsToExplorer and others run in the same process.
        If state Is Nothing Then IO.File.Delete(statePath) Else IO.File.WriteAllText(statePath, state)
        Environment.SetEnvironmentVariable("FSUIPC_STATE", statePath)
        Dim form As New Form1
        opened.Add(form)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Connected(ByVal state As String) As Form1
        Dim form As Form1 = Start(state)
        ' MenuItem4 is the connect item; the connect test shows it greyed once a connection
        ' succeeds.
        form.MenuItem4.PerformClick()
        Return form
    End Function

    Function Rows(ByVal grid As DataGrid) As DataRowCollection
        ' The grids are expected to be bound straight to a DataTable; any other data source makes
        ' the CType throw, which fails the test.
        Return CType(grid.DataSource, DataTable).Rows
    End Function

    ''' <summary>What the stand-in prints of each write while action runs.</summary>
    Function Writes(ByVal action As Action) As String()
        ' The fsuipc module prints each delivered write with Console.WriteLine, so redirecting
        ' Console.Out captures exactly those lines. The local named console shadows the class,
        ' hence the System.Console qualification.
        Dim output As New IO.StringWriter
        Dim console As IO.TextWriter = System.Console.Out
        System.Console.SetOut(output)
        Try
            action()
        Finally
            System.Console.SetOut(console)
        End Try
        Return output.ToString().Split(New Char() {ChrW(10), ChrW(13)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Sub StartShowsTitleIconAirportsAndSettings()
        Dim form As Form1 = Start(Nothing)
        Check(form.Text = "F.S. AI Separation", "title " & form.Text)
        Check(form.Icon IsNot Nothing AndAlso form.Icon.Width = 32, "icon")
        Dim airports As New List(Of String)
        ' Lines starting with ";" are skipped and only the first CSV field is kept. The Filter
        ' list must match these names one for one and in file order.
        For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "Airports_FS2004.csv"))
            If Not line.StartsWith(";") Then airports.Add(line.Split(","c)(0))
        Next
        Check(form.Filter.Items.Count = airports.Count AndAlso airports.Contains("EGLL"), "Filter holds " & form.Filter.Items.Count & " airports")
        For i As Integer = 0 To airports.Count - 1
            Check(form.Filter.GetItemText(form.Filter.Items(i)) = airports(i), "Filter item " & i & ": " & form.Filter.GetItemText(form.Filter.Items(i)))
        Next
        Dim boxes As NumericUpDown() = {form.Minimo, form.target, form.Refrescamiento, form.Diferencia, form.Nomove, form.Reduced}
        ' These are the values in the INI file as shipped, which Main puts back before every test.
        Dim shipped As Decimal() = {7, 10, 10, 20, 8, 50}
        For i As Integer = 0 To 5
            Check(boxes(i).Value = shipped(i), boxes(i).Name & " = " & boxes(i).Value)
        Next
    End Sub

    Sub ExitSavesSettingsForNextStart()
        Dim form As Form1 = Start(Nothing)
        Dim values As Decimal() = {5, 12, 3, 15, 6, 40}
        Dim boxes As NumericUpDown() = {form.Minimo, form.target, form.Refrescamiento, form.Diferencia, form.Nomove, form.Reduced}
        For i As Integer = 0 To 5
            boxes(i).Value = values(i)
        Next
        ' MenuItem2 is File > Exit. The second Start below reads the saved INI file, so matching
        ' values prove the settings round-trip through it.
        form.MenuItem2.PerformClick()
        Check(Not form.Visible, "File > Exit closes the window")
        Check(INIWrapper.GetINIValue(iniPath, "Options", "HDG Difference") = "15", "FSAIS.INI holds HDG Difference=15")
        form = Start(Nothing)
        boxes = {form.Minimo, form.target, form.Refrescamiento, form.Diferencia, form.Nomove, form.Reduced}
        For i As Integer = 0 To 5
            Check(boxes(i).Value = values(i), "next start: " & boxes(i).Name & " = " & boxes(i).Value)
        Next
    End Sub

    Sub IniWriteKeepsOtherSectionsAndKeys()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "fsais-test.ini")
        ' Both sections hold "Refresh Rate", so the checks below also prove that FindKey matches
        ' keys only inside the named section. The "; kept" line has no "=" and so is never taken
        ' for a key.
        IO.File.WriteAllText(file, "[Other]" & vbLf & "Refresh Rate=1" & vbLf & vbLf & "[Options]" & vbLf & "; kept" & vbLf & "Refresh Rate=10" & vbLf & "Min Separation=7" & vbLf)
        ' In [Options], "Refresh Rate=10" is replaced in place. "No move zone" is then inserted
        ' after "Min Separation=7", the section's last non-blank line, and [New] is appended at
        ' the end of the file.
        INIWrapper.WriteINIValue(file, "Options", "Refresh Rate", "3")
        INIWrapper.WriteINIValue(file, "Options", "No move zone", "8")
        INIWrapper.WriteINIValue(file, "New", "Key", "v")
        Check(INIWrapper.GetINIValue(file, "Options", "Refresh Rate") = "3", "the key is set")
        Check(INIWrapper.GetINIValue(file, "Options", "No move zone") = "8", "a missing key is added")
        Check(INIWrapper.GetINIValue(file, "New", "Key") = "v", "a missing section is added")
        Check(INIWrapper.GetINIValue(file, "Other", "Refresh Rate") = "1", "another section's key stays")
        Check(INIWrapper.GetINIValue(file, "Options", "Min Separation") = "7", "another key stays")
        Check(IO.File.ReadAllText(file).Contains("; kept"), "a comment stays")
        Check(INIWrapper.GetINIValue(file, "Options", "Missing") = "" AndAlso INIWrapper.GetINIValue(file & ".none", "Options", "Refresh Rate") = "", "missing key or file gives """"")
    End Sub

    Sub ConnectFailsWithoutSimulatorAndSucceedsWithIt()
        ' No state file exists, so FSUIPC_Open returns errorcode 2 and the form is expected to
        ' keep its menus as they were.
        Dim form As Form1 = Connected(Nothing)
        Check(form.StatusBar1.Panels(1).Text = "FS not started connection failed", "not running: " & form.StatusBar1.Panels(1).Text)
        Check(form.MenuItem4.Enabled AndAlso Not form.MenuItem5.Enabled, "not running: menus unchanged")
        form = Connected(Approach())
        Check(form.StatusBar1.Panels(1).Text = "Connected", "running: " & form.StatusBar1.Panels(1).Text)
        Check(Not form.MenuItem4.Enabled AndAlso form.MenuItem5.Enabled, "running: Connect greyed, Retrieve Data enabled")
    End Sub

    Sub RetrieveListsTrafficForFilterAndRefreshes()
        ' KLM321 is bound for EHAM, so the "EGLL" filter must leave it out and "*" must bring it
        ' back.
        Dim form As Form1 = Connected(Approach() & Plane(&HF0D0, &H403, "KLM321", 51.9, 2.5, 60, "EHAM", 18))
        form.Disable.Checked = True
        form.Filter.Text = "EGLL"
        form.MenuItem5.PerformClick()
        Check(form.StatusBar1.Panels(0).Text = "User position Latitude: 51.55 Longitude: -0.30", form.StatusBar1.Panels(0).Text)
        Check(form.StatusBar1.Panels(1).Text = "Connected", form.StatusBar1.Panels(1).Text)
        Dim planes As DataRowCollection = Rows(form.DataGrid1)
        Check(planes.Count = 2, planes.Count & " aircraft bound for EGLL")
        Dim row As DataRow = planes(0)
        Check(row("ID") = "&H00000105" AndAlso row("Flight") = "BAW123" AndAlso row("Origin") = "LFPG", "ID, Flight, Origin: " & row("ID") & " " & row("Flight") & " " & row("Origin"))
        Check(row("Destination") = EGLL27L AndAlso row("Runway") = " 27L" AndAlso row("Heading") = 270 AndAlso row("Status") = "Landing", "Destination, Runway, Heading, Status")
        Near(15.39, row("Distance TD"), "Distance TD")
        ' User at (51.55, -0.3) to BAW123 at (51.47, -0.05): 0.08° of latitude is 4.8 nm and 0.25°
        ' of longitude at about 51.5° is about 9.34 nm, which combine to about 10.5 nm.
        Near(10.5, row("Distance TU"), "Distance TU")
        form.Filter.Text = "*"
        form.MenuItem5.PerformClick()
        Check(Rows(form.DataGrid1).Count = 3, "Filter * lists every destination")
        form.Refrescamiento.Value = 1
        form.MenuItem5.PerformClick()
        ' FSUIPC_Process reads the file afresh on every call, so removing KLM321 here must show at
        ' the next timed refresh without another click.
        IO.File.WriteAllText(statePath, Approach())
        Check(WaitFor(Function() Rows(form.DataGrid1).Count = 2, 3000), "a changed state shows at the next refresh")
    End Sub

    Sub GroundListsGroundTableAndTicksDisable()
        ' EZY100 is placed at slot &HE080 rather than in the &HF0xx slots of the airborne
        ' aircraft, and it is the only aircraft expected in the ground listing.
        Dim form As Form1 = Connected(Approach() & Plane(&HE080, &H504, "EZY100", 51.471, -0.45, 90, "EGLL", 27))
        ' Focus is given first so that the Checked change runs as though the user ticked the box.
        form.Ground.Focus()
        form.Ground.Checked = True
        Check(Not form.Airborne.Checked AndAlso form.Disable.Checked, "Ground unticks Airborne and ticks Disable")
        form.Filter.Text = "*"
        form.MenuItem5.PerformClick()
        Dim planes As DataRowCollection = Rows(form.DataGrid1)
        Check(planes.Count = 1 AndAlso planes(0)("Flight") = "EZY100", "the ground table is listed")
        form.Ground.Checked = False
        Check(form.Airborne.Checked, "unticking Ground ticks Airborne")
    End Sub

    Sub ConflictNamesTrailingAircraftWithinItsSeparation()
        ' An aircraft bound for an airport missing from the airports file, then two 3 nm apart on
        ' headings 355 and 5. Beyond the 50 nm reduced-separation zone, 5 nm apart is more than half
        ' the minimum.
        Dim form As Form1 = Connected(Approach() & Plane(&HF0D0, &H601, "UNK601", 51.2, 1.0, 270, "ZZZZ", 9) &
            Plane(&HF0F8, &H701, "NTH355", 51.0, -0.45, 355, "EGLL", 9) & Plane(&HF120, &H702, "NTH005", 51.05, -0.45, 5, "EGLL", 9) &
            Plane(&HF148, &H302, "AFR789", 51.47, 1.0, 270, "EGLL", 27) & Plane(&HF170, &H303, "AFR790", 51.47, 1.134, 270, "EGLL", 27))
        form.Disable.Checked = True
        form.Filter.Text = "*"
        form.MenuItem5.PerformClick()
        Dim planes As DataRowCollection = Rows(form.DataGrid1)
        ' Rows keep the order of the slots, so row 2 is UNK601. Its destination, ZZZZ, is not in
        ' the airports file, which leaves Distance TD null.
        Check(planes.Count = 7 AndAlso IsDBNull(planes(2)("Distance TD")), planes.Count & " aircraft, the one to ZZZZ with no Distance TD")
        Dim conflicts As DataRowCollection = Rows(form.DataGrid2)
        Check(conflicts.Count = 2, conflicts.Count & " conflicts")
        Check(conflicts(1)("Flight1") = "NTH355" AndAlso conflicts(1)("Flight2") = "NTH005", "the pair across north")
        ' The headings 355 and 5 are 10 degrees apart across north; the expected value is -10, not
        ' 350.
        Near(-10, conflicts(1)("HDG diff"), "HDG diff across north")
        Dim conflict As DataRow = conflicts(0)
        Check(conflict("Flight1") = "BAW123" AndAlso conflict("Flight2") = "DLH456" AndAlso conflict("Airport") = EGLL27L, "the pair")
        ' atras gives 1 for BAW123 against DLH456 on heading 270, the same case that
        ' DistanceAndAtras checks directly.
        Check(conflict("To Move") = "1", "To Move " & conflict("To Move") & ": BAW123 trails")
        Near(3.74, conflict("Separation"), "Separation")
        Near(15.39, conflict("Distance TD"), "Distance TD of the trailing aircraft")
    End Sub

    Sub SeparationHoldsTrailingAircraftAndReleasesOnce()
        Dim form As Form1 = Connected(Approach())
        form.Filter.Text = "EGLL"
        form.Disable.Checked = True
        ' The same traffic with Disable unticked produces the writes below, so an empty result
        ' here is due to Disable alone.
        Check(Writes(AddressOf form.MenuItem5.PerformClick).Length = 0, "nothing is written with Disable ticked")
        form = Connected(Approach())
        form.Filter.Text = "EGLL"
        form.target.Value = 5
        ' The hold is one &H100C3 write followed by 21 &H100D1 writes, each followed by
        ' DLH456-free &H2900 = &H105, BAW123's ID. That makes 22 ID writes, and the release below
        ' adds 22 more.
        Dim expected As New List(Of String) From {"FSUIPC write &H2904 = &H100C3", "FSUIPC write &H2900 = &H105"}
        For i As Integer = 0 To 20
            expected.AddRange({"FSUIPC write &H2904 = &H100D1", "FSUIPC write &H2900 = &H105"})
        Next
        Dim hold As String() = Writes(AddressOf form.MenuItem5.PerformClick)
        Check(String.Join("|", hold) = String.Join("|", expected), "hold: " & String.Join("|", hold))
        Check(form.StatusBar1.Panels(2).Text = "B  1111", "panel: " & form.StatusBar1.Panels(2).Text)
        expected.Clear()
        For i As Integer = 0 To 20
            expected.AddRange({"FSUIPC write &H2904 = &H100CB", "FSUIPC write &H2900 = &H105"})
        Next
        expected.AddRange({"FSUIPC write &H2904 = &H100C2", "FSUIPC write &H2900 = &H105"})
        ' A condition that is never true simply pumps the form's timers for 3.5 seconds, long
        ' enough for the hold to be released exactly once and for nothing more to be written.
        Dim release As String() = Writes(Sub() WaitFor(Function() False, 3500))
        Check(String.Join("|", release) = String.Join("|", expected), "one release: " & String.Join("|", release))
        Check(form.StatusBar1.Panels(2).Text = "I", "panel: " & form.StatusBar1.Panels(2).Text)
    End Sub

    Sub SeparationHoldsUpToThreeAircraftAtOnce()
        Dim state As String = User(51.55, -0.3)
        For i As Integer = 0 To 3
            ' Pairs are 80 bytes apart, two 40-byte slots each, and use runways 9, 18, 27 and 36
            ' so that each pair is its own conflict. Trailing IDs run from &H105 to &H108.
            state &= Plane(&HF080 + 80 * i, &H105 + i, "TRAIL" & i, 51.47, -0.05, 270, "EGLL", CByte(9 + 9 * i)) &
                Plane(&HF0A8 + 80 * i, &H201 + i, "LEAD" & i, 51.47, -0.15, 270, "EGLL", CByte(9 + 9 * i))
        Next
        Dim form As Form1 = Connected(state)
        form.Filter.Text = "EGLL"
        form.target.Value = 5
        Dim written As String() = Writes(Sub()
                                             form.MenuItem5.PerformClick()
                                             WaitFor(Function() False, 3500)
                                         End Sub)
        For i As Integer = 0 To 3
            ' Hex gives the ID in upper-case digits without leading zeros, as the module's {1:X}
            ' format prints it.
            Dim id As String = "FSUIPC write &H2900 = &H" & Hex(&H105 + i)
            Dim count As Integer = Array.FindAll(written, Function(line) line = id).Length
            ' 44 ID writes is one full hold plus its release, as in the previous test, for each of
            ' the first three pairs. The fourth trailing aircraft gets none.
            Check(count = If(i < 3, 44, 0), count & " writes for the trailing aircraft of pair " & i)
        Next
        Check(Array.FindAll(written, Function(line) line.EndsWith("&H100C2")).Length = 3, "each of the three holds is released once")
        Check(form.StatusBar1.Panels(3).Text = "I" AndAlso form.StatusBar1.Panels(4).Text = "I", "slots 2 and 3 released")
    End Sub

    Sub HelpHandsTargetsToExplorer()
        Dim log As String = IO.Path.Combine(IO.Path.GetTempPath(), "fsais-test-explorer.log")
        IO.File.Delete(log)
        ' The test expects each target handed to explorer.exe to be appended as one line to the
        ' file this variable names.
        Environment.SetEnvironmentVariable("EXPLORER_LOG", log)
        Dim form As Form1 = Start(Nothing)
        form.MenuItem7.PerformClick()
        Check(WaitFor(Function() IO.File.Exists(log), 5000), "Readme reaches explorer.exe")
        form.MenuItem9.PerformClick()
        ' Two lines in the log mean both menu items have handed over their targets, in the order
        ' they were clicked.
        Check(WaitFor(Function() IO.File.ReadAllLines(log).Length = 2, 5000), "the web item reaches explorer.exe")
        Dim targets As String() = IO.File.ReadAllLines(log)
        Check(targets(0) = IO.Path.Combine(Application.StartupPath, "readme.htm") AndAlso IO.File.Exists(targets(0)), "Readme: " & targets(0))
        Check(targets(1) = "http://fsaiseparation.example", "web: " & targets(1))
    End Sub

    Sub DistanceAndAtras()
        Near(60, Funciones_ADF.distance(50, 10, 51, 10, "N"), "one degree of latitude")
        ' The longitudes differ by 359 degrees, but sin² of half of that equals sin² of 0.5°, so
        ' the result is one degree of longitude at the equator, 60 nm.
        Near(60, Funciones_ADF.distance(0, 179.5, 0, -179.5, "N"), "across the 180th meridian")
        Check(Funciones_ADF.atras(51.47, -0.05, 51.47, -0.15, 270) = 1, "the first is behind the second")
        ' Reversed, the bearing is about 90. Then ((90 - 270) Mod 360 + 540) Mod 360 - 180 = -180,
        ' whose size exceeds 90, so atras gives 2.
        Check(Funciones_ADF.atras(51.47, -0.15, 51.47, -0.05, 270) = 2, "the second is behind the first")
        ' From 179.9 to -179.9, dLon is -359.8°, whose sine equals that of 0.2°, so the bearing is
        ' about 90 and matches heading 90.
        Check(Funciones_ADF.atras(0, 179.9, 0, -179.9, 90) = 1, "behind across the 180th meridian")
    End Sub

End Module
