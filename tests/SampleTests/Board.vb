''' <summary>
''' Shows a sample's Form1 as its program does, against the device stand-in of stubs/, and closes
''' every message box it opens meanwhile, so that no test waits on a modal dialog.
''' </summary>
Module Board
    ''' <summary>Shows the form (Form1_Load runs) and returns how many message boxes it opened.</summary>
    Function Show(form As Form) As Integer
        Dim closed As Integer
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick,
                Sub()
                    For Each other As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If other IsNot form Then other.Close() : closed += 1
                    Next
                End Sub
            closer.Start()
            form.Show()
            Application.DoEvents()
        End Using
        Return closed
    End Function

    ''' <summary>Shows the form with no board to be found.</summary>
    Function ShowWithoutDevice(form As Form) As Integer
        Environment.SetEnvironmentVariable("USBM3069_NO_DEVICE", "1")
        Try
            Return Show(form)
        Finally
            Environment.SetEnvironmentVariable("USBM3069_NO_DEVICE", Nothing)
        End Try
    End Function

    ''' <summary>The board handle that Form1_Load opened.</summary>
    Function DeviceOf(form As Form) As Integer
        Return form.GetType().GetField("g_hDev", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    ''' <summary>Form1_Load opens the board with no message; closing the form closes it.</summary>
    Sub AssertStartOpensAndClosingCloses(form As Form)
        Assert.Equal(0, Show(form))
        Dim hDev = DeviceOf(form)
        Assert.Equal(0, USBM_Initialize(hDev))
        form.Close()
        Assert.Equal(CInt(M3069_STATUS.TW_INVALID_HANDLE), USBM_Initialize(hDev))
    End Sub
End Module
