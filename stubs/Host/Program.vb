' Stand-in for the host frame application that loads the add-in; it does the host's part and no
' more. Start: Host.exe [add-in dll] [--languages folder]. Log entries come from standard input.

Public Module Program

    <STAThread>
    Public Sub Main(ByVal args As String())
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim addinPath As String = IO.Path.Combine(folder, "PWMonitor.dll")
        Dim languagePath As String = folder
        Dim i As Integer = 0

        Do While i < args.Length
            If args(i) = "--languages" And i + 1 < args.Length Then
                i += 1
                languagePath = IO.Path.GetFullPath(args(i))
            Else
                addinPath = IO.Path.GetFullPath(args(i))
            End If
            i += 1
        Loop

        Dim host As New frmHost(addinPath, languagePath)
        Dim reader As New Thread(Sub() host.Kernel.Log.ReadEntries(Console.In))
        reader.IsBackground = True
        reader.Start()
        Application.Run(host)
    End Sub

End Module
