''' <summary>The jobs of 001_SAMPLE24C02's Form1 on the stand-in's 24C02 (256 bytes at slave &amp;HA0).</summary>
Public Class Sample24C02Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own form and
    ''' its own board handle.
    ''' </summary>
    Private ReadOnly form As New SAMPLE_24C02.Form1()

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
    End Sub

    <Fact>
    Public Sub StartOpensTheBoardAndClosingClosesIt()
        Board.AssertStartOpensAndClosingCloses(form)
    End Sub

    <Fact>
    Public Sub WithoutDeviceItSaysSoAndTheButtonsDoNothing()
        ' The only message box expected is the one Form1_Load opens when no board is found. After
        ' it, neither button may put any text in Text1.
        Assert.Equal(1, Board.ShowWithoutDevice(form))
        form.WriteBtn.PerformClick()
        form.Read.PerformClick()
        Assert.Equal("", form.Text1.Text)
    End Sub

    <Fact>
    Public Sub ReadAllShowsEachByteAsTwoHexDigitsSixteenToARow()
        Board.Show(form)
        Dim hDev = Board.DeviceOf(form)
        For i = 0 To 255
            ' Byte i goes to address i, so the dump should read 00 to FF in order.
            ATF_EE24Write(hDev, ATF_I2C_EEPROM, i, CByte(i), 1, 8)
        Next
        form.Read.PerformClick()
        Dim rows = form.Text1.Text.Split({vbCrLf}, StringSplitOptions.None)
        ' Sixteen rows each end with CrLf, so Split leaves an empty string after the last one,
        ' giving 17.
        Assert.Equal(17, rows.Length)
        Assert.Equal("00 01 02 03 04 05 06 07 08 09 0A 0B 0C 0D 0E 0F ", rows(0))
        Assert.Equal("F0 F1 F2 F3 F4 F5 F6 F7 F8 F9 FA FB FC FD FE FF ", rows(15))
    End Sub

    <Fact>
    Public Sub WriteWritesDataAtAddressAndShowsTheChip()
        Board.Show(form)
        form.Address.Text = "1F"
        form.WriteData.Text = "A5"
        form.WriteBtn.PerformClick()
        form.Address.Text = "20"
        form.WriteData.Text = "3C"
        form.WriteBtn.PerformClick()
        Dim rows = form.Text1.Text.Split({vbCrLf}, StringSplitOptions.None)
        ' &H1F is 31: row 31 \ 16 = 1, column 15, the last byte of that row.
        Assert.EndsWith(" A5 ", rows(1))
        ' &H20 is 32: row 2, column 0.
        Assert.StartsWith("3C ", rows(2))
    End Sub
End Class
