' Stand-in for the export web service: the console program that starts it.
' dotnet run -- [--url URL] [--out DIR] [--formats csv,xml,vcard,qrcode] [--outlook DIR]
Module Program

    Sub Main(args As String())
        Dim dicOptions As New Dictionary(Of String, String) From {
            {"--url", "http://127.0.0.1:49998/ExportContactsService/"}, {"--out", "out"}, {"--formats", "csv,xml,vcard,qrcode"}, {"--outlook", Nothing}}
        For intIndex = 0 To args.Length - 2 Step 2
            dicOptions(args(intIndex)) = args(intIndex + 1)
        Next
        Dim objService As New ExportService(dicOptions("--url"), dicOptions("--out"), dicOptions("--formats").Split(","c), dicOptions("--outlook"))
        objService.Start()
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
