' Stand-in for the FSA module (garreriaFSA.exe), another program that the installer downloads and starts.
' It opens a window with its name and shows the server named in its downloaded .config.
Imports System.Windows.Forms

Module garreriaFSA
    Sub Main()
        Dim f As New Form With {.Text = "garreriaFSA", .Width = 420, .Height = 140}
        f.Controls.Add(New Label With {.Dock = DockStyle.Fill,
            .Text = "FSA module stand-in" & Environment.NewLine & "server: " & Configuration.ConfigurationManager.AppSettings("server")})
        Application.Run(f)
    End Sub
End Module
