''' <summary>The jobs of 003_Project1's Form1 on the stand-in's 93C46 (64 words, ADDR_BITS 6).</summary>
Public Class Sample93C46Tests
    Implements IDisposable

    Private ReadOnly form As New Project1.Form1()

    ''' <summary>
    ''' Builds the expected dump text: the row, each copy followed by CrLf, count times.
    ''' </summary>
    Private Shared Function Rows(row As String, count As Integer) As String
        Return String.Concat(Enumerable.Repeat(row & vbCrLf, count))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the form after each test also closes the board, so the next test's Form1_Load
        ' can open it again.
        form.Close()
    End Sub

    <Fact>
    Public Sub StartOpensTheBoardAndClosingClosesIt()
        Board.AssertStartOpensAndClosingCloses(form)
    End Sub

    <Fact>
    Public Sub WithoutDeviceItSaysSoAndTheButtonsDoNothing()
        ' The one message box is the no-board notice from Form1_Load.
        Assert.Equal(1, Board.ShowWithoutDevice(form))
        form.WriteData.Text = "1234"
        form.WriteAll.PerformClick()
        form.WriteBtn.PerformClick()
        form.EraseAll.PerformClick()
        form.Read.PerformClick()
        Assert.Equal("", form.Text1.Text)
    End Sub

    <Fact>
    Public Sub ReadAllShowsEachWordAsFourHexDigitsEightToARow()
        Board.Show(form)
        Dim hDev = Board.DeviceOf(form)
        ' Clears every word to 0 so that only word 5 differs.
        ATF_EE93WriteAll(hDev, 0, 6)
        ' Word 5 falls in row 5 \ 8 = 0, column 5, the sixth entry of the first row.
        ATF_EE93Write(hDev, 5, CShort(&H3F), 1, 6)
        form.Read.PerformClick()
        ' 64 words at 8 to a row make 8 rows: this first one, then 7 more.
        Assert.Equal("0000 0000 0000 0000 0000 003F 0000 0000 " & vbCrLf & Rows("0000 0000 0000 0000 0000 0000 0000 0000 ", 7), form.Text1.Text)
    End Sub

    <Fact>
    Public Sub EraseAllSetsEveryWordToFFFF()
        Board.Show(form)
        ' Fills every word with &H1234 first, so any FFFF in the dump can come only from EraseAll.
        ATF_EE93WriteAll(Board.DeviceOf(form), &H1234, 6)
        form.EraseAll.PerformClick()
        Assert.Equal(Rows("FFFF FFFF FFFF FFFF FFFF FFFF FFFF FFFF ", 8), form.Text1.Text)
    End Sub

    <Fact>
    Public Sub WriteAllFillsEveryWordWithData()
        Board.Show(form)
        form.WriteData.Text = "1234"
        form.WriteAll.PerformClick()
        Assert.Equal(Rows("1234 1234 1234 1234 1234 1234 1234 1234 ", 8), form.Text1.Text)
    End Sub

    <Fact>
    Public Sub WriteWritesDataAtAddress()
        Board.Show(form)
        ATF_EE93WriteAll(Board.DeviceOf(form), 0, 6)
        form.Address.Text = "3F"
        form.WriteData.Text = "ABCD"
        form.WriteBtn.PerformClick()
        ' &H3F is 63: row 63 \ 8 = 7, column 7, the last word of the last row.
        Assert.Equal(Rows("0000 0000 0000 0000 0000 0000 0000 0000 ", 7) & "0000 0000 0000 0000 0000 0000 0000 ABCD " & vbCrLf, form.Text1.Text)
    End Sub
End Class
