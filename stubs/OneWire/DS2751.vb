' Stand-in for the DS2751 battery monitor behind the 1-Wire stand-in: its registers, its EEPROM
' (&H20 to &H3F) kept in a file, and a simulated AA cell, fresh at each start, that a load
' resistor discharges through the sense resistor while the FETs are on.
Namespace DalSemi.OneWire.Adapter

    Friend Class DS2751
        Private Const EepromStart As Integer = &H20
        Private Const SenseOhms As Double = 0.025, LoadOhms As Double = 2, CellOhms As Double = 0.1
        Private Const FullVolts As Double = 1.4, EmptyVolts As Double = 0.8, CapacityMah As Double = 5
        Private Const MahPerCount As Double = 6.25 / (SenseOhms * 1000) ' one ACR count

        Private ReadOnly registers(255) As Byte
        Private ReadOnly eeprom(31) As Byte
        Private ReadOnly eepromFile As String
        Private drawnMah, acrStartMah As Double
        Private lastUpdate As Date = Now

        Public Sub New(eepromFile As String)
            Me.eepromFile = eepromFile
            If IO.File.Exists(eepromFile) Then
                Dim stored = IO.File.ReadAllBytes(eepromFile)
                Array.Copy(stored, eeprom, Math.Min(stored.Length, eeprom.Length))
            End If
        End Sub

        ' Bit 6 of register &H08 switches the FETs that put the load on the cell.
        Private ReadOnly Property Amps As Double
            Get
                If (registers(&H8) And &H40) = 0 Then Return 0
                Return OpenVolts / (CellOhms + SenseOhms + LoadOhms)
            End Get
        End Property

        Private ReadOnly Property OpenVolts As Double
            Get
                Return FullVolts - (FullVolts - EmptyVolts) * drawnMah / CapacityMah
            End Get
        End Property

        ' Takes from the cell the charge that the load drew since the last call.
        Private Sub Discharge()
            Dim time = Now
            drawnMah += Amps * 1000 * (time - lastUpdate).TotalHours
            lastUpdate = time
        End Sub

        ' Voltage, current and ACR are 16-bit words, high byte first, in the units that Form1
        ' decodes: 4.88 mV steps in the top 11 bits, 2^-9 / sense mΩ A, and 6.25 / sense mΩ mAh.
        Public Function Read(register As Integer) As Byte
            Discharge()
            Dim word As Integer
            Select Case register
                Case &HC, &HD
                    word = CInt((OpenVolts - Amps * CellOhms) / 0.00488) << 5
                Case &HE, &HF
                    word = CInt(Amps * 512 * SenseOhms * 1000)
                Case &H10, &H11
                    word = Int((drawnMah - acrStartMah) / MahPerCount) ' whole counts only
                Case Else
                    Return registers(register)
            End Select
            Return CByte(If(register Mod 2 = 0, word >> 8, word) And &HFF)
        End Function

        Public Sub Write(register As Integer, value As Byte)
            Discharge()
            registers(register) = value
            If register = &H10 OrElse register = &H11 Then
                acrStartMah = drawnMah - (256 * registers(&H10) + registers(&H11)) * MahPerCount
            End If
        End Sub

        Public Sub Copy(register As Integer)
            eeprom(register - EepromStart) = registers(register)
            IO.File.WriteAllBytes(eepromFile, eeprom)
        End Sub

        Public Sub Recall(register As Integer)
            registers(register) = eeprom(register - EepromStart)
        End Sub
    End Class

End Namespace
