' Stand-in for the host programs the Help menu and About hand a file or address to (a text
' editor, a document viewer, a web browser): it shows the file's text, or the address it was
' given, in a plain window. The scripts in path/ put it in place of notepad.exe and xdg-open.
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
