Imports Xunit

''' <summary>Tests on rows read from the stand-in: field choice, 全角/半角/置換, menus, tabs, status.</summary>
Public Class GridTests
    Inherits FormTest

    ''' <summary>Makes a field of the field list the current one, as a click on its row does.</summary>
    Private Shared Sub ChooseField(form As Form1, name As String)
        ' First throws when no row has that name, so a misspelled field fails here; DoEvents lets
        ' the form handle the selection change before the asserts.
        form._DGV_Fld.CurrentCell = form._DGV_Fld.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = name).Cells(0)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub FieldChoice_OpensConversionForTextFieldsOnly()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            ChooseField(form, "Name")
            ' The conversion buttons stay disabled until rows have been read.
            Assert.False(form._B_ToZen.Enabled)
            form._B_Read.PerformClick()
            Assert.True(form._B_ToZen.Enabled AndAlso form._B_ToHan.Enabled AndAlso form._B_Replace.Enabled AndAlso form._TB_Org.Enabled AndAlso form._TB_Mod.Enabled)
            ChooseField(form, "Qty")
            ' Qty is an int field, so every conversion control closes again.
            Assert.False(form._B_ToZen.Enabled OrElse form._B_ToHan.Enabled OrElse form._B_Replace.Enabled OrElse form._TB_Org.Enabled OrElse form._TB_Mod.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WideAndNarrow_ConvertEveryRowAndUpdateWritesThem()
        ' The added row has Id 0, so its null Name comes first in the column.
        Using server As New StandIn, form As Form1 = ReadItems(server, nullName:=True)
            ChooseField(form, "Name")
            form._B_ToZen.PerformClick()
            ' The null stays null, while ASCII letters and digits become full-width.
            Assert.Equal({Nothing, "ａｂｃ１２３", "Ｔｅａ"}, Column(form, "Name"))
            Assert.Equal("", form._StsMsg.Text)
            ' After the pass over every row the status is cleared and the progress bar is back at
            ' 0.
            Assert.Equal(0, form._Prg.Value)
            form._B_Update.PerformClick()
            ' Id 1 is abc123, so its full-width form shows the conversion was written by Update.
            Assert.Equal("ａｂｃ１２３", server.Scalar("Select Name From Items Where Id = 1"))
            form._B_ToHan.PerformClick()
            Assert.Equal({Nothing, "abc123", "Tea"}, Column(form, "Name"))
            Assert.Equal("", form._StsMsg.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Replace_ReplacesWrapsOrLeavesAlone()
        Using server As New StandIn, form As Form1 = ReadItems(server, nullName:=True)
            ChooseField(form, "Name")
            form._TB_Org.Text = "abc"
            form._TB_Mod.Text = "xyz"
            form._B_Replace.PerformClick()
            ' Only the matched part changes: abc123 becomes xyz123; Tea has no abc and the null
            ' row is skipped.
            Assert.Equal({Nothing, "xyz123", "Tea"}, Column(form, "Name"))
            Assert.Equal("", form._StsMsg.Text)
            form._TB_Org.Text = ""
            ' An empty search text with %value% in the replacement wraps each whole value, so Tea
            ' becomes [Tea].
            form._TB_Mod.Text = "[%value%]"
            form._B_Replace.PerformClick()
            Assert.Equal({Nothing, "[xyz123]", "[Tea]"}, Column(form, "Name"))
            form._TB_Org.Text = "["
            form._TB_Mod.Text = ""
            ' A search text with an empty replacement changes nothing, so the brackets stay.
            form._B_Replace.PerformClick()
            Assert.Equal({Nothing, "[xyz123]", "[Tea]"}, Column(form, "Name"))
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenus_CopyFieldAndFillTemplates()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            ' A right click on the field's row selects it; the copy item takes its name.
            Dim cell As Rectangle = form._DGV_Fld.GetCellDisplayRectangle(0, 1, False)
            Raise(form._DGV_Fld, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, cell.X + 5, cell.Y + 5, 0))
            form._MI_Cpy.PerformClick()
            form._MI_Sel.PerformClick()
            Assert.Equal("Select * From Items", form._CbBx_Read.Text)
            form._CbBx_Read.Text = "Select  From Items"
            ' Position 7 lies between the two spaces after Select, so the pasted field name lands
            ' there.
            form._CbBx_Read.SelectionStart = 7
            form._MI_Pst.PerformClick()
            Assert.Equal("Select Name From Items", form._CbBx_Read.Text)

            form._MI_Upd.PerformClick()
            form._MI_Pst2.PerformClick()
            ' The Update template builds a Replace call on the copied field, with underscores as
            ' the search and replacement texts.
            Assert.Equal("Update Items Set Name = Replace(Name , '_' , '_') Where ", form._CbBx_Execute.Text)
            form._MI_Ins.PerformClick()
            Assert.Equal("Insert Into Items () Values()", form._CbBx_Execute.Text)
            ' Position 19 is just after the first opening parenthesis, inside the column list.
            form._CbBx_Execute.SelectionStart = 19
            form._MI_Pst2.PerformClick()
            Assert.Equal("Insert Into Items (Name) Values()", form._CbBx_Execute.Text)
            form._MI_Del.PerformClick()
            Assert.Equal("Delete From Items Where ", form._CbBx_Execute.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Tabs_CloseAfterTheFirstUseAndSelectTheirTable()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            ChooseTable(form, "Notes")
            ' With two tabs open, this first close leaves the tab count at 2.
            form._MI_CloseTab.PerformClick()
            Assert.Equal(2, form._TC.TabCount)
            form._TC.SelectedIndex = 0
            Application.DoEvents()
            ' Selecting a tab selects its table in the list as well.
            Assert.Equal("Items", form._LB_Tbl.SelectedItem)
            form._MI_CloseTab.PerformClick()
            Assert.Equal({"Notes"}, form._TC.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text))
        End Using
    End Sub

    <Fact>
    Public Sub Status_CountsRecordsAndClosingClosesTheReadConnection()
        Using server As New StandIn, form As Form1 = server.OpenForm()
            ChooseTable(form, "Items")
            Dim status As String = Nothing
            ' The handler catches the status as the binding completes; after the click the status
            ' holds the read message instead.
            AddHandler Grid(form).DataBindingComplete, Sub() status = form._StsMsg.Text
            form._B_Read.PerformClick()
            Assert.Equal("3 Records", status)
            ' _Cn1 is read by reflection; it is still open after the read and is closed when the
            ' form closes.
            Dim connection As SqlClient.SqlConnection = PrivateField(form, "_Cn1")
            Assert.Equal(ConnectionState.Open, connection.State)
            form.Close()
            Assert.Equal(ConnectionState.Closed, connection.State)
        End Using
    End Sub

End Class
