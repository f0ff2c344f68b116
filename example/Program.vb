''' <summary>
''' Does the test engine's part for one Pixel Defects test, and no more: shows the test in a
''' property grid, where a user edits its settings and chooses its user classification form.
''' </summary>
Module Program

    <STAThread()> _
    Sub Main()
        Dim grid As New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = New PixelDefects()}
        Dim window As New Form With {.Text = "Pixel Defects", .Width = 480, .Height = 720}
        window.Controls.Add(grid)
        Application.Run(window)
    End Sub

End Module
