' Polls FSUIPC for the user aircraft's position and up to 95 AI traffic slots, fills the Planes
' table, then scans it for pairs bound for the same destination that are closer than a set
' separation and have similar headings, listing them in the Conflict table. For a listed pair,
' unless Disable is checked, separar sends control values for one aircraft through FSUIPC offsets
' &H2904 and &H2900 and starts one of three one-shot timers, whose Tick sends a further set for
' that aircraft and frees its slot. The slots share state through calculando, calculando2,
' calculando3 and plane_id, plane_id2, plane_id3, so at most three aircraft are handled at once.
' Form1_Load must build the table columns, read the airports file and apply the INI settings
' before connect opens FSUIPC and MenuItem5 starts Timer2, which repeats lee_datos every
' Refrescamiento seconds.
Imports System.IO
Imports System.Math
Imports System.ComponentModel

Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Number of rows the last lee_datos added to Planes; calcula_conflicto uses it as its loop
    ''' bound, so it must match the rows actually in Planes when that runs.
    ''' </summary>
    Dim contador As Integer
    ''' <summary>
    ''' Shared 41-byte buffer: lee_datos reads a 40-byte traffic slot into it, then overwrites its
    ''' first 20 bytes with that slot's plan record, so bytes 16 and 17 mean different things before
    ''' and after the second read.
    ''' </summary>
    Dim txt(40) As Byte
    ''' <summary>
    ''' Columns are added in Form1_Load; calcula_conflicto reads Planes by column index, so adding
    ''' or reordering columns there shifts every index it uses.
    ''' </summary>
    Dim Planes As New DataTable()
    Dim Conflict As New DataTable()
    ''' <summary>
    ''' Filled from the airports CSV; lee_datos reads each airport's latitude and longitude as items
    ''' 1 and 2.
    ''' </summary>
    Dim Airports As New DataTable()
    ''' <summary>
    ''' Three separation slots: plane_idN holds the aircraft ID a slot acts on and calculandoN is 1
    ''' while its ConflictN timer runs; separar claims a slot and the matching Tick handler clears
    ''' both fields.
    ''' </summary>
    Dim plane_id As Integer
    Dim plane_id2 As Integer
    Dim plane_id3 As Integer
    Dim avion1 As Integer
    Dim avion2 As Integer
    Dim avion3 As Integer
    Dim calculando As Integer
    Dim calculando2 As Integer
    Dim calculando3 As Integer
    ''' <summary>
    ''' User aircraft position in degrees, refreshed by each lee_datos and used for every row's
    ''' Distance TU.
    ''' </summary>
    Dim ULatitude As Double
    Dim ULongitude As Double

    ''' <summary>
    ''' Windows Forms needs the single-threaded apartment for its controls and for the message loop
    ''' that Application.Run starts.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New Form1)
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds Planes from scratch on each call: clears it, reads the user position, walks 95
    ''' slots of 40 bytes from the airborne or ground base, and adds a row for each non-empty slot
    ''' whose destination passes Filter, then runs calcula_conflicto on the result. Any exception
    ''' leaves Planes filled only as far as it got and shows the error text in the status bar.
    ''' </summary>
    Private Sub lee_datos()
        Try
            Dim a, su_offset, su_token, su_size, su_valor As Integer
            Dim UPosition64 As Long

            StatusBar1.Panels(1).Text = "Refreshing FS Data"
            Planes.Rows.Clear()
            ' Each value takes three steps: FSUIPC_Read queues the offset and size and returns a
            ' token, FSUIPC_Process carries out the queued requests, and FSUIPC_Get copies out the
            ' result for that token, so Get must come after Process.
            fsuipc.FSUIPC_Read(1376, 8, su_token, su_size)
            fsuipc.FSUIPC_Process(su_valor)
            fsuipc.FSUIPC_Get(su_token, UPosition64)
            ' The 64-bit value is scaled so that 10001750 * 2^32 comes out as 90 degrees; half of
            ' that gives 45.
            ULatitude = UPosition64 * 90.0 / (10001750.0 * 65536.0 * 65536.0)

            fsuipc.FSUIPC_Read(1384, 8, su_token, su_size)
            fsuipc.FSUIPC_Process(su_valor)
            fsuipc.FSUIPC_Get(su_token, UPosition64)
            ' Longitude spans the full 64-bit range, 2^64 standing for 360 degrees, so 2^62 gives
            ' 90 and negative values give west longitudes.
            ULongitude = UPosition64 * 360.0 / (65536.0 * 65536.0 * 65536.0 * 65536.0)

            StatusBar1.Panels(0).Text = "User position Latitude: " & Format(ULatitude, "F") & " Longitude: " & Format(ULongitude, "F")


            Dim avion_origen As String
            Dim avion_nombre As String
            Dim avion_destino As String
            Dim avion_pista As String
            Dim su_offset_plan As Integer
            contador = 0
            ' The chosen checkbox picks the base offset; the two CheckedChanged handlers keep one
            ' of them checked.
            If Airborne.Checked = True Then su_offset = &HF080 '61568
            If Ground.Checked = True Then su_offset = &HE080 '57472
            ' Slot a sits at base + 40 * (a - 1); su_offset advances by 40 at the bottom of the
            ' loop even for empty or filtered slots, so the slot and plan offsets stay in step.
            For a = 1 To 95
                avion_origen = ""
                avion_nombre = ""
                avion_destino = ""
                avion_pista = ""
                fsuipc.FSUIPC_Read(su_offset, 40, su_token, su_size)
                fsuipc.FSUIPC_Process(su_valor)
                fsuipc.FSUIPC_Get(su_token, 40, txt)
                Dim avion_id As String
                Dim row As DataRow
                ' Two hex digits a byte, so a slot whose first four bytes are zero yields
                ' "&H00000000" and is skipped.
                avion_id = "&H" & Hex(txt(3)).PadLeft(2, "0") & Hex(txt(2)).PadLeft(2, "0") & Hex(txt(1)).PadLeft(2, "0") & Hex(txt(0)).PadLeft(2, "0")
                If avion_id <> "&H00000000" Then
                    row = Planes.NewRow
                    row("ID") = avion_id
                    ' Bytes 22 to 36 hold the flight name; zero bytes are dropped rather than
                    ' ending the string, and Trim then removes padding.
                    For i = 22 To 36
                        If txt(i) <> 0 Then
                            avion_nombre = avion_nombre + Chr(txt(i))
                        End If
                    Next
                    row("Flight") = Trim(avion_nombre)
                    ' Codes 128 to 146 map to text, with 132 and 133 both giving Pushback; any
                    ' other value leaves Status null.
                    Select Case txt(37)
                        Case 128
                            row("Status") = "Initialising"
                        Case Is = 129
                            row("Status") = "Sleeping"
                        Case Is = 130
                            row("Status") = "Filing flight plan"
                        Case Is = 131
                            row("Status") = "Obtaining clearance"
                        Case Is = 132
                            row("Status") = "Pushback"
                        Case Is = 133
                            row("Status") = "Pushback"
                        Case Is = 134
                            row("Status") = "Starting up"
                        Case Is = 135
                            row("Status") = "Preparing to taxi"
                        Case Is = 136
                            row("Status") = "Taxiing out"
                        Case Is = 137
                            row("Status") = "Take off "
                        Case Is = 138
                            row("Status") = "Taking off"
                        Case Is = 139
                            row("Status") = "Departing"
                        Case Is = 140
                            row("Status") = "Enroute"
                        Case Is = 141
                            row("Status") = "In the pattern"
                        Case Is = 142
                            row("Status") = "Landing"
                        Case Is = 143
                            row("Status") = "Rolling out"
                        Case Is = 144
                            row("Status") = "Going around"
                        Case Is = 145
                            row("Status") = "Taxiing in"
                        Case Is = 146
                            row("Status") = "Shutting down"
                    End Select
                    ' Latitude, longitude and altitude are 4-byte floats at bytes 4, 8 and 12 of
                    ' the slot.
                    row("Latitude") = BitConverter.ToSingle(txt, &H4)
                    row("Longitude") = BitConverter.ToSingle(txt, &H8)
                    row("Altitude") = BitConverter.ToSingle(txt, &HC)
                    ' Bytes 16 and 17 form an unsigned 16-bit value in which 65536 is a full turn;
                    ' txt(17) = 64 and txt(16) = 0 give 16384, which is 90 degrees. This has to be
                    ' read before the plan read below overwrites those bytes.
                    row("Heading") = ((txt(17) * 256 + txt(16)) * 360) / 65536
                    ' Plan records start at 53248 and are 20 bytes each, half the slot size, so
                    ' the slot's offset from 57344 is halved. Airborne slot 1 at 61568 gives 53248
                    ' + 4224 / 2 = 55360 and ground slot 1 at 57472 gives 53312; the difference is
                    ' always even, so the division is exact.
                    su_offset_plan = 53248 + (su_offset - 57344) / 2

                    fsuipc.FSUIPC_Read(su_offset_plan, 20, su_token, su_size)
                    fsuipc.FSUIPC_Process(su_valor)
                    fsuipc.FSUIPC_Get(su_token, 20, txt)
                    ' In the plan record, bytes 8 to 11 are the origin code and 12 to 15 the
                    ' destination code, each up to four characters with zero bytes dropped.
                    For i = 8 To 11
                        If txt(i) <> 0 Then
                            avion_origen = avion_origen + Chr(txt(i))
                        End If
                    Next
                    For i = 12 To 15
                        If txt(i) <> 0 Then
                            avion_destino = avion_destino + Chr(txt(i))
                        End If
                    Next
                    ' Slots whose destination differs from Filter.Text are neither added nor
                    ' counted in contador, unless the filter text is "*".
                    If Filter.Text = avion_destino OrElse Filter.Text = "*" Then
                        Dim arrayair
                        ' Quotes are doubled for the Select expression. If no airport matches,
                        ' Distance TD stays empty and calcula_conflicto passes the aircraft by.
                        arrayair = Airports.Select("ICAO = '" & avion_destino.Replace("'", "''") & "'")
                        ' Distance TD is measured to the plain destination code, before the runway
                        ' is appended below; the airport's position comes from items 1 and 2 of
                        ' the first match.
                        If arrayair.Length > 0 Then row("Distance TD") = Funciones_ADF.distance(row("Latitude"), row("Longitude"), arrayair(0).item(1), arrayair(0).item(2), "N")
                        ' Distance to the user aircraft; calcula_conflicto calls separar only for
                        ' aircraft with this value under 100.
                        row("Distance TU") = Funciones_ADF.distance(row("Latitude"), row("Longitude"), ULatitude, ULongitude, "N")
                        ' A runway number of zero means none and leaves Runway empty. Str puts a
                        ' leading space before positive numbers, so runway 27 with code 2 gives
                        ' Runway " 27R" and, for destination ABCD, Destination "ABCD  27R" with
                        ' two spaces.
                        If txt(16) <> 0 Then
                            avion_pista = Str(txt(16))
                            avion_destino = avion_destino + " " + Str(txt(16))
                            Select Case txt(17)
                                Case Is = 1
                                    avion_destino = avion_destino + "L"
                                    avion_pista = avion_pista + "L"
                                Case Is = 2
                                    avion_destino = avion_destino + "R"
                                    avion_pista = avion_pista + "R"
                                Case Is = 3
                                    avion_destino = avion_destino + "C"
                                    avion_pista = avion_pista + "C"
                                Case Is = 4
                                    avion_destino = avion_destino + "W"
                                    avion_pista = avion_pista + "W"
                            End Select
                        End If
                        ' Because Destination now carries the runway text, the equality test on it
                        ' in calcula_conflicto pairs aircraft only when both destination and
                        ' runway text match.
                        row("Destination") = avion_destino
                        row("Origin") = avion_origen
                        row("Runway") = avion_pista
                        Planes.Rows.Add(row)
                        contador = contador + 1
                    End If
                End If
                su_offset = su_offset + 40
            Next a
            ' The conflict pass has to wait until Planes is complete, because it reads rows by
            ' index up to contador.
            DataGrid1.DataSource = Planes
            calcula_conflicto()
            StatusBar1.Panels(1).Text = "Connected"
        Catch
            StatusBar1.Panels(1).Text = "Error in program"
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Conflict from the current Planes rows and, for each conflict found, may call
    ''' separar on one aircraft of the pair; it relies on contador and on the Planes column order
    ''' set in Form1_Load.
    ''' </summary>
    Private Sub calcula_conflicto()
        Try
            StatusBar1.Panels(1).Text = "Calculating conflicts"
            Conflict.Rows.Clear()
            Dim divisor As Integer
            Dim c As Integer
            Dim d As Integer
            Dim distanc As Single
            Dim separacion_minima As Single
            Dim Avion As Integer
            Dim conf As DataRow
            ' d starts at c, so each pair is visited once. The c = d pair drops out at the Flight
            ' comparison, as does any pair sharing a flight name. Indexes follow the Planes column
            ' order: 0 ID, 1 Flight, 2 Latitude, 3 longitude, 5 Heading, 8 Destination, 10
            ' Distance TD, 11 Distance TU. A row with no Distance TD (its destination is not in
            ' the airports file) has no threshold, so it and its pairs, all on that destination,
            ' are passed by.
            For c = 0 To contador - 1
                If Planes.Rows(c).Item(0) <> "&H00000000" And Not IsDBNull(Planes.Rows(c).Item(10)) Then
                    For d = c To contador - 1
                        If Planes.Rows(d).Item(0) <> "&H00000000" Then
                            ' Val turns each stored Single back into a number for
                            ' Funciones_ADF.distance, which gets both positions and the "N"
                            ' option.
                            distanc = Funciones_ADF.distance(Val(Planes.Rows(c).Item(2)), Val(Planes.Rows(c).Item(3)), Val(Planes.Rows(d).Item(2)), Val(Planes.Rows(d).Item(3)), "N")
                            ' The threshold depends only on row c's distance to destination.
                            ' Within Reduced nm it is Minimo; beyond that it is half of Minimo (7
                            ' gives 3.5). divisor goes on to separar, so the target used there is
                            ' 10 or 5 by default.
                            If Val(Planes.Rows(c).Item(10)) < Reduced.Value Then
                                separacion_minima = Minimo.Value
                                divisor = 1
                            Else
                                separacion_minima = Minimo.Value / 2
                                divisor = 2
                            End If
                            ' A conflict needs all four: closer than the threshold, different
                            ' flight names, equal Destination text, and a heading gap under
                            ' Diferencia. (h1 - h2 + 540) Mod 360 - 180 gives the signed gap from
                            ' -180 to 180; headings 10 and 350 give (10 - 350 + 540) Mod 360 - 180
                            ' = 20, not 340.
                            If distanc < separacion_minima And Planes.Rows(c).Item(1) <> Planes.Rows(d).Item(1) And Planes.Rows(c).Item(8) = Planes.Rows(d).Item(8) And Math.Abs((Val(Planes.Rows(c).Item(5)) - Val(Planes.Rows(d).Item(5)) + 540) Mod 360 - 180) < Diferencia.Value Then
                                ' atras gets both positions and row c's heading. A result of 1
                                ' selects row c and 2 selects row d as the aircraft to move; any
                                ' other value still records the conflict, but with no distances
                                ' and no separar call.
                                Avion = Funciones_ADF.atras(Val(Planes.Rows(c).Item(2)), Val(Planes.Rows(c).Item(3)), Val(Planes.Rows(d).Item(2)), Val(Planes.Rows(d).Item(3)), Val(Planes.Rows(c).Item(5)))
                                conf = Conflict.NewRow
                                conf("Flight1") = Trim(Planes.Rows(c).Item(1))
                                conf("Flight2") = Trim(Planes.Rows(d).Item(1))
                                conf("Airport") = Trim(Planes.Rows(d).Item(8))
                                conf("Separation") = distanc
                                conf("HDG diff") = (Val(Planes.Rows(c).Item(5)) - Val(Planes.Rows(d).Item(5)) + 540) Mod 360 - 180
                                conf("To Move") = Avion
                                If Avion = 1 Then
                                    conf("Distance TD") = Val(Planes.Rows(c).Item(10))
                                    conf("Distance TU") = Val(Planes.Rows(c).Item(11))
                                    ' separar is called only when Disable is unchecked, the
                                    ' aircraft is under 100 from the user and is farther from its
                                    ' destination than Nomove. Val reads the "&H" ID string as
                                    ' hexadecimal, giving back the numeric ID.
                                    If (Disable.Checked = False) And Val(Planes.Rows(c).Item(11)) < 100 And Val(Planes.Rows(c).Item(10)) > Nomove.Value Then separar(Val(Planes.Rows(c).Item(0)), distanc, divisor)
                                End If
                                If Avion = 2 Then
                                    conf("Distance TD") = Val(Planes.Rows(d).Item(10))
                                    conf("Distance TU") = Val(Planes.Rows(d).Item(11))
                                    If (Disable.Checked = False) And Val(Planes.Rows(d).Item(11)) < 100 And Val(Planes.Rows(d).Item(10)) > Nomove.Value Then separar(Val(Planes.Rows(d).Item(0)), distanc, divisor)
                                End If
                                Conflict.Rows.Add(conf)
                            End If
                        End If
                    Next
                End If
            Next
            DataGrid2.DataSource = Conflict
        Catch
            StatusBar1.Panels(1).Text = "Error in program"
        End Try
    End Sub

    ''' <summary>
    ''' Closes the FSUIPC link before closing the form; Form1_Closing then saves the settings.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        fsuipc.FSUIPC_Close()
        Me.Close()

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        connect()
    End Sub
    ''' <summary>
    ''' Airborne and Ground act as a pair: setting one's CheckState raises the other's handler,
    ''' which sets this one to match, and the chain stops once nothing changes, leaving one of them
    ''' checked.
    ''' </summary>
    Private Sub Airborne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Airborne.CheckedChanged
        If Airborne.Checked = True Then
            Ground.CheckState = CheckState.Unchecked
        Else
            Ground.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Choosing Ground also checks Disable, so no separar calls are made while it stays checked;
    ''' unchecking Ground does not clear Disable.
    ''' </summary>
    Private Sub Ground_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ground.CheckedChanged
        If Ground.Checked = True Then
            Airborne.CheckState = CheckState.Unchecked
            Disable.Checked = True
        Else
            Airborne.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Starts polling: one read at once, then Timer2 repeats every Refrescamiento seconds. connect
    ''' enables this item once the link is open.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        lee_datos()
        Timer2.Interval = Refrescamiento.Value * 1000
        Timer2.Start()
    End Sub

    ''' <summary>
    ''' Claims the first free slot of three for aircraft ID avion, sends FSUIPC control values for
    ''' it and arms that slot's ConflictN timer. It does nothing if all three slots are busy or
    ''' avion already holds one, so one aircraft is never in two slots. dist is an Integer, so the
    ''' Single separation passed in is rounded, 3.4 becoming 3.
    ''' </summary>
    Private Sub separar(ByVal avion As Integer, ByVal dist As Integer, ByVal divisor As Integer)
        Try
            Dim contador As Integer
            Dim su_token, su_result, su_valor As Integer
            If (calculando = 0) And (plane_id <> avion) And plane_id2 <> avion And plane_id3 <> avion Then
                StatusBar1.Panels(2).Text = "B"
                calculando = 1
                plane_id = avion
                ' Each command is a pair of writes, the value to &H2904 and the aircraft ID to
                ' &H2900, sent together by FSUIPC_Process; one value is sent once, then a second
                ' value is sent 21 times (0 To 20).
                fsuipc.FSUIPC_Write(&H2904, &H100C3, su_token, su_result)
                fsuipc.FSUIPC_Write(&H2900, plane_id, su_token, su_result)
                fsuipc.FSUIPC_Process(su_valor)
                For contador = 0 To 20
                    fsuipc.FSUIPC_Write(&H2904, &H100D1, su_token, su_result)
                    fsuipc.FSUIPC_Write(&H2900, plane_id, su_token, su_result)
                    fsuipc.FSUIPC_Process(su_valor)
                Next
                Dim aviso As Integer
                ' Delay in milliseconds: the gap between the target separation, divided as in
                ' calcula_conflicto, and the current one, over 0.9, times 1000. With target 10,
                ' divisor 2 and dist 3 it is (5 - 3) / 0.9 * 1000, about 2222 ms.
                aviso = ((target.Value / divisor - dist) / 0.9) * 1000
                ' aviso is an Integer, so this catches zero or negative delays, which occur once
                ' dist reaches the target; Timer.Interval must be above zero, so 1 ms is used.
                If aviso < 0.5 Then aviso = 1
                StatusBar1.Panels(2).Text = "B " + Str(aviso)
                Conflict1.Interval = aviso
                Conflict1.Start()
            Else
                ' Second slot, same steps with calculando2, plane_id2, status panel 3 and
                ' Conflict2; reached only when slot 1 is busy or avion is already in a slot, and
                ' the ID checks reject avion if it holds any slot.
                If (calculando2 = 0) And (plane_id <> avion) And plane_id2 <> avion And plane_id3 <> avion Then
                    StatusBar1.Panels(3).Text = "B"
                    calculando2 = 1
                    plane_id2 = avion
                    fsuipc.FSUIPC_Write(&H2904, &H100C3, su_token, su_result)
                    fsuipc.FSUIPC_Write(&H2900, plane_id2, su_token, su_result)
                    fsuipc.FSUIPC_Process(su_valor)
                    For contador = 0 To 20
                        fsuipc.FSUIPC_Write(&H2904, &H100D1, su_token, su_result)
                        fsuipc.FSUIPC_Write(&H2900, plane_id2, su_token, su_result)
                        fsuipc.FSUIPC_Process(su_valor)
                    Next
                    Dim aviso As Integer
                    aviso = ((target.Value / divisor - dist) / 0.9) * 1000
                    If aviso < 0.5 Then aviso = 1
                    StatusBar1.Panels(3).Text = "B " + Str(aviso)
                    Conflict2.Interval = aviso
                    Conflict2.Start()
                Else
                    ' Third slot, using panel 4 and Conflict3; if it is busy too, the call returns
                    ' without acting.
                    If (calculando3 = 0) And plane_id <> avion And plane_id2 <> avion And plane_id3 <> avion Then
                        StatusBar1.Panels(4).Text = "B"
                        calculando3 = 1
                        plane_id3 = avion
                        fsuipc.FSUIPC_Write(&H2904, &H100C3, su_token, su_result)
                        fsuipc.FSUIPC_Write(&H2900, plane_id3, su_token, su_result)
                        fsuipc.FSUIPC_Process(su_valor)
                        For contador = 0 To 20
                            fsuipc.FSUIPC_Write(&H2904, &H100D1, su_token, su_result)
                            fsuipc.FSUIPC_Write(&H2900, plane_id3, su_token, su_result)
                            fsuipc.FSUIPC_Process(su_valor)
                        Next
                        Dim aviso As Integer
                        aviso = ((target.Value / divisor - dist) / 0.9) * 1000
                        If aviso < 0.5 Then aviso = 1
                        StatusBar1.Panels(4).Text = "B " + Str(aviso)
                        Conflict3.Interval = aviso
                        Conflict3.Start()
                    End If
                End If
            End If
        Catch
            StatusBar1.Panels(1).Text = "Error in program"
        End Try
    End Sub

    ''' <summary>
    ''' Re-reading Refrescamiento on each tick lets a changed refresh rate take effect from the next
    ''' interval.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        lee_datos()
        Timer2.Interval = Refrescamiento.Value * 1000
        Timer2.Start()
    End Sub

    ''' <summary>
    ''' Ends slot 1: stops the one-shot timer, sends one control value 21 times and another once for
    ''' plane_id, then frees the slot. Conflict2_Tick and Conflict3_Tick do the same for their
    ''' slots.
    ''' </summary>
    Private Sub Conflict1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conflict1.Tick
        Conflict1.Stop()
        Dim contador As Integer
        Dim su_token, su_result, su_valor As Integer
        For contador = 0 To 20
            fsuipc.FSUIPC_Write(&H2904, &H100CB, su_token, su_result)
            fsuipc.FSUIPC_Write(&H2900, plane_id, su_token, su_result)
            fsuipc.FSUIPC_Process(su_valor)
        Next
        fsuipc.FSUIPC_Write(&H2904, &H100C2, su_token, su_result)
        fsuipc.FSUIPC_Write(&H2900, plane_id, su_token, su_result)
        fsuipc.FSUIPC_Process(su_valor)
        ' The slot is freed only here, so until this timer fires separar skips this aircraft and
        ' cannot reuse the slot.
        calculando = 0
        plane_id = 0
        StatusBar1.Panels(2).Text = "I"
    End Sub

    Private Sub Conflict2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conflict2.Tick
        Conflict2.Stop()
        Dim contador As Integer
        Dim su_token, su_result, su_valor As Integer
        For contador = 0 To 20
            fsuipc.FSUIPC_Write(&H2904, &H100CB, su_token, su_result)
            fsuipc.FSUIPC_Write(&H2900, plane_id2, su_token, su_result)
            fsuipc.FSUIPC_Process(su_valor)
        Next
        fsuipc.FSUIPC_Write(&H2904, &H100C2, su_token, su_result)
        fsuipc.FSUIPC_Write(&H2900, plane_id2, su_token, su_result)
        fsuipc.FSUIPC_Process(su_valor)
        calculando2 = 0
        plane_id2 = 0
        StatusBar1.Panels(3).Text = "I"
    End Sub

    Private Sub Conflict3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conflict3.Tick
        Conflict3.Stop()
        Dim contador As Integer
        Dim su_token, su_result, su_valor As Integer
        For contador = 0 To 20
            fsuipc.FSUIPC_Write(&H2904, &H100CB, su_token, su_result)
            fsuipc.FSUIPC_Write(&H2900, plane_id3, su_token, su_result)
            fsuipc.FSUIPC_Process(su_valor)
        Next
        fsuipc.FSUIPC_Write(&H2904, &H100C2, su_token, su_result)
        fsuipc.FSUIPC_Write(&H2900, plane_id3, su_token, su_result)
        fsuipc.FSUIPC_Process(su_valor)
        plane_id3 = 0
        calculando3 = 0
        StatusBar1.Panels(4).Text = "I"
    End Sub

    ''' <summary>
    ''' Opens readme.htm from the program folder through explorer.exe; the Help items below open web
    ''' pages the same way.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Shell("explorer.exe " + Application.StartupPath + "\readme.htm", AppWinStyle.NormalFocus)

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Shell("explorer.exe http://www.flightsimmer.com/forums/", AppWinStyle.NormalFocus)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Shell("explorer.exe http://fsaiseparation.example", AppWinStyle.NormalFocus)

    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Shell("explorer.exe http://www.flightsimmer.com", AppWinStyle.NormalFocus)

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Shell("explorer.exe http://www.projectai.com", AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' Loads the airports CSV from the program folder into Airports, one row per line, and binds
    ''' Filter to it so that its text is an ICAO code. Lines starting with ";" are skipped. Split
    ''' fields fill ICAO, Latitude, Longitude and Altitude by position, with the DataTable
    ''' converting text to Single; a line with more than four fields makes Rows.Add throw.
    ''' Exceptions are not caught here; the Finally only closes the reader.
    ''' </summary>
    Private Sub lee_Airports()

        Dim siguiente As Integer
        Dim objStreamReader As StreamReader
        objStreamReader = File.OpenText(Application.StartupPath + "\Airports_FS2004.csv")
        Try
            Do
                ' Peek returns -1 at end of file, which ends the loop.
                siguiente = objStreamReader.Peek()
                If siguiente > -1 Then
                    Dim strLine As String = objStreamReader.ReadLine()
                    If Not strLine Like ";*" Then
                        Dim values As Object() = strLine.Split(",")
                        Airports.Rows.Add(values)
                    End If
                End If
            Loop Until siguiente = -1
        Finally
            objStreamReader.Close()
        End Try
        ' Add the object to the ComboBox
        Filter.DataSource = Airports
        Filter.DisplayMember = "ICAO"
    End Sub

    ''' <summary>
    ''' Saves the six settings that Form1_Load reads back from FSAIS.INI in the program folder.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        INIWrapper.WriteINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Min Separation", Minimo.Value)
        INIWrapper.WriteINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Desired Separation", target.Value)
        INIWrapper.WriteINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Refresh Rate", Refrescamiento.Value)
        INIWrapper.WriteINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "HDG Difference", Diferencia.Value)
        INIWrapper.WriteINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "No move zone", Nomove.Value)
        INIWrapper.WriteINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Reduced Separation", Reduced.Value)
    End Sub

    ''' <summary>
    ''' Setup order matters: the checkbox pair gets a valid state, columns are created before any
    ''' rows are added, the airports are loaded into their table, and then the saved settings are
    ''' applied.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Airborne.Checked = True
        Conflict.Columns.Add("Flight1", System.Type.GetType("System.String"))
        Conflict.Columns.Add("Flight2", System.Type.GetType("System.String"))
        Conflict.Columns.Add("Airport", System.Type.GetType("System.String"))
        Conflict.Columns.Add("Separation", System.Type.GetType("System.Single"))
        Conflict.Columns.Add("HDG diff", System.Type.GetType("System.Single"))
        Conflict.Columns.Add("To Move", System.Type.GetType("System.String"))
        Conflict.Columns.Add("Distance TD", System.Type.GetType("System.Single"))
        Conflict.Columns.Add("Distance TU", System.Type.GetType("System.Single"))

        Planes.Columns.Add("ID", System.Type.GetType("System.String"))
        Planes.Columns.Add("Flight", System.Type.GetType("System.String"))
        Planes.Columns.Add("Latitude", System.Type.GetType("System.Single"))
        ' Named in lowercase here while lee_datos writes row("Longitude"); DataTable column lookup
        ' ignores case when no other column differs only by case, so both refer to this column.
        Planes.Columns.Add("longitude", System.Type.GetType("System.Single"))
        Planes.Columns.Add("Altitude", System.Type.GetType("System.Single"))
        Planes.Columns.Add("Heading", System.Type.GetType("System.Single"))
        Planes.Columns.Add("Status", System.Type.GetType("System.String"))
        Planes.Columns.Add("Origin", System.Type.GetType("System.String"))
        Planes.Columns.Add("Destination", System.Type.GetType("System.String"))
        Planes.Columns.Add("Runway", System.Type.GetType("System.String"))
        Planes.Columns.Add("Distance TD", System.Type.GetType("System.Single"))
        Planes.Columns.Add("Distance TU", System.Type.GetType("System.Single"))

        Airports.Columns.Add("ICAO", System.Type.GetType("System.String"))
        Airports.Columns.Add("Latitude", System.Type.GetType("System.Single"))
        Airports.Columns.Add("Longitude", System.Type.GetType("System.Single"))
        Airports.Columns.Add("Altitude", System.Type.GetType("System.Single"))
        ' Mono's DataGrid throws when it loses the focus while it has no data source.
        DataGrid1.DataSource = Planes
        DataGrid2.DataSource = Conflict

        lee_Airports()
        ' Val returns 0 when the text read has no leading number, so an entry without one becomes
        ' 0.
        Minimo.Value = Val(INIWrapper.GetINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Min Separation"))
        target.Value = Val(INIWrapper.GetINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Desired Separation"))
        Refrescamiento.Value = Val(INIWrapper.GetINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Refresh Rate"))
        Diferencia.Value = Val(INIWrapper.GetINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "HDG Difference"))
        Nomove.Value = Val(INIWrapper.GetINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "No move zone"))
        Reduced.Value = Val(INIWrapper.GetINIValue(Application.StartupPath + "\FSAIS.INI", "Options", "Reduced Separation"))
    End Sub

    ''' <summary>
    ''' Initializes the FSUIPC interface and opens the link. On failure it leaves the menus as they
    ''' are so the user can retry; on success it turns the connect item off and the start item on.
    ''' </summary>
    Private Sub connect()
        fsuipc.FSUIPC_Initialization()
        Dim errorcode As Integer
        If fsuipc.FSUIPC_Open(0, errorcode) = False Then
            StatusBar1.Panels(1).Text = "FS not started connection failed"
            Exit Sub
        End If
        MenuItem4.Enabled = False
        MenuItem5.Enabled = True
        StatusBar1.Panels(1).Text = "Connected"

    End Sub

End Class
