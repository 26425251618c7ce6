Imports System.IO
Imports Xunit

''' <summary>Tests that need no server: start, authentication choice, the connect check, fold.</summary>
Public Class StartTests
    Inherits FormTest

    ''' <summary>
    ''' The password line is empty, so the form fills its boxes without trying to connect.
    ''' </summary>
    <Fact>
    Public Sub Start_FillsBoxesFromTheConnectionFile()
        ' No password, so no server is asked.
        Using form As Form1 = Open("dbhost", "sql", "user1", "", "db1")
            ' The title carries a three-part version number.
            Assert.Matches("^OzSQL Ver \d+\.\d+\.\d+$", form.Text)
            Assert.Equal("dbhost", form._CbBx_Svr.Text)
            ' The file says sql in lower case and still selects SQL Server authentication.
            Assert.True(form._RB_SQL.Checked)
            Assert.Equal("user1", form._TB_Usr.Text)
            Assert.True(form._TB_Usr.Enabled)
        End Using
        ' WIN disables user and password even though the file gives a user.
        Using form As Form1 = Open("", "WIN", "user1")
            Assert.True(form._RB_Win.Checked)
            Assert.False(form._TB_Usr.Enabled)
            Assert.False(form._TB_Pass.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AuthenticationChoice_EnablesUserAndPasswordForSqlOnly()
        Using form As Form1 = Open()
            form._RB_Win.PerformClick()
            Assert.False(form._TB_Usr.Enabled)
            Assert.False(form._TB_Pass.Enabled)
            form._RB_SQL.PerformClick()
            Assert.True(form._TB_Usr.Enabled)
            Assert.True(form._TB_Pass.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_WithoutPasswordAsksForBoth()
        Using form As Form1 = Open("dbhost", "sql", "user1")
            form._B_Connect.PerformClick()
            ' The check stops before connecting, so no OzSQL_Con.txt is written.
            Assert.Equal("SQLServer認証の場合はユーザーとパスワードが必要です", form._StsMsg.Text)
            Assert.False(File.Exists(StartupFile("OzSQL_Con.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub Fold_FoldsAndUnfoldsTheFieldList()
        Using form As Form1 = Open()
            ' Each click toggles whether the field list's panel is collapsed.
            form._B_Fold.PerformClick()
            Assert.True(form._SC2.Panel1Collapsed)
            form._B_Fold.PerformClick()
            Assert.False(form._SC2.Panel1Collapsed)
        End Using
    End Sub

End Class
