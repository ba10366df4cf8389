' Stand-in for ZoomIt.exe, the screen zoom tool ThisAddIn.ShowZoomIt starts: a small window that stays open until it is closed or ended.
Module Program
    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Dim window As New Form With {.Text = "ZoomIt", .ClientSize = New Size(320, 80), .StartPosition = FormStartPosition.CenterScreen}
        window.Controls.Add(New Label With {.Text = "This window stands in for ZoomIt." & vbCrLf & "Close it to end the zoom tool.",
                                            .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Application.Run(window)
    End Sub
End Module
