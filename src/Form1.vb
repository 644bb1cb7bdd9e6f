' Windows Forms front end that finds a hub on a serial port, downloads a chosen year's readings
' from it and saves them as a semicolon-separated CSV file. To connect, it tries each port name in
' turn, sends "ACK" and waits two seconds for the receive handler to see "OK" and set
' serialPortStatus. Incoming messages end in "$" and carry a "status" or "data" tag before a "|".
' Status text goes to statusText and data lines are appended to readFile, both marshalled onto the
' UI thread. On Mono, a background thread polls the port and calls the same handler.
Imports System.IO.Ports
Imports System
Public Class Form1
    ''' <summary>
    ''' Declared without a type, so it is an Object. The receive handler sets it on "OK",
    ''' conectar_Click reads it after its delay, and disconnecting resets it.
    ''' </summary>
    Public serialPortStatus = False
    Private hiloLogger As System.Threading.Thread
    Private hiloSaver As System.Threading.Thread
    Private Sub conectar_Click(sender As Object, e As EventArgs) Handles conectar.Click
        Try
            labelStatus.Text = "Conectando, esto puede tomar algunos segundos"
            loading.Visible = True
            ' The button caption doubles as the connection state: "Conectar" means no port is in
            ' use.
            If conectar.Text = "Conectar" Then
                ' Disabling the button also serves as a flag. Only a successful handshake
                ' re-enables it inside the loop, so the check after the loop can tell that no port
                ' answered.
                conectar.Enabled = False

                For Each port In My.Computer.Ports.SerialPortNames
                    SerialPort1.PortName = port
                    ' A port that fails to open stays closed and is reported as not available just
                    ' below.
                    Try
                        SerialPort1.Open()
                    Catch ex As Exception

                    End Try
                    If SerialPort1.IsOpen Then
                        statusText.AppendText(vbCrLf & "Conectando " & port)
                        SerialPort1.Write("ACK")
                        ' The wait pumps UI events so the receive thread can set serialPortStatus
                        ' in time. A hub that answers after two seconds is treated as absent.
                        delay(2)
                        If serialPortStatus = True Then
                            statusText.AppendText(vbCrLf & "Conectado a IoTHub vía " & port & vbCrLf)
                            grupo.Enabled = True
                            conectar.Text = "Desconectar"
                            conectar.Enabled = True
                            labelStatus.Text = "Conectado correctamente"
                            loading.Visible = False
                            Exit For 'stop searching
                        Else
                            statusText.AppendText("...")
                            ' The port is closed before the next iteration, because PortName
                            ' cannot be changed while the port is open.
                            SerialPort1.Close()
                        End If
                    Else
                        statusText.AppendText(vbCrLf & "Puerto " & port & " no disponible")
                    End If
                Next
                ' For example, with no serial ports, or with every port silent, the button is
                ' still disabled here and the error is shown.
                If conectar.Enabled = False Then
                    conectar.Enabled = True
                    statusText.AppendText(vbCrLf & "Error: Hub no encontrado, intente nuevamente")
                    labelStatus.Text = "Error: Hub no encontrado, intente nuevamente"
                    loading.Visible = False
                End If
            Else
                SerialPort1.Close()
                conectar.Text = "Conectar"
                grupo.Enabled = False
                statusText.AppendText(vbCrLf & "Puerto Cerrado")
                serialPortStatus = False
                labelStatus.Text = "Desconectado"
                loading.Visible = False
            End If
        Catch ex As Exception
            MsgBox("error puerto" & ex.ToString)
        End Try
    End Sub

    Private Sub SerialPort1_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' ReadTo blocks until "$" and drops it. For "status|Leyendo$", str is "status|Leyendo" and
        ' param is {"status", "Leyendo"}. Only the first two fields are used, and any other tag is
        ' ignored.
        Dim str = CType(sender, SerialPort).ReadTo("$")
        If str = "OK" Then
            serialPortStatus = True
            Exit Sub
        End If
        Dim param = Split(str, "|")
        Select Case param(0)
            Case "status"
                logger(param(1))
            Case "data"
                loggerSave(param(1))
        End Select

    End Sub

    ''' <summary>
    ''' Lets logger and loggerText re-invoke themselves on the UI thread when they are called from
    ''' the serial thread.
    ''' </summary>
    Delegate Sub SetTextCallback(ByVal text As String)

    Private Sub logger(ByVal text As String)
        If statusText.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf logger)
            ' Invoke is synchronous, so the serial thread waits until the text is appended. This
            ' keeps messages in arrival order.
            Me.Invoke(d, New Object() {text})
        Else
            statusText.AppendText(text & vbCrLf)
        End If
    End Sub
    Private Sub loggerText(ByVal text As String)
        If readFile.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf loggerText)
            Me.Invoke(d, New Object() {text})
        Else
            readFile.AppendText(text)
        End If
    End Sub
    ''' <summary>
    ''' Each data record becomes one CSV line under the header that descargar_Click writes.
    ''' </summary>
    Private Sub loggerSave(ByVal mensaje As String)
        loggerText(mensaje & vbCrLf)
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Offers the current year and the three before it, and selects the current year.
        yearDate.Items.Add(Date.Now.Year)
        yearDate.Items.Add(Date.Now.Year - 1)
        yearDate.Items.Add(Date.Now.Year - 2)
        yearDate.Items.Add(Date.Now.Year - 3)
        yearDate.SelectedIndex = 0
        versionLabel.Text = My.Application.Info.Version.ToString
        ' Mono never raises DataReceived: there a background thread hands each message to it.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            hiloLogger = New System.Threading.Thread(AddressOf monoDataReceived) With {.IsBackground = True}
            hiloLogger.Start()
        End If
    End Sub
    Private Sub monoDataReceived()
        ' Polls until the form is disposed. The thread is a background thread, so it does not keep
        ' the process alive.
        Do Until IsDisposed
            Try
                ' Drains every buffered message before sleeping. Nothing is passed for the event
                ' args because the handler reads only sender.
                While SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0
                    SerialPort1_DataReceived(SerialPort1, Nothing)
                End While
            Catch ex As Exception
            End Try
            System.Threading.Thread.Sleep(10)
        Loop
    End Sub
    Private Sub descargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles descargar.Click
        Try
            ' The year text builds the requested names, e.g. "2024-1.txt" through "2024-12.txt".
            Dim year = yearDate.Text

            readFile.Clear()
            ' Chr(59) is the semicolon separator. The check after the download compares against
            ' this exact header to detect that nothing arrived.
            readFile.Text = "Fecha" & Chr(59) & "Nivel Freatico" & Chr(59) & "Flujo Total" & Chr(59) & "Flujo Instantáneo" & Chr(59) & "Velocidad Instantánea" & vbCrLf
            grupo.Enabled = False
            conectar.Enabled = False
            loading.Visible = True
            labelStatus.Text = "Descargando... 0%"
            ' Each request names one month's file. Replies are appended to readFile asynchronously
            ' during the following delay, and the percentages are fixed steps rather than measured
            ' progress.
            SerialPort1.Write("read|" + year + "-1.txt")
            ProgressBar1.Value = 5
            labelStatus.Text = "Descargando... 5%"
            delay(2)
            SerialPort1.Write("read|" + year + "-2.txt")
            ProgressBar1.Value = 10
            labelStatus.Text = "Descargando... 10%"
            delay(2)
            SerialPort1.Write("read|" + year + "-3.txt")
            ProgressBar1.Value = 20
            labelStatus.Text = "Descargando... 20%"
            delay(2)
            SerialPort1.Write("read|" + year + "-4.txt")
            ProgressBar1.Value = 30
            labelStatus.Text = "Descargando... 30%"
            delay(2)
            SerialPort1.Write("read|" + year + "-5.txt")
            ProgressBar1.Value = 40
            labelStatus.Text = "Descargando... 40%"
            delay(2)
            SerialPort1.Write("read|" + year + "-6.txt")
            ProgressBar1.Value = 50
            labelStatus.Text = "Descargando... 50%"
            delay(2)
            SerialPort1.Write("read|" + year + "-7.txt")
            ProgressBar1.Value = 55
            labelStatus.Text = "Descargando... 55%"
            delay(2)
            SerialPort1.Write("read|" + year + "-8.txt")
            ProgressBar1.Value = 60
            labelStatus.Text = "Descargando... 60%"
            delay(2)
            SerialPort1.Write("read|" + year + "-9.txt")
            ProgressBar1.Value = 70
            labelStatus.Text = "Descargando... 70%"
            delay(2)
            SerialPort1.Write("read|" + year + "-10.txt")
            ProgressBar1.Value = 80
            labelStatus.Text = "Descargando... 80%"
            delay(2)
            SerialPort1.Write("read|" + year + "-11.txt")
            ProgressBar1.Value = 90
            labelStatus.Text = "Descargando... 90%"
            delay(2)
            SerialPort1.Write("read|" + year + "-12.txt")
            ProgressBar1.Value = 100
            labelStatus.Text = "Descargando... 100%"
            ' The final wait gives the last month's reply time to arrive before the result is
            ' checked.
            delay(2)
            grupo.Enabled = True
            conectar.Enabled = True
            loading.Visible = False
            ' If the text is unchanged, no data line arrived for any of the twelve months.
            If readFile.Text = "Fecha" & Chr(59) & "Nivel Freatico" & Chr(59) & "Flujo Total" & Chr(59) & "Flujo Instantáneo" & Chr(59) & "Velocidad Instantánea" & vbCrLf Then
                labelStatus.Text = "No existen datos para el año seleccionado"
            Else
                SaveFileDialog1.Filter = "Archivos CSV (*.csv*)|*.csv"
                Try
                    If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                        ' False writes the chosen file anew, as the dialog's replace prompt says.
                        My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, readFile.Text, False)
                        labelStatus.Text = "Archivo guardado correctamente"
                    End If
                    ' Resets the progress bar whether the file was saved or the dialog was
                    ' cancelled.
                    ProgressBar1.Value = 0
                Catch ex As Exception
                    labelStatus.Text = "Error al guardar el archivo, intente nuevamente"
                    ProgressBar1.Value = 0
                End Try
            End If

        Catch ex As Exception
            ' Restores the controls so the user can retry after a failed write or read.
            grupo.Enabled = True
            conectar.Enabled = True
            loading.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Designer-wired click handlers with no behaviour.
    ''' </summary>
    Private Sub labelStatus_Click(sender As Object, e As EventArgs) Handles labelStatus.Click

    End Sub

    Private Sub ProgressBar1_Click(sender As Object, e As EventArgs) Handles ProgressBar1.Click

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    ''' <summary>
    ''' Busy-waits while pumping UI messages. This keeps the form responsive and lets the
    ''' synchronous Invoke calls from the serial thread run. For example, delay(2) returns about two
    ''' seconds later, and zero or a negative value returns at once.
    ''' </summary>
    Private Sub delay(ByVal segundos As Integer)
        If segundos < 1 Then Return
        Dim fin As DateTime = DateTime.Now.AddSeconds(segundos)
        While DateTime.Now < fin
            Application.DoEvents()
        End While
    End Sub

End Class
