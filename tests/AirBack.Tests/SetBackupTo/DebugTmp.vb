Imports Xunit
Public Class DebugTmpSBT
    <Fact>
    Public Sub MB()
        Dim frm As New System.Windows.Forms.Form
        frm.Show()
        Dim sw = Stopwatch.StartNew()
        Dim r = System.Windows.Forms.MessageBox.Show(frm, "x", "y")
        Dim names = String.Join(",", System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).Select(Function(f) f.GetType.FullName))
        Assert.Equal("", r.ToString & " " & sw.ElapsedMilliseconds & " " & Threading.Thread.CurrentThread.GetApartmentState.ToString & " " & names & " " & Environment.GetEnvironmentVariable("DISPLAY"))
    End Sub
End Class
