' Start, connect, disconnect, hub status and download, through Form1 as the program opens it
' and by its buttons, against the hub stand-in of stubs/ on /dev/ttyUSB0 (run by ./run.sh test).
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New QuariRa.Form1
    Private ReadOnly card As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private hub As Process
    Private ReadOnly dialogs As New List(Of Form)
    Private ReadOnly dialogTimer As New Timer With {.Interval = 200}

    Public Sub New()
        form.Show()
    End Sub

    ' Starts the stand-in on the test's card folder.
    Private Sub StartHub()
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hub.exe")
        hub = Process.Start("socat", "pty,raw,echo=0,link=/dev/ttyUSB0 EXEC:""mono " & exe & " " & card & """")
        Do Until IO.File.Exists("/dev/ttyUSB0") OrElse hub.HasExited
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ' Answers each dialog that opens over the form (the save dialog, then its replace prompt) with
    ' its accept or its cancel button, once the modal loop that shows it is running.
    Private Sub AnswerDialogs(accept As Boolean)
        AddHandler dialogTimer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form AndAlso Not dialogs.Contains(f)).ToList()
                    dialogs.Add(dialog)
                    dialog.BeginInvoke(New MethodInvoker(AddressOf If(accept, dialog.AcceptButton, dialog.CancelButton).PerformClick))
                Next
            End Sub
        dialogTimer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dialogTimer.Dispose()
        form.Dispose()
        If hub IsNot Nothing Then
            If Not hub.HasExited Then hub.Kill()
            hub.WaitForExit()
            IO.File.Delete("/dev/ttyUSB0")
        End If
        IO.Directory.Delete(card, True)
    End Sub

    <Fact>
    Public Sub StartOffersTheLastFourYearsAndTheVersion()
        Dim year = Date.Now.Year
        Assert.Equal(New Object() {year, year - 1, year - 2, year - 3}, form.yearDate.Items.Cast(Of Object).ToArray())
        Assert.Equal(year.ToString, form.yearDate.Text)
        Assert.Equal("1.0.0.0", form.versionLabel.Text)
    End Sub

    <Fact>
    Public Sub ConnectFindsTheHubAndDisconnectClosesThePort()
        StartHub()
        form.conectar.PerformClick()
        Assert.Equal("Conectado correctamente", form.labelStatus.Text)
        Assert.Equal("Desconectar", form.conectar.Text)
        Assert.True(form.grupo.Enabled)
        form.conectar.PerformClick()
        Assert.Equal("Desconectado", form.labelStatus.Text)
        Assert.Equal("Conectar", form.conectar.Text)
        Assert.False(form.grupo.Enabled)
        Assert.False(form.SerialPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub ConnectWithoutHubShowsTheErrorAndCanBeRetried()
        form.conectar.PerformClick()
        Assert.Equal("Error: Hub no encontrado, intente nuevamente", form.labelStatus.Text)
        Assert.Equal("Conectar", form.conectar.Text)
        Assert.True(form.conectar.Enabled)
    End Sub

    <Fact>
    Public Sub DownloadOfAYearWithoutFilesLogsTheHubStatusAndSavesNothing()
        StartHub()
        form.conectar.PerformClick()
        AnswerDialogs(True)
        form.descargar.PerformClick()
        Assert.Contains("Archivo " & Date.Now.Year & "-1.txt no encontrado en la tarjeta" & vbCrLf, form.statusText.Text)
        Assert.Equal("No existen datos para el año seleccionado", form.labelStatus.Text)
        Assert.Empty(dialogs)
    End Sub

    ' Two rows of the given month, as the card holds them and as the saved file holds them.
    Private Function Rows(month As Integer) As String
        Return month & "-01;1;2;3;4" & vbCrLf & month & "-02;5;6;7;8" & vbCrLf
    End Function

    ' Downloads the current year, whose card holds rows for the given months, into a file that
    ' held "old content", and answers the dialogs with accept or cancel.
    Private Function Download(accept As Boolean, ParamArray months() As Integer) As String
        For Each month As Integer In months
            IO.File.WriteAllText(IO.Path.Combine(card, Date.Now.Year & "-" & month & ".txt"), Rows(month).Replace(vbCrLf, vbLf))
        Next
        Dim file = IO.Path.Combine(card, "year.csv")
        IO.File.WriteAllText(file, "old content" & vbCrLf)
        StartHub()
        form.conectar.PerformClick()
        form.SaveFileDialog1.FileName = file
        AnswerDialogs(accept)
        form.descargar.PerformClick()
        Return IO.File.ReadAllText(file)
    End Function

    <Fact>
    Public Sub DownloadSavesTheHeaderAndEachMonthsRowsOverTheChosenFile()
        Assert.Equal("Fecha;Nivel Freatico;Flujo Total;Flujo Instantáneo;Velocidad Instantánea" & vbCrLf & Rows(1) & Rows(3) & Rows(12),
                     Download(True, 1, 3, 12))
        Assert.Equal("Archivo guardado correctamente", form.labelStatus.Text)
    End Sub

    <Fact>
    Public Sub DecemberRowsAloneReachTheSaveDialogAndCancellingItSavesNothing()
        Assert.Equal("old content" & vbCrLf, Download(False, 12))
        Assert.Single(dialogs)
        Assert.NotEqual("Archivo guardado correctamente", form.labelStatus.Text)
    End Sub

    <Fact>
    Public Sub HubUnpluggedMidDownloadLeavesTheButtonsUsable()
        StartHub()
        form.conectar.PerformClick()
        Dim unplug As New Timer With {.Interval = 3000}
        AddHandler unplug.Tick, Sub()
                                    unplug.Stop()
                                    hub.Kill()
                                    hub.WaitForExit()
                                End Sub
        unplug.Start()
        AnswerDialogs(True)
        form.descargar.PerformClick()
        Assert.Single(dialogs)
        Assert.True(form.grupo.Enabled)
        Assert.True(form.conectar.Enabled)
    End Sub
End Class
