' Stand-in for the text editor Help ▸ Version History hands release.txt to (notepad.exe): it
' shows the file's text, or the name it was given, in a plain window. The script path/notepad.exe
' puts it in place of notepad.exe.
Imports System.Windows.Forms

Public Class Viewer
    Public Shared Sub Main(ByVal args As String())
        Dim target As String = String.Join(" ", args)
        Dim box As New TextBox()
        box.Multiline = True
        box.ReadOnly = True
        box.ScrollBars = ScrollBars.Vertical
        box.Dock = DockStyle.Fill
        If System.IO.File.Exists(target) Then
            box.Text = System.IO.File.ReadAllText(target).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
        Else
            box.Text = "Address: " & target
        End If
        Console.WriteLine("Viewer: " & target)
        Dim window As New Form()
        window.Text = "Viewer - " & target
        window.Size = New System.Drawing.Size(640, 480)
        window.Controls.Add(box)
        Application.Run(window)
    End Sub
End Class
