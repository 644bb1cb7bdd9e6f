' The jobs of ../shared/PROJECT.md, through Form1 as the program opens it and by its buttons,
' against the hub stand-in of stubs/ on /dev/ttyUSB0 (run by ./run.sh test).
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New QuariRa.Form1
    Private ReadOnly card As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private hub As Process

    Public Sub New()
        form.Show()
    End Sub

    ' Starts the stand-in on the test's card folder.
    Private Sub StartHub()
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hub.exe")
        hub = Process.Start("socat", "pty,raw,echo=0,link=/dev/ttyUSB0 EXEC:""mono " & exe & " " & card & """")
        Do Until IO.File.Exists("/dev/ttyUSB0")
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        If hub IsNot Nothing Then
            hub.Kill()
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
    Public Sub DownloadOfAYearWithoutFilesLogsTheHubStatus()
        StartHub()
        form.conectar.PerformClick()
        form.descargar.PerformClick()
        Assert.Contains("Archivo " & Date.Now.Year & "-1.txt no encontrado en la tarjeta" & vbCrLf, form.statusText.Text)
    End Sub
End Class
