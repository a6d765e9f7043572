' Monitors a battery cell through a 1-Wire USB adapter. On load it finds the first device on the
' bus, reads the stored sense-resistor and empty-voltage settings, and starts a timer. Each tick
' holds the adapter exclusively and reads voltage, current and accumulated-charge registers. While
' a measurement runs, each tick also switches the FETs to get unloaded and loaded voltages, logs a
' tab-separated line, charts both voltages, and stops once the loaded voltage drops below the
' empty threshold. Start clears the charge accumulator, Save writes the log, and Exit writes
' changed settings back to EEPROM before ending.
Imports System
Imports DalSemi.OneWire
Imports System.IO
Public Class Form1
    Dim adapter As DalSemi.OneWire.Adapter.PortAdapter = Nothing
    Dim state As Object
    Dim VoltageDataU(100000) As Double
    Dim VoltageDataL(100000) As Double
    Dim address(7) As Byte
    Dim I As Long
    ''' <summary>
    ''' SenseR is the value read at load and SenseR2 the value at exit; Exit compares them to decide
    ''' whether to rewrite the EEPROM.
    ''' </summary>
    Dim SenseR, SenseR2 As Double
    Dim EmptyCellVoltage, EmptyCellVoltage2 As Integer
    Dim Starttime As Date
    Dim Sampletime As TimeSpan = New TimeSpan(0)
    Public VoltageU, VoltageL, Current, Temperature As Double
    Public ACR As Single
    Public Ready As Boolean
    Public gStatus As Byte
    Public DS2751_address As String
    Public DataFileName As String
    Public Measure As Boolean
    Public logdata As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            StartButton.Visible = False
            StopButton.Visible = False
            SaveButton.Visible = False
            Chart1.Visible = False
            Label9.Visible = False
            Label10.Visible = False
            Time.Visible = False
            Label12.Visible = False

            ' If this lookup throws, adapter stays Nothing, the next Try fails on its first
            ' adapter call, and that failure is caught there.
            adapter = AccessProvider.GetAdapter("{DS9490}", "USB1") 'select usb1 port
            ToolStripStatusLabel2.Text = "Adapter: " & adapter.AdapterName & " Port: " & adapter.PortName

            Measure = False
            Timer1.Enabled = False
        Catch ex As Exception
            ResultsTextBox.Text = "Error: " & ex.ToString
        End Try

        Try
            ActivityPicture.BackColor = Color.Red
            ActivityPicture.Refresh()
            ' The activity box is red while waiting for exclusive bus access, green once it is
            ' held, and gray when the work is done.
            adapter.BeginExclusive(1)
            ActivityPicture.BackColor = Color.LightGreen
            ActivityPicture.Refresh()
            adapter.Speed = DalSemi.OneWire.Adapter.OWSpeed.SPEED_REGULAR ' do not switch to OD but standard speed mode
            adapter.ExcludeFamily(&H81)  'disable search for iButtons
            adapter.GetFirstDevice(address, 0) ' search the 1-Wire bus and retrieve address of 1st DS2751
            ResultsTextBox.Text = System.BitConverter.ToString(address)

            StartButton.Visible = True

            ActivityPicture.BackColor = Color.Gray
            ActivityPicture.Refresh()

            ' Both bytes are recalled before the read at &H20, which then returns them one after
            ' the other.
            Onewire_Recall(&H20) 'recall sense resistor value
            Onewire_Recall(&H21)
            Onewire_Read(&H20)
            SenseR = adapter.GetByte
            ' The first byte is the whole part and the second is hundredths, so bytes 25 and 50
            ' give 2550, then 25.50; a zero result falls back to 25.
            SenseR = adapter.GetByte + 100 * SenseR
            SenseR = SenseR / 100
            If SenseR = 0 Then SenseR = 25
            NumericUpDown.Value = SenseR

            Onewire_Recall(&H22) 'recall empty cell voltage
            Onewire_Recall(&H23)
            Onewire_Read(&H22)
            EmptyCellVoltage = adapter.GetByte
            ' The same two-byte encoding without the division: bytes 8 and 0 give 800. The spin
            ' box value is in millivolts, and the tick divides it by 1000 to compare it in volts.
            EmptyCellVoltage = adapter.GetByte + 100 * EmptyCellVoltage
            If EmptyCellVoltage = 0 Then EmptyCellVoltage = 800
            VoltageEmpty2.Value = EmptyCellVoltage

            adapter.EndExclusive()
            Timer1.Enabled = True
        Catch ex As Exception
            ResultsTextBox.Text = "Error: " & ex.ToString
            If adapter IsNot Nothing Then adapter.EndExclusive()
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try

            ActivityPicture.BackColor = Color.Red
            ActivityPicture.Refresh()
            adapter.BeginExclusive(1)
            ActivityPicture.BackColor = Color.LightGreen
            ActivityPicture.Refresh()

            If Measure Then
                Sampletime = Now.Subtract(Starttime)
                Time.Text = Sampletime.ToString("hh\:mm\:ss")
                ' FET_OFF before the read gives the unloaded voltage, and FET_ON before the second
                ' read gives the loaded one, so this order decides which value is which.
                FET_OFF()
                Onewire_Read(&HC) 'Voltage unloaded
                VoltageU = adapter.GetByte

                ' The first byte is treated as signed and shifted by 8, and the second byte
                ' divided by 32 adds the low bits. For example, bytes 102 and 96 give 816 + 3 =
                ' 819, and 819 × 0.00488 = 3.997 V.
                If VoltageU > 127 Then VoltageU -= 256
                VoltageU = VoltageU * 8
                VoltageU = 0.00488 * (VoltageU + (adapter.GetByte / 32))
                VoltageD.Text = Format(VoltageU, "0.000")
                FET_ON()
                Onewire_Read(&HC) 'Voltage loaded
                VoltageL = adapter.GetByte
                If VoltageL > 127 Then VoltageL -= 256
                VoltageL = VoltageL * 8
                VoltageL = 0.00488 * (VoltageL + (adapter.GetByte / 32))

                Onewire_Read(&H10) 'Current ACR
                ' A 16-bit count (high × 256 + low) scaled by 6.25 divided by the sense value; 400
                ' counts with a sense value of 25 gives 100, which the log header labels mAh.
                ACR = 256 * adapter.GetByte
                ACR = (6.25 / NumericUpDown.Value) * (ACR + adapter.GetByte)
                VoltageDL.Text = Format(VoltageL, "0.000")
                ACRD.Text = Format(ACR, "0.00")

                Onewire_Read(&HE) 'Current in A
                ' The high byte times 32 plus the low byte divided by 8, scaled by 2^-6 divided by
                ' the sense value. For example, bytes 2 and 16 give 66, and 66 / 64 / 25 ≈ 0.041
                ' A.
                Current = 32 * adapter.GetByte
                Current = (2 ^ -6 / NumericUpDown.Value) * (Current + (adapter.GetByte / 8))
                CurrentD.Text = Format(Current, "0.000")

                ' Each sample adds one line to logdata, and Save writes the whole text unchanged.
                logdata = logdata & vbNewLine & Sampletime.ToString("hh\:mm\:ss") & vbTab & Format(ACR, "#0.00") & vbTab & Format(VoltageU, "#0.000") & vbTab & Format(VoltageL, "#0.000") & vbTab & Format(Current, "#0.000")
                If I > UBound(VoltageDataU) Then ReDim Preserve VoltageDataU(2 * I), VoltageDataL(2 * I)
                VoltageDataU(I) = VoltageU
                VoltageDataL(I) = VoltageL

                ' The timer is turned off around the modal message box so that no tick runs while
                ' it is shown. It is turned back on afterwards so that idle readings continue. The
                ' current sample is still charted and counted below.
                If VoltageL < (VoltageEmpty2.Value / 1000) Then
                    Timer1.Enabled = False
                    Measure = False 'stop measurement if cell voltage is below the empty cell voltage
                    FET_OFF()
                    StopButton.Visible = False
                    SaveButton.Visible = True
                    VoltageDL.Text = ""
                    MsgBox("Battery is exhausted, measurement has automatically stopped. Press ""Save Data"" to write data to disk")
                    Timer1.Enabled = True
                End If


                Chart1.Series("Series1").Points.AddY(VoltageU)
                Chart1.Series("Series2").Points.AddY(VoltageL)
                I += 1

            Else 'not measuring
                FET_OFF()
                ' A single read starting at &HC streams the voltage bytes, then the current bytes,
                ' then the ACR bytes, matching the register order the measuring path reads
                ' separately.
                Onewire_Read(&HC) 'Voltage unloaded, followed by current and ACR
                VoltageU = adapter.GetByte
                If VoltageU > 127 Then VoltageU -= 256
                VoltageU = VoltageU * 8
                VoltageU = 0.00488 * (VoltageU + (adapter.GetByte / 32))
                Current = 32 * adapter.GetByte
                Current = (2 ^ -6 / NumericUpDown.Value) * (Current + (adapter.GetByte / 8))
                ACR = 256 * adapter.GetByte
                ACR = (6.25 / NumericUpDown.Value) * (ACR + adapter.GetByte)
                VoltageD.Text = Format(VoltageU, "0.000")
                CurrentD.Text = Format(Current, "0.000")
                ACRD.Text = Format(ACR, "0.00")
                StartButton.Visible = True

            End If

            ActivityPicture.BackColor = Color.Gray
            ActivityPicture.Refresh()

        Catch ex As Exception
            ResultsTextBox.Text = "Error: " & ex.ToString
        Finally
            ' The exclusive hold is released after every tick, including ticks that end in an
            ' exception.
            adapter.EndExclusive()
        End Try

    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        SaveButton.Visible = False
        Chart1.Series("Series1").Points.Clear() 'clear results
        Chart1.Series("Series2").Points.Clear() 'clear results
        Chart1.Visible = True
        Label9.Visible = True
        Label10.Visible = True
        Time.Visible = True
        Label12.Visible = True
        Timer1.Enabled = False

        I = 1UL
        ' Builds the header lines; each tick then appends one data row in the same column order.
        logdata = "Date/Time of test:" & vbTab & Format(Date.Now, "") & vbNewLine & "Time" & vbTab & "ACR" & vbTab & "V1" & vbTab & "V2" & vbTab & "I" & vbNewLine & "[hh:mm:ss]" & vbTab & "[mAh]" & vbTab & "[V]" & vbTab & "[V]" & vbTab & "[A]"

        ' Writing two zero bytes at &H10 clears the accumulated charge, so ACR counts from zero
        ' for this run.
        adapter.BeginExclusive(1)
        Onewire_Write(&H10) 'reset coulomb integrator
        adapter.PutByte(0)
        adapter.PutByte(0)
        adapter.EndExclusive()

        Measure = True
        StartButton.Visible = False
        StopButton.Visible = True
        Timer1.Enabled = True
        ' Elapsed time shown and logged by each tick is measured from this moment.
        Starttime = Now
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        ' The timer keeps running, so the following ticks take the idle path, which switches the
        ' FETs off and keeps updating the readings.
        Measure = False 'stop measurement

        SaveButton.Visible = True
        StopButton.Visible = False
        VoltageDL.Text = ""
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        Try

            SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"
            SaveFileDialog1.FileName = "data.txt"
            SaveFileDialog1.FilterIndex = 2
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim FileWriter As System.IO.StreamWriter
            ' Writes the log to the chosen file, replacing any existing content.
            FileWriter = New System.IO.StreamWriter(SaveFileDialog1.FileName)
            FileWriter.WriteLine(logdata)
            FileWriter.Close()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        adapter.BeginExclusive(1)
        FET_OFF()
        SenseR2 = NumericUpDown.Value
        If SenseR <> SenseR2 Then 'update sense resistor value in EEPROM
            Onewire_Write(&H20)
            ' Mirrors the load encoding: 25.5 is sent as 25 and 50, then both addresses are copied
            ' so the value persists.
            adapter.PutByte(Int(SenseR2))
            adapter.PutByte((SenseR2 - Int(SenseR2)) * 100)
            Onewire_Copy(&H20)
            Onewire_Copy(&H21)
        End If
        EmptyCellVoltage2 = CType(VoltageEmpty2.Value, Integer)
        If EmptyCellVoltage <> EmptyCellVoltage2 Then 'update empty cell voltage in EEPROM
            Onewire_Write(&H22)
            ' Splits millivolts into hundreds and remainder, so 800 is sent as 8 and 0, matching
            ' how the load decodes it.
            adapter.PutByte(EmptyCellVoltage2 \ 100)
            adapter.PutByte(EmptyCellVoltage2 Mod 100)
            Onewire_Copy(&H22)
            Onewire_Copy(&H23)
        End If
        adapter.EndExclusive()
        End
    End Sub

    ''' <summary>
    ''' Loaded and unloaded readings depend on this register write; FET_OFF uses the same sequence
    ''' with a different value.
    ''' </summary>
    Private Sub FET_ON()
        adapter.Reset()
        adapter.PutByte(&HCC) 'skip ROM command
        adapter.PutByte(&H6C) 'write 1-Wire memory
        adapter.PutByte(&H8) 'set register &H08 to &HFF (=turn on FETs)
        adapter.PutByte(&HFF)
    End Sub

    Private Sub FET_OFF()
        adapter.Reset()
        adapter.PutByte(&HCC) 'skip ROM command
        adapter.PutByte(&H6C) 'write 1-Wire memory
        adapter.PutByte(&H8) 'set register &H08 to &HBF (=turn off FETs)
        adapter.PutByte(&HBF)
    End Sub

    ''' <summary>
    ''' Only starts the read; the caller then calls GetByte, and each call returns the next
    ''' consecutive register. The caller must already hold the adapter exclusively.
    ''' </summary>
    Private Sub Onewire_Read(ByVal register As Integer)
        adapter.Reset()
        adapter.PutByte(&HCC) 'skip ROM command
        adapter.PutByte(&H69) 'read 1-Wire memory command
        adapter.PutByte(register)
    End Sub

    ''' <summary>
    ''' The caller follows this with PutByte data bytes for the register and the ones after it.
    ''' </summary>
    Private Sub Onewire_Write(ByVal register As Integer)
        adapter.Reset()
        adapter.PutByte(&HCC) 'skip ROM command
        adapter.PutByte(&H6C) 'write 1-Wire memory command
        adapter.PutByte(register)
    End Sub

    ''' <summary>
    ''' Used after Onewire_Write so the written settings are stored in EEPROM.
    ''' </summary>
    Private Sub Onewire_Copy(ByVal register As Integer)
        adapter.Reset()
        adapter.PutByte(&HCC) 'skip ROM command
        adapter.PutByte(&H48) 'copy EEPROM
        adapter.PutByte(register)
    End Sub

    ''' <summary>
    ''' Used at load before Onewire_Read to fetch the stored settings.
    ''' </summary>
    Private Sub Onewire_Recall(ByVal register As Integer)
        adapter.Reset()
        adapter.PutByte(&HCC) 'skip ROM command
        adapter.PutByte(&HB8) 'recall
        adapter.PutByte(register)
    End Sub

End Class
