Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>Tests against the SQL Server stand-in: discovery, Win認証, databases, tables, fields, read, execute, update, history.</summary>
Public Class DatabaseTests
    Inherits FormTest

    ''' <summary>
    ''' server.OpenForm writes server, SQL, user, password and shop into the connection file, so
    ''' Form1 connects during Show; the asserts then expect both StandIn databases, shop reselected
    ''' from the file, and the view ItemNames listed alongside the tables Items and Notes.
    ''' </summary>
    <Fact>
    Public Sub Start_WithCredentialsLoadsDatabasesAndSelectsTheRemembered()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            Assert.Equal({"archive", "shop"}, form._CbBx_DB.Items.Cast(Of String)())
            Assert.Equal("shop", form._CbBx_DB.Text)
            Assert.Equal({"ItemNames", "Items", "Notes"}, form._LB_Tbl.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub Connect_ListsDatabasesOrShowsTheFailure()
        ' The server is typed over a remembered one, not chosen from the list.
        Using server As New StandIn, form As Form1 = Open("dbhost", "SQL")
            form._CbBx_Svr.Text = server.Server
            form._TB_Usr.Text = StandIn.User
            form._TB_Pass.Text = "wrong"
            form._B_Connect.PerformClick()
            ' A wrong password leaves the database box empty and puts the failure text in the
            ' status line instead of throwing out of the click.
            Assert.Equal("データベース一覧が取得出来ませんでした", form._StsMsg.Text)
            Assert.Empty(form._CbBx_DB.Items)

            form._TB_Pass.Text = StandIn.Password
            form._B_Connect.PerformClick()
            Assert.Equal({"archive", "shop"}, form._CbBx_DB.Items.Cast(Of String)())
            ' Open wrote OzSQLCon.txt, but the form saves to OzSQL_Con.txt, and only after a
            ' successful connect; its first line is the server that was typed, read back in code
            ' page 932 as Open writes.
            Assert.Equal(server.Server, File.ReadAllLines(StartupFile("OzSQL_Con.txt"), Encoding.GetEncoding(932))(0))
        End Using
    End Sub

    ''' <summary>
    ''' Open sets OZSQL_BROADCAST to the loopback broadcast address, so the discovery run at start
    ''' can find the StandIn process on this machine.
    ''' </summary>
    <Fact>
    Public Sub Discovery_ListsTheStandInToChooseAndConnect()
        ' No password, so only discovery runs at start; the remembered server stays shown.
        Using server As New StandIn, form As Form1 = Open("dbhost", "sql", StandIn.User)
            ' The stand-in on 127.0.0.1,<port> answers as the instance STANDIN<port>.
            Dim listed As String = "127.0.0.1\STANDIN" & server.Server.Split(","c)(1)
            Assert.Contains(listed, form._CbBx_Svr.Items.Cast(Of String)())
            ' Discovery fills the item list without replacing the text already taken from the
            ' connection file.
            Assert.Equal("dbhost", form._CbBx_Svr.Text)
            form._CbBx_Svr.SelectedItem = listed
            Assert.Equal(listed, form._CbBx_Svr.Text)
            form._TB_Pass.Text = StandIn.Password
            form._B_Connect.PerformClick()
            Assert.Equal({"archive", "shop"}, form._CbBx_DB.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub WindowsAuthentication_ConnectsAndReads()
        ' gss-ntlmssp signs the client in from this file; the stand-in takes the integrated login.
        Dim users As String = Path.GetTempFileName()
        ' One line in domain:user:password form; the user must be the account running the test so
        ' the integrated login matches it.
        File.WriteAllText(users, "WORKGROUP:" & Environment.UserName & ":any" & vbLf)
        Environment.SetEnvironmentVariable("NTLM_USER_FILE", users)
        Try
            Using server As New StandIn, form As Form1 = Open()
                form._CbBx_Svr.Text = server.Server
                ' The Windows choice leaves user and password unused, which is why Open is called
                ' with no connection file here.
                form._RB_Win.PerformClick()
                form._B_Connect.PerformClick()
                Assert.Equal({"archive", "shop"}, form._CbBx_DB.Items.Cast(Of String)())
                form._CbBx_DB.SelectedItem = "shop"
                ChooseTable(form, "Items")
                form._B_Read.PerformClick()
                Assert.Equal("2行読込みました", form._StsMsg.Text)
            End Using
        Finally
            ' Clearing the variable and deleting the file in Finally stops a failed assert from
            ' leaving later tests signing in with this file.
            Environment.SetEnvironmentVariable("NTLM_USER_FILE", Nothing)
            File.Delete(users)
        End Try
    End Sub

    <Fact>
    Public Sub ChooseDatabase_RewritesTheFileAndListsItsTables()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            form._CbBx_DB.SelectedItem = "archive"
            Assert.Equal({"Old"}, form._LB_Tbl.Items.Cast(Of String)())
            ' Index 4 is the fifth line, the database, in the order Open and OpenForm write:
            ' server, authentication, user, password, database.
            Assert.Equal("archive", File.ReadAllLines(StartupFile("OzSQL_Con.txt"), Encoding.GetEncoding(932))(4))
        End Using
    End Sub

    <Fact>
    Public Sub ChooseTable_OpensItsTabAndFields()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            ChooseTable(form, "Notes")
            ' Choosing Items a second time selects its existing tab rather than adding a third, so
            ' only two tabs remain.
            ChooseTable(form, "Items")
            Assert.Equal({"Items", "Notes"}, form._TC.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text))
            Assert.Equal("Items", form._TC.SelectedTab.Text)
            ' Each field row gives name, type and length; the length cell is blank for Id and Qty
            ' and 50 for Name, from nvarchar(50) in the StandIn's CREATE TABLE.
            Dim fields = form._DGV_Fld.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value & " " & r.Cells(2).Value.ToString())
            Assert.Equal({"Id integer ", "Name nvarchar 50", "Qty int "}, fields)
            ' Choosing a table fills the read box with a Select * statement for it.
            Assert.Equal("Select * From Items", form._CbBx_Read.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Read_LoadsRowsOrShowsTheError()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            form._B_Read.PerformClick()
            ' Passing the status as the message makes a failure show the actual text.
            Assert.True(form._StsMsg.Text = "2行読込みました", form._StsMsg.Text)
            Assert.Equal({"abc123", "Tea"}, Column(form, "Name"))
            Assert.True(form._B_Execute.Enabled)
            Assert.True(form._B_Update.Enabled)

            ' The misspelled From makes the server reject the statement, and its error text
            ' reaches the status line.
            form._CbBx_Read.Text = "Select * Form Items"
            form._B_Read.PerformClick()
            Assert.Contains("syntax error", form._StsMsg.Text)

            ' A table without a key reads, but Update stays shut.
            ChooseTable(form, "Notes")
            ' Notes has no primary key and no rows, so the read reports 0 rows and Update is
            ' disabled.
            form._B_Read.PerformClick()
            Assert.Equal("0行読込みました", form._StsMsg.Text)
            Assert.False(form._B_Update.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Execute_RunsTheStatementAndReloads()
        Using server As New StandIn, form As Form1 = ReadItems(server)
            form._CbBx_Execute.Text = "Update Items Set Qty = Qty + 1"
            form._B_Execute.PerformClick()
            Assert.Equal("2行処理されました", form._StsMsg.Text)
            ' Both rows are reloaded without pressing Read: Qty 5 and 2 become 6 and 3.
            Assert.Equal({"6", "3"}, Column(form, "Qty"))
        End Using
    End Sub

    <Fact>
    Public Sub Update_WritesAnEditedCellToTheDatabase()
        Using server As New StandIn, form As Form1 = ReadItems(server)
            ' Row 1 is Tea, the row with Id 2, since the two inserted rows got Ids 1 and 2.
            Grid(form).Rows(1).Cells("Name").Value = "Coffee"
            ' The user moves on to the new-row line, as Enter on the last row does.
            Grid(form).CurrentCell = Grid(form).Rows(2).Cells(0)
            form._B_Update.PerformClick()
            ' The status gives the updated row count first, then the count of the reload that
            ' follows.
            Assert.Equal("1行更新し2行読込みました", form._StsMsg.Text)
            ' Scalar opens its own connection, so this confirms the change was written to the
            ' database and not only to the grid.
            Assert.Equal("Coffee", server.Scalar("Select Name From Items Where Id = 2"))
            Assert.Equal({"abc123", "Coffee"}, Column(form, "Name"))
        End Using
    End Sub

    <Fact>
    Public Sub History_KeepsNewStatementsPerTable()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            form._CbBx_Read.Text = "Select Name From Items"
            ' Leaving the box is what stores the statement in the history; setting Text alone does
            ' not, so OnLeave is raised directly.
            Raise(form._CbBx_Read, "OnLeave", EventArgs.Empty)
            form._CbBx_Execute.Text = "Delete From Items"
            Raise(form._CbBx_Execute, "OnLeave", EventArgs.Empty)
            ChooseTable(form, "Notes")
            ' Notes has its own empty list, so the statements stay with Items.
            Assert.Empty(form._CbBx_Execute.Items)
            ChooseTable(form, "Items")
            Assert.Equal({"Select Name From Items"}, form._CbBx_Read.Items.Cast(Of String)())
            Assert.Equal({"Delete From Items"}, form._CbBx_Execute.Items.Cast(Of String)())
            ' The history is saved beside the program as OzSQL_Read_<table>.txt; FormTest.Dispose
            ' removes it with the other OzSQL*.txt files.
            Assert.True(File.Exists(StartupFile("OzSQL_Read_Items.txt")))
            ' A list under the older name wins over the one the program writes.
            File.WriteAllLines(StartupFile("OzSQLSQLStr_Items.txt"), {"Select Id From Items"}, Encoding.GetEncoding(932))
            ' Switching away and back makes the form load Items' history again, now from the
            ' older-named file.
            ChooseTable(form, "Notes")
            ChooseTable(form, "Items")
            Assert.Equal({"Select Id From Items"}, form._CbBx_Read.Items.Cast(Of String)())
        End Using
    End Sub

End Class
