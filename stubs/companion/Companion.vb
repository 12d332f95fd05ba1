' Stand-in for the companion programs of the install folder, play.exe, player.exe and unins.exe (a player
' can't be had here): laid under each of those names, it appends to log.txt beside it the name it was
' started under and the arguments it got.
Module Companion
    Sub Main(args As String())
        Dim exe As String = Reflection.Assembly.GetEntryAssembly().Location
        Dim line As Byte() = Text.Encoding.UTF8.GetBytes(IO.Path.GetFileName(exe) & " " & String.Join(" ", args) & vbLf)
        Using log As New IO.FileStream(IO.Path.Combine(IO.Path.GetDirectoryName(exe), "log.txt"), IO.FileMode.OpenOrCreate)
            ' Play starts five at once: each waits for the lock, then writes at the end.
            Do
                Try
                    log.Lock(0, 1)
                    Exit Do
                Catch ex As IO.IOException
                    Threading.Thread.Sleep(10)
                End Try
            Loop
            log.Seek(0, IO.SeekOrigin.End)
            log.Write(line, 0, line.Length)
        End Using
    End Sub
End Module
