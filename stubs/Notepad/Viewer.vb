' STAND-IN for Windows Notepad, which this machine lacks: shows, read only, the text file named by
' its argument. The Notepad.exe script beside it starts it, so Process.Start("Notepad.exe", file)
' reaches it when this folder is on PATH.
Module Viewer
    Sub Main(ByVal args As String())
        Dim text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
            .Dock = DockStyle.Fill, .Text = IO.File.ReadAllText(args(0))}
        Dim f As New Form With {.Text = IO.Path.GetFileName(args(0)), .Width = 800, .Height = 600}
        f.Controls.Add(text)
        Application.Run(f)
    End Sub
End Module
