' Stand-in for the IoTHub-915 data hub, a device on a serial line. socat joins its standard input
' and output to a pseudo-terminal that QuariRa lists as a serial port. Its memory card is a folder
' (the first argument) of "<year>-<month>.txt" files, one CSV row a line. Requests carry no
' terminator; every reply ends with "$": "ACK" gets "OK", "read|<file>" one "data|<row>" a row of
' that file, or a "status|" message when the card has no such file.
Module Hub
    Sub Main(args As String())
        Dim input = Console.OpenStandardInput()
        Dim output = Console.OpenStandardOutput()
        Dim buffer(1023) As Byte
        Dim request = ""
        Do
            Dim count = input.Read(buffer, 0, buffer.Length)
            If count = 0 Then Exit Do
            request &= Text.Encoding.ASCII.GetString(buffer, 0, count)
            Dim reply As String
            If request.EndsWith("ACK") Then
                reply = "OK$"
            ElseIf request.StartsWith("read|") AndAlso request.EndsWith(".txt") Then
                Dim name = request.Substring(5)
                Dim file = IO.Path.Combine(args(0), name)
                If IO.File.Exists(file) Then
                    reply = String.Concat(IO.File.ReadAllLines(file).Where(Function(row) row <> "").Select(Function(row) "data|" & row & "$"))
                Else
                    reply = "status|Archivo " & name & " no encontrado en la tarjeta$"
                End If
            Else
                Continue Do
            End If
            request = ""
            Dim bytes = Text.Encoding.ASCII.GetBytes(reply)
            output.Write(bytes, 0, bytes.Length)
            output.Flush()
        Loop
    End Sub
End Module
