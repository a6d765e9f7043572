' Stand-in for the 1-Wire API: one DS9490 USB adapter on USB1 with a DS2751 battery monitor on
' its bus (DS2751.vb). It is there while the environment variable DS2751_EEPROM names the file
' that holds the DS2751's EEPROM. Only the members that Form1 calls are here.
Namespace DalSemi.OneWire

    Public Class AccessProvider
        Public Shared Function GetAdapter(adapterName As String, portName As String) As Adapter.PortAdapter
            Dim eepromFile = Environment.GetEnvironmentVariable("DS2751_EEPROM")
            If eepromFile Is Nothing OrElse adapterName <> "{DS9490}" OrElse portName <> "USB1" Then
                Throw New IO.IOException("No 1-Wire adapter " & adapterName & " on port " & portName)
            End If
            Return New Adapter.PortAdapter(adapterName, portName, New Adapter.DS2751(eepromFile))
        End Function
    End Class

End Namespace

Namespace DalSemi.OneWire.Adapter

    Public Enum OWSpeed
        SPEED_REGULAR
    End Enum

    Public Class PortAdapter
        ' The adapter's own ID chip first, then the DS2751.
        Private Shared ReadOnly roms As Byte()() = {RomNumber(&H81, 1), RomNumber(&H51, 2)}
        Private ReadOnly excluded As New List(Of Integer)
        Private ReadOnly monitor As DS2751
        Private ReadOnly sent As New List(Of Integer) ' the bytes put since the last reset
        Private register As Integer

        Public ReadOnly Property AdapterName As String
        Public ReadOnly Property PortName As String
        Public Property Speed As OWSpeed

        Friend Sub New(adapterName As String, portName As String, monitor As DS2751)
            Me.AdapterName = adapterName
            Me.PortName = portName
            Me.monitor = monitor
        End Sub

        ' Family code, six serial bytes and the 1-Wire CRC8 of those seven.
        Private Shared Function RomNumber(family As Byte, serial As Byte) As Byte()
            Dim rom As Byte() = {family, serial, &H27, &H51, 0, 0, 0, 0}
            Dim crc As Integer = 0
            For k = 0 To 6
                Dim b As Integer = rom(k)
                For bit = 1 To 8
                    Dim mix = (crc Xor b) And 1
                    crc >>= 1
                    If mix = 1 Then crc = crc Xor &H8C
                    b >>= 1
                Next
            Next
            rom(7) = CByte(crc)
            Return rom
        End Function

        Public Function BeginExclusive(blocking As Boolean) As Boolean
            Return True
        End Function

        Public Sub EndExclusive()
        End Sub

        Public Sub ExcludeFamily(family As Integer)
            excluded.Add(family)
        End Sub

        Public Function GetFirstDevice(address As Byte(), offset As Integer) As Boolean
            For Each rom In roms
                If Not excluded.Contains(rom(0)) Then
                    Array.Copy(rom, 0, address, offset, rom.Length)
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub Reset()
            sent.Clear()
        End Sub

        ' After a reset: skip ROM (&HCC), a function and a register address, then the data.
        Public Sub PutByte(value As Integer)
            sent.Add(value And &HFF)
            If sent.Count < 3 OrElse sent(0) <> &HCC Then Return
            If sent.Count = 3 Then
                register = sent(2)
                If sent(1) = &H48 Then monitor.Copy(register)
                If sent(1) = &HB8 Then monitor.Recall(register)
            ElseIf sent(1) = &H6C Then
                monitor.Write(register, CByte(value And &HFF))
                register = (register + 1) And &HFF
            End If
        End Sub

        Public Function GetByte() As Integer
            If sent.Count < 3 OrElse sent(0) <> &HCC OrElse sent(1) <> &H69 Then Return &HFF
            GetByte = monitor.Read(register)
            register = (register + 1) And &HFF
        End Function
    End Class

End Namespace
