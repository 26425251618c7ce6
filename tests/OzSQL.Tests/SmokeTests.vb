Imports Xunit
Public Class SmokeTests
    <Fact>
    Public Sub Opens()
        Using f As New Form1
            f.Show()
            Application.DoEvents()
            Assert.StartsWith("OzSQL Ver ", f.Text)
            Console.WriteLine(Application.StartupPath)
        End Using
    End Sub
End Class
