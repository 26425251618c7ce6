' Drives a Windows Forms tool that lists SQL Server instances, databases and tables, shows the
' result of a typed query in a grid, and writes changes back either with a free SQL statement or
' through a data adapter. Start-up loads the saved connection settings, then a background worker
' enumerates servers and, given credentials, loads the database list. Choosing a database saves
' the settings and lists tables and views; choosing a table opens or reuses a tab with its own
' grid and loads the table's columns and saved query history. Code on the worker thread reaches
' controls through Invoke and the small helpers at the end, so a database chosen through one of
' them has its tables listed on the form's thread. Connection settings and per-table query lists
' persist as text files beside the executable.
Option Strict Off

Imports System
Imports System.ComponentModel
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO


Public Class Form1

    'ｽﾚｯﾄﾞ用委譲
    Public Delegate Sub _Delegate()
    ''' <summary>
    ''' Used with Invoke so code on the background worker's thread can run the parameterless and
    ''' one-string helpers at the end of the class on the form's thread.
    ''' </summary>
    Public Delegate Sub _StrDelegate(ByVal _Str As String)
    Public Delegate Function _GetStrDelegate() As String


    '重要なオブジェクト
    Private _Cn1 As System.Data.SqlClient.SqlConnection  'SQLコネクション
    ''' <summary>
    ''' Shared by reading, executing and updating: a read sets its connection, and later clicks only
    ''' swap its CommandText between the read and execute combo texts.
    ''' </summary>
    Private _Cmd1 As New SqlCommand                      'コマンドオブジェクト
    ''' <summary>
    ''' Replaced with a new set on every read, execute and update; the current tab's grid is bound
    ''' to its "Tbl1" table, so cell edits in that grid land in its rows.
    ''' </summary>
    Private _DS1 As DataSet                              '読込データセット
    Private _DS2 As DataSet                              'ﾌｨｰﾙﾄﾞデータセット
    ''' <summary>
    ''' _DA1 is rebuilt along with _DS1 and is the adapter Update writes through; _DA2 only fills
    ''' the column list of the selected table.
    ''' </summary>
    Private _DA1, _DA2 As SqlDataAdapter                 'データアダプタ（更新SQL）
    Private _CB1 As New SqlCommandBuilder                'コマンドビルダー
    Private _Tbl1 As New DataTable                       'データテーブル
    ''' <summary>
    ''' Grid on the tab of the table chosen last; reading, conversion and replace all act on it, and
    ''' choosing a table or its tab repoints it.
    ''' </summary>
    Private _SelDGV As OzDGV.OzDGV                       '選択しているDGV

    '機能変数
    Private _WkStr As String                             'ﾜｰｸ文字列
    Private _CmdStr1, _CmdStr2 As String                 'ｺﾏﾝﾄﾞ文字列
    Private _SelTbl As String                            '選択しているテーブル名称
    Private _SelFld As String                            '選択しているフィールド名称
    ''' <summary>
    ''' Column_Name of the field row entered in the column list, set only when that column has a
    ''' character type; the conversion and replace buttons edit this column of _SelDGV.
    ''' </summary>
    Private _TgtFld As String                            '変換対象ﾌｨｰﾙﾄﾞ
    Private _LastSvr As String                           '最終選択されているサーバー
    Private _LastDB As String                          '最終選択されているデータベース
    ''' <summary>
    ''' Keeps the password text untrimmed for the settings file, while the trimmed _CurPass is what
    ''' the connection strings use.
    ''' </summary>
    Private _Pass As String                              '最終入力されているパスワード
    Private _CurSvr As String                            '現在選択されているサーバー
    Private _CurUsr As String           　                '現在選択されているユーザー（平文）
    Private _CurPass As String   '現在選択されているパスワード（平文）
    Private _CurDB As String   '現在選択されているデータベース
    ''' <summary>
    ''' True while the entered column row has a character type; a read enables the conversion
    ''' controls only then.
    ''' </summary>
    Private _Char As Boolean = False                             '文字可変長フィールドフラグ
    ''' <summary>
    ''' Set at the end of loading, so the connect button does nothing until start-up has run
    ''' through; if loading throws before that, it stays False.
    ''' </summary>
    Private _Inz As Boolean = False
    ''' <summary>
    ''' The first close-tab click after start-up only clears this flag and closes nothing.
    ''' </summary>
    Private _DftTab As Boolean = True                     '起動時タブフラグ

    ''' <summary>
    ''' Maps each table that has a tab to whether its update command could be built; reselecting the
    ''' tab enables Update from this value. A new tab starts True and a read turns it False when the
    ''' builder fails.
    ''' </summary>
    Private _Tbls As New Dictionary(Of String, Boolean)  '表示しているテーブル

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'タイトルバー
            Dim _Ver As String = "OzSQL Ver " & _
            System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            _Ver = _Ver.Substring(0, _Ver.Length - 2)
            Me.Text = _Ver
            _DGV_Fld.AutoGenerateColumns = True
            _DGV_00.AutoGenerateColumns = True
            ' The saved settings are read before the worker starts, so _LastSvr is known when it
            ' selects a server; with enough saved settings this call already lists databases on
            ' the form's thread.
            _ConRead()
            _BW.RunWorkerAsync()
            _Inz = True
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The read connection stays open between reads, so it is closed here; every other
            ' connection is opened and closed inside a Using block.
            If Not _Cn1 Is Nothing AndAlso _Cn1.State <> ConnectionState.Closed Then _Cn1.Close()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _BW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _BW.DoWork

        Try
            ' DoWork runs off the form's thread, so the status text goes through Invoke; _GetInst,
            ' which waits on a network enumeration, changes controls the same way.
            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {"SQLServerのインスタンス取得中"})
            _GetInst()
            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {""})
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _B_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Connect.Click
        Try

            If Not _Inz Then Exit Sub

            ' Windows authentication needs neither box; SQL Server authentication stops here with
            ' a message unless both user and password are filled.
            If _RB_SQL.Checked AndAlso (_TB_Usr.Text = "" OrElse _TB_Pass.Text = "") Then
                _StsMsg.Text = "SQLServer認証の場合はユーザーとパスワードが必要です"
                _Sts.Refresh()
                Exit Sub
            End If

            ' The settings are saved before connecting, so they persist even when the database
            ' list then fails to load.
            _ConOut()
            _StsMsg.Text = "データベースを取得します"
            _Sts.Refresh()
            _GetDB()
        Catch ex As Exception
            _StsMsg.Text = "接続できませんでした"
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _B_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Read.Click

        Try

            _StsMsg.Text = "読込開始します"
            _Sts.Refresh()

            Dim _ConStr As String = ""

            ' Windows authentication connects with SSPI as the current account; _CurSvr and _CurDB
            ' follow the server and database combo texts.
            If _RB_Win.Checked Then
                _ConStr = "Data Source=" & _CurSvr & _
                     ";Integrated Security=SSPI;Database=" & _CurDB
            Else
                ' The builder quotes values, so a ; or = in the password keeps its meaning.
                _ConStr = (New SqlConnectionStringBuilder With {.DataSource = _CurSvr, .UserID = _CurUsr, .Password = _CurPass, .InitialCatalog = _CurDB}).ConnectionString
            End If

            ' Each read closes the last read's connection and opens a new one, which _Cmd1 keeps.
            ' Execute and Update run on it, so they need a prior read.
            If Not _Cn1 Is Nothing Then _Cn1.Dispose()
            _Cn1 = New System.Data.SqlClient.SqlConnection(_ConStr)
            _Cn1.Open()

            _Cmd1.Connection = _Cn1
            ' The read combo text is sent as it stands and the grid columns come from its result,
            ' so a column list or a join shows as well as a whole table.
            _Cmd1.CommandText = _CbBx_Read.Text
            _DS1 = New DataSet("Tbl1")
            _DA1 = New SqlDataAdapter()
            _DA1.SelectCommand = _Cmd1

            ' Fill creates table "Tbl1" in the new data set from the result's schema; if it
            ' throws, the previous grid binding and button states stay as they were and the status
            ' shows the exception.
            _DA1.Fill(_DS1, "Tbl1")

            _DA1.MissingSchemaAction = MissingSchemaAction.AddWithKey

            _SelDGV.DataSource = _DS1.Tables("Tbl1")
            _B_Execute.Enabled = True
            _B_Update.Enabled = True
            ' The conversion controls come on here only if a character column was entered in the
            ' column list before this read; entering one after a read enables them through the
            ' row-enter handler instead.
            If _Char Then
                _B_ToHan.Enabled = True
                _B_ToZen.Enabled = True
                _B_Replace.Enabled = True
                _TB_Org.Enabled = True
                _TB_Mod.Enabled = True
            End If

            Try
                ' SqlCommandBuilder can build an update command only when the select reads from
                ' one table and returns a primary key or unique column; on failure Update stays
                ' off and the table is marked in _Tbls, so returning to its tab keeps it off.
                _CB1 = New SqlCommandBuilder(_DA1)
                _CB1.GetUpdateCommand()
            Catch ex As Exception
                _B_Update.Enabled = False
                _Tbls(_LB_Tbl.SelectedItems(0)) = False
            End Try


            Dim _iRows As Integer = _DS1.Tables("Tbl1").Rows.Count
            _StsMsg.Text = _iRows.ToString & "行読込みました"

        Catch ex As Exception
            _StsMsg.Text = ex.ToString
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _B_Execute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Execute.Click

        Try
            _StsMsg.Text = "更新SQLを開始します"
            _Sts.Refresh()
            ' Runs the execute combo text on the read connection; ExecuteNonQuery returns the rows
            ' affected by INSERT, UPDATE or DELETE and -1 for other statements, and the status
            ' shows that number.
            _Cmd1.CommandText = _CbBx_Execute.Text
            Dim _iExe As Integer = _Cmd1.ExecuteNonQuery()

            ' The read query runs again so the grid shows the table after the statement; grid
            ' edits not yet saved are dropped with the old data set.
            _DS1 = New DataSet("Tbl1")
            _DA1 = New SqlDataAdapter()
            _Cmd1.CommandText = _CbBx_Read.Text
            _DA1.SelectCommand = _Cmd1

            _DA1.Fill(_DS1, "Tbl1")
            _SelDGV.DataSource = _DS1.Tables("Tbl1")

            _StsMsg.Text = _iExe.ToString & "行処理されました"

        Catch ex As Exception
            _StsMsg.Text = ex.ToString
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _B_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Update.Click
        Try
            ' After an execute or an earlier update, _DA1 is a fresh adapter with no builder, so
            ' one is attached here; GetUpdateCommand throws before any write when no key is
            ' available.
            _CB1 = New SqlCommandBuilder(_DA1)
            _CB1.GetUpdateCommand()
            ' Rows still being edited are ended first, so their changes are written too.
            For Each _Row As DataRow In _DS1.Tables("Tbl1").Rows : _Row.EndEdit() : Next
            ' Update sends one command per added, changed or deleted row of "Tbl1" and returns how
            ' many rows were written; rows unchanged since the fill send nothing.
            Dim _iUpd As Integer = _DA1.Update(_DS1, "Tbl1")

            ' The table is read again so the grid shows database values and every row starts
            ' unchanged, which keeps the next Update from repeating these writes.
            _Cmd1.CommandText = _CbBx_Read.Text
            _DS1 = New DataSet("Tbl1")
            _DA1 = New SqlDataAdapter()
            _DA1.SelectCommand = _Cmd1
            _DA1.Fill(_DS1, "Tbl1")
            _DA1.MissingSchemaAction = MissingSchemaAction.AddWithKey
            _SelDGV.DataSource = _DS1.Tables("Tbl1")

            Dim _iRows As Integer = _DS1.Tables("Tbl1").Rows.Count
            _StsMsg.Text = _iUpd.ToString & "行更新し" & _iRows.ToString & "行読込みました"

        Catch ex As Exception
            _StsMsg.Text = ex.ToString
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _B_Fold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Fold.Click
        Try
            ' Toggles the first panel of the split container between shown and collapsed.
            If _SC2.Panel1Collapsed Then
                _SC2.Panel1Collapsed = False
            Else
                _SC2.Panel1Collapsed = True
            End If
        Catch ex As Exception
            _StsMsg.Text = ex.ToString
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _B_ToHan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_ToHan.Click
        Try

            _StsMsg.Text = "半角変換を開始します"
            _Sts.Refresh()

            ' Each cell write goes through the bound grid into its DataTable row, so a conversion
            ' reaches the database only through a later Update.
            For _Idx As Integer = 0 To _SelDGV.Rows.Count - 1

                ' StrConv Narrow turns full-width characters into half-width ones. A null value or
                ' the new-row line holds no string and is left as it is.
                If TypeOf _SelDGV.Rows(_Idx).Cells(_TgtFld).Value Is String Then _SelDGV.Rows(_Idx).Cells(_TgtFld).Value = StrConv(_SelDGV.Rows(_Idx).Cells(_TgtFld).Value, VbStrConv.Narrow)

                ' Progress is the row index over the last index, as a percent: with 11 rows, row 5
                ' gives 5 / 10 * 100 = 50; Option Strict Off lets the Double round into the
                ' Integer value.
                _Prg.Value = (_Idx / (_SelDGV.Rows.Count - 1)) * 100

            Next _Idx
            _StsMsg.Text = ""
            _Prg.Value = 0

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _B_ToZen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_ToZen.Click
        Try

            _StsMsg.Text = "全角変換を開始します"
            _Sts.Refresh()

            ' Same walk as the half-width conversion, with the same progress formula, and the
            ' result is likewise stored only by a later Update.
            For _Idx As Integer = 0 To _SelDGV.Rows.Count - 1

                ' StrConv Wide turns half-width characters into full-width ones; as above, only
                ' string values.
                If TypeOf _SelDGV.Rows(_Idx).Cells(_TgtFld).Value Is String Then _SelDGV.Rows(_Idx).Cells(_TgtFld).Value = StrConv(_SelDGV.Rows(_Idx).Cells(_TgtFld).Value, VbStrConv.Wide)

                _Prg.Value = (_Idx / (_SelDGV.Rows.Count - 1)) * 100

            Next _Idx
            _StsMsg.Text = ""
            _Prg.Value = 0

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _B_Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Replace.Click
        Try

            ' An empty replacement text ends the click before any row is touched.
            If _TB_Mod.Text = "" Then Exit Sub

            _StsMsg.Text = "指定変換を開始します"
            _Sts.Refresh()

            Dim _ModVal, _PreVal, _AftVal As String

            _ModVal = _TB_Mod.Text

            ' Stops one row before the end, leaving the grid's last row, the new-row line when the
            ' grid shows one, unchanged.
            For _Idx As Integer = 0 To _SelDGV.Rows.Count - 2

                ' A null value is left as it is.
                If IsDBNull(_SelDGV.Rows(_Idx).Cells(_TgtFld).Value) Then Continue For

                ' With no search text and a %value% token in the replacement, the token marks
                ' where the current value goes: replacement "[%value%]" and value "abc" give token
                ' index 1, prefix "[", suffix from index 8 "]", so the cell becomes "[abc]".
                If _TB_Org.Text = "" AndAlso _ModVal.ToLower.Contains("%value%") Then
                    If _ModVal.ToLower.IndexOf("%value%") = 0 Then
                        _PreVal = ""
                    Else
                        _PreVal = _ModVal.Substring(0, _ModVal.IndexOf("%value%"))
                    End If

                    If _ModVal.Length > _ModVal.IndexOf("%value%") + 7 Then
                        _AftVal = _ModVal.Substring(_ModVal.IndexOf("%value%") + 7)
                    Else
                        _AftVal = ""
                    End If

                    _SelDGV.Rows(_Idx).Cells(_TgtFld).Value = _
                    _PreVal & CStr(_SelDGV.Rows(_Idx).Cells(_TgtFld).Value) & _AftVal
                Else
                    ' Otherwise every occurrence of the search text in the cell is replaced by the
                    ' replacement text, matching case; CStr first turns a non-string value into
                    ' text.
                    _SelDGV.Rows(_Idx).Cells(_TgtFld).Value = _
                    CStr(_SelDGV.Rows(_Idx).Cells(_TgtFld).Value).Replace(_TB_Org.Text, _TB_Mod.Text)
                End If


                ' Same progress formula as the conversions, over Rows.Count - 1 while the loop
                ' ends one row earlier: with 11 rows the last handled row 9 gives 90.
                _Prg.Value = (_Idx / (_SelDGV.Rows.Count - 1)) * 100

            Next _Idx
            _StsMsg.Text = ""
            _Prg.Value = 0

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _RB_SQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _RB_SQL.Click
        Try
            ' This handler and the next keep the user and password boxes usable only for SQL
            ' Server authentication; _ConRead sets the same state after loading the settings.
            If _RB_SQL.Checked = True Then
                _TB_Usr.Enabled = True
                _TB_Pass.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub _RB_Win_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _RB_Win.Click
        Try
            If _RB_Win.Checked = True Then
                _TB_Usr.Enabled = False
                _TB_Pass.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub _DGV_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs)

        Try

            ' Attached to each table grid when its tab is created; Rows.Count counts every grid
            ' row, including the new-row line whenever the grid shows one.
            _StsMsg.Text = _SelDGV.Rows.Count.ToString & " Records"

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _DGV_Fld_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles _DGV_Fld.CellMouseDown
        Try
            ' A right click selects the row under the pointer, so the context menu's copy item
            ' reads that row's field name.
            If e.Button = Windows.Forms.MouseButtons.Right Then _
            _DGV_Fld.Rows(e.RowIndex).Selected = True
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _DGV_Fld_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _DGV_Fld.RowEnter
        Try

            ' Cells(1) is Data_Type and Cells(0) Column_Name, following the column order of the
            ' Information_Schema query that fills this grid; ToLower lets "NVARCHAR" match too.
            Dim _DataType As String = CStr(_DGV_Fld.Rows(e.RowIndex).Cells(1).Value).ToLower

            ' Everything is switched off first, so moving to a non-character column leaves the
            ' conversion controls disabled and _TgtFld empty.
            _B_ToHan.Enabled = False
            _B_ToZen.Enabled = False
            _B_Replace.Enabled = False
            _TB_Org.Enabled = False
            _TB_Mod.Enabled = False
            _TgtFld = ""
            _Char = False

            If _DataType = "char" OrElse _
                    _DataType = "nchar" OrElse _
                    _DataType = "ntext" OrElse _
                    _DataType = "nvarchar" OrElse _
                    _DataType = "text" OrElse _
                    _DataType = "varchar" Then


                _Char = True
                _TgtFld = _DGV_Fld.Rows(e.RowIndex).Cells(0).Value
                ' Execute is on after a read or on returning to an existing tab; otherwise the
                ' read itself turns these controls on through _Char.
                If _B_Execute.Enabled Then
                    _B_ToHan.Enabled = True
                    _B_ToZen.Enabled = True
                    _B_Replace.Enabled = True
                    _TB_Org.Enabled = True
                    _TB_Mod.Enabled = True
                End If

            End If

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _CbBx_Svr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CbBx_Svr.TextChanged, _CbBx_Svr.SelectedIndexChanged
        Try
            ' Both typing and choosing raise this, so _CurSvr tracks the combo text that the
            ' connection strings use.
            _CurSvr = _CbBx_Svr.Text
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _CbBx_DB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CbBx_DB.TextChanged, _CbBx_DB.SelectedIndexChanged
        Try
            ' Raised on every keystroke as well as on a choice, each time rewriting the settings
            ' file and reloading the table list for the new name. _CbBx_DB_Chg setting the text
            ' lands here too, which is how loading the database list leads on to the table list.
            _CurDB = _CbBx_DB.Text
            _ConOut()
            _GetTbl()

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _CbBx_Read_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CbBx_Read.Leave

        Try

            ' FindStringExact ignores case, so text that differs from a listed query only in case
            ' is not added again. New text is added and the whole list rewritten, one query per
            ' line in code page 932, to this table's read history file, which selecting the table
            ' loads back.
            If _CbBx_Read.FindStringExact(_CbBx_Read.Text) = -1 Then

                _CbBx_Read.Items.Add(_CbBx_Read.Text)

                If _SelTbl <> "" Then
                    Using _SW As New StreamWriter(Application.StartupPath & "\OzSQL_Read_" & _SelTbl & ".txt", False, System.Text.Encoding.GetEncoding(932))

                        For Each _WkStr In _CbBx_Read.Items
                            _SW.WriteLine(_WkStr)
                        Next
                    End Using
                End If

            End If
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _CbBx_Execute_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _CbBx_Execute.Leave
        Try
            ' Same history handling as the read combo, in a separate per-table file for execute
            ' statements.
            If _CbBx_Execute.FindStringExact(_CbBx_Execute.Text) = -1 Then

                _CbBx_Execute.Items.Add(_CbBx_Execute.Text)
                If _SelTbl <> "" Then
                    Using _SW As New StreamWriter(Application.StartupPath & "\OzSQL_Upd_" & _SelTbl & ".txt", False, System.Text.Encoding.GetEncoding(932))

                        For Each _WkStr In _CbBx_Execute.Items
                            _SW.WriteLine(_WkStr)
                        Next
                    End Using
                End If

            End If
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _LB_Tbl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _LB_Tbl.SelectedIndexChanged

        Try

            ' With nothing selected, SelectedItems(0) throws and the catch ends the handler before
            ' anything changes.
            _SelTbl = _LB_Tbl.SelectedItems(0)

            ' Buttons are reset before the tab is chosen; a reused tab enables Execute again, and
            ' Update only if its builder worked, while a new tab waits for a read.
            _B_ToHan.Enabled = False
            _B_ToZen.Enabled = False
            _B_Replace.Enabled = False
            _B_Execute.Enabled = False
            _B_Update.Enabled = False
            _TB_Org.Enabled = False
            _TB_Mod.Enabled = False

            Dim _TabPage As TabPage

            If _Tbls.ContainsKey(_SelTbl) Then
                ' Tab pages are named "_TP_" plus the table name, which Find matches, and each
                ' holds its grid as its first control.
                _TabPage = DirectCast(_TC.Controls.Find("_TP_" & _SelTbl, False)(0), TabPage)
                _SelDGV = DirectCast(_TabPage.Controls(0), OzDGV.OzDGV)
                _TC.SelectedTab = _TabPage
                _B_Execute.Enabled = True
                If _Tbls(_SelTbl) Then _B_Update.Enabled = True

            Else
                ' The first table opened removes the tab at index 0 that is there from start-up,
                ' so the tab control then holds table tabs only.
                If _Tbls.Count = 0 Then _TC.Controls.Remove(_TC.TabPages(0))
                _Tbls.Add(_SelTbl, True)

                _TabPage = New TabPage
                _TabPage.Name = "_TP_" & _SelTbl
                _TabPage.Margin = New Padding(0)

                _SelDGV = New OzDGV.OzDGV
                With _SelDGV
                    .AllowUserToOrderColumns = True
                    .AutoGenerateColumns = True
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
                    .BorderStyle = BorderStyle.Fixed3D
                    .Dock = DockStyle.Fill
                    .Margin = New Padding(0)
                    .MultiSelect = True
                    .Name = "_DGV_" & _SelTbl
                    .SelectionMode = DataGridViewSelectionMode.CellSelect
                    .ShowCellErrors = False
                    .ShowRowErrors = False

                    .BackgroundColor = Color.Black

                End With

                _TC.Controls.Add(_TabPage)
                _TabPage.Controls.Add(_SelDGV)


                AddHandler _SelDGV.DataBindingComplete, AddressOf _DGV_DataBindingComplete
                _TabPage.Text = _SelTbl
                ' Selecting the new last tab raises the tab control's change event, which points
                ' the table list back at this same table.
                _TC.SelectedIndex = _TC.TabCount - 1

            End If


            Dim _ConStr As String = ""

            If _RB_Win.Checked Then
                _ConStr = "Data Source=" & _CurSvr & _
                     ";Integrated Security=SSPI;Database=" & _CurDB
            Else
                _ConStr = (New SqlConnectionStringBuilder With {.DataSource = _CurSvr, .UserID = _CurUsr, .Password = _CurPass, .InitialCatalog = _CurDB}).ConnectionString
            End If

            ' The column list comes over its own short-lived connection, apart from _Cn1, and
            ' binds Column_Name, Data_Type, length, precision and scale of the chosen table to the
            ' field grid; the table name goes in as a parameter, so it needs no quoting.
            Using _CN As New SqlConnection(_ConStr)

                Using _CMD As New SqlCommand()
                    _CN.Open()
                    _CMD.Connection = _CN
                    _CmdStr2 = "Select Column_Name,Data_Type,Character_Maximum_Length,Numeric_Precision,Numeric_Scale From Information_Schema.Columns Where Table_Name=@Tbl"
                    _CMD.CommandText = _CmdStr2
                    _DS2 = New DataSet("Tbl2")
                    _DA2 = New SqlDataAdapter(_CmdStr2, _CN)
                    _DA2.SelectCommand.Parameters.AddWithValue("@Tbl", _SelTbl)
                    _DA2.Fill(_DS2, "Tbl2")
                    _DGV_Fld.DataSource = _DS2.Tables(0)

                End Using
            End Using

            ' The combos are emptied before loading, so history from the previously chosen table
            ' does not mix in.
            _CbBx_Read.Items.Clear()
            _CbBx_Execute.Items.Clear()
            _CbBx_Read.Text = ""
            _CbBx_Execute.Text = ""

            If _SelTbl = "" Then Exit Sub


            Dim _FileNm As String = ""
            ' A file with the OzSQLSQLStr_ prefix wins over the OzSQL_Read_ file that leaving the
            ' read combo writes; each line is trimmed and blank lines are skipped.
            If File.Exists(Application.StartupPath & "\OzSQLSQLStr_" & _SelTbl & ".txt") Then
                _FileNm = Application.StartupPath & "\OzSQLSQLStr_" & _SelTbl & ".txt"
            ElseIf File.Exists(Application.StartupPath & "\OzSQL_Read_" & _SelTbl & ".txt") Then
                _FileNm = Application.StartupPath & "\OzSQL_Read_" & _SelTbl & ".txt"
            End If

            If _FileNm <> "" Then
                Dim _StrLn As String

                ' ファイルから一行読み込む
                Using _SR As New StreamReader(_FileNm, System.Text.Encoding.GetEncoding(932))
                    Do While _SR.Peek() >= 0 ' 全ての行が読み込まれるまで繰り返す
                        _StrLn = Trim(_SR.ReadLine())
                        If _StrLn <> "" Then _CbBx_Read.Items.Add(_StrLn)
                    Loop
                End Using
            End If

            ' With no read history, the read combo starts with a whole-table select of the chosen
            ' table.
            If _CbBx_Read.Items.Count = 0 Then _CbBx_Read.Text = "Select * From " & _SelTbl

            _FileNm = ""
            ' The execute history is picked the same way, OzSQLUpdStr_ before OzSQL_Upd_; with
            ' neither, the execute combo starts empty.
            If File.Exists(Application.StartupPath & "\OzSQLUpdStr_" & _SelTbl & ".txt") Then
                _FileNm = Application.StartupPath & "\OzSQLUpdStr_" & _SelTbl & ".txt"
            ElseIf File.Exists(Application.StartupPath & "\OzSQL_Upd_" & _SelTbl & ".txt") Then
                _FileNm = Application.StartupPath & "\OzSQL_Upd_" & _SelTbl & ".txt"
            End If

            If _FileNm <> "" Then
                Dim _StrLn As String

                ' ファイルから一行読み込む
                Using _SR As New StreamReader(_FileNm, System.Text.Encoding.GetEncoding(932))
                    Do While _SR.Peek() >= 0 ' 全ての行が読み込まれるまで繰り返す
                        _StrLn = Trim(_SR.ReadLine())
                        If _StrLn <> "" Then _CbBx_Execute.Items.Add(_StrLn)
                    Loop
                End Using
            End If

            ' The first saved entry becomes the current text of each combo.
            If _CbBx_Read.Items.Count > 0 Then _CbBx_Read.SelectedIndex = 0
            If _CbBx_Execute.Items.Count > 0 Then _CbBx_Execute.SelectedIndex = 0

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _MI_Cpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Cpy.Click
        Try
            ' Only a single selected row counts; its Column_Name is held in _SelFld for the paste
            ' items, not placed on the clipboard.
            If _DGV_Fld.SelectedRows.Count = 1 Then _SelFld = _DGV_Fld.SelectedRows(0).Cells(0).Value.ToString
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _MI_Sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Sel.Click
        Try
            _CbBx_Read.Text = "Select * From " & _SelTbl
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _MI_Pst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Pst.Click
        Try
            ' Inserts the held field name at the caret of the read combo; with nothing copied yet,
            ' _SelFld is Nothing, Insert throws and the catch absorbs it.
            _CbBx_Read.Text = _CbBx_Read.Text.Insert(_CbBx_Read.SelectionStart, _SelFld)
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _MI_Upd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Upd.Click
        Try
            ' The two %fld% markers are left for the second paste item, which swaps each of them
            ' for the copied field name.
            _CbBx_Execute.Text = "Update " & _SelTbl & " Set %fld% = Replace(%fld% , '_' , '_') Where "
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _MI_Ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Ins.Click
        Try
            _CbBx_Execute.Text = "Insert Into " & _SelTbl & " () Values()"
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _MI_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Del.Click
        Try
            _CbBx_Execute.Text = "Delete From " & _SelTbl & " Where "
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Private Sub _MI_Pst2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_Pst2.Click
        Try
            ' Contains and Replace match case here, so only lowercase %fld% markers, as in the
            ' update template, are filled; without one the name goes in at the caret.
            If _CbBx_Execute.Text.Contains("%fld%") Then
                _CbBx_Execute.Text = _CbBx_Execute.Text.Replace("%fld%", _SelFld)
            Else
                _CbBx_Execute.Text = _CbBx_Execute.Text.Insert(_CbBx_Execute.SelectionStart, _SelFld)
            End If
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _MI_CloseTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MI_CloseTab.Click
        Try
            ' At least one tab remains; the tab name minus its four-character "_TP_" prefix is the
            ' table key in _Tbls, and removing it lets a later selection build the tab again.
            If Not _DftTab AndAlso _TC.TabCount > 1 Then
                _Tbls.Remove(_TC.SelectedTab.Name.Substring(4))
                _TC.Controls.Remove(_TC.SelectedTab)
            End If
            _DftTab = False
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _TC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _TC.SelectedIndexChanged
        Try
            ' Keeps the table list in step with the tab: choosing a tab selects its table, whose
            ' handler then repoints the grid and reloads the buttons, column list and history.
            If _TC.SelectedTab Is Nothing Then Exit Sub
            _LB_Tbl.SelectedItem = _TC.SelectedTab.Text
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _TB_Usr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _TB_Usr.TextChanged
        Try
            ' Trimmed values go into the connection strings, so surrounding spaces are never sent.
            _CurUsr = Trim(_TB_Usr.Text)
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _TB_Pass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _TB_Pass.TextChanged
        Try
            _CurPass = Trim(_TB_Pass.Text)
            _Pass = _TB_Pass.Text
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads up to five lines of settings in the order _ConOut writes them: server, "Win" in any
    ''' case or another word for SQL Server authentication, user, password, database; further lines
    ''' are ignored.
    ''' </summary>
    Private Sub _ConRead()

        Try

            Dim Cnt As Integer

            Dim _StrLn As String

            Dim _FileNm As String

            _FileNm = ""

            ' OzSQLCon.txt is read when present, although _ConOut writes OzSQL_Con.txt.
            If File.Exists(Application.StartupPath & "\OzSQLCon.txt") Then
                _FileNm = Application.StartupPath & "\OzSQLCon.txt"
            ElseIf File.Exists(Application.StartupPath & "\OzSQL_Con.txt") Then
                _FileNm = Application.StartupPath & "\OzSQL_Con.txt"
            End If

            If _FileNm <> "" Then
                ' ファイルから一行読み込む
                Using _SR As New StreamReader(_FileNm, System.Text.Encoding.GetEncoding(932))
                    Do While _SR.Peek() >= 0 ' 全ての行が読み込まれるまで繰り返す
                        ' Each line is trimmed, so leading or trailing spaces of a saved value are
                        ' lost when it is read back.
                        _StrLn = Trim(_SR.ReadLine())
                        Cnt += 1
                        Select Case Cnt
                            Case 1
                                _LastSvr = _StrLn
                                ' Setting the text raises the combo's change handler, which sets
                                ' _CurSvr as well.
                                _CbBx_Svr.Text = _StrLn
                                _CurSvr = _StrLn
                            Case 2
                                If _StrLn.ToLower = "win" Then
                                    _RB_Win.Checked = True
                                Else
                                    _RB_SQL.Checked = True
                                End If
                            Case 3
                                _TB_Usr.Text = _StrLn
                                _CurUsr = _StrLn
                            Case 4
                                ' _ConOut writes _Pass, which follows the text box from here on.
                                _Pass = _StrLn
                                _TB_Pass.Text = _StrLn
                                _CurPass = _StrLn
                            Case 5
                                ' The database is only remembered here; _GetDB later puts it into
                                ' the combo, which then lists the tables.
                                _LastDB = _StrLn
                                _CurDB = _StrLn
                        End Select
                    Loop
                End Using
            End If

            ' Setting Checked from code raises no Click, so the boxes are enabled or disabled here
            ' to match the loaded mode.
            If _RB_SQL.Checked Then
                _TB_Usr.Enabled = True
                _TB_Pass.Enabled = True
            Else
                _TB_Usr.Enabled = False
                _TB_Pass.Enabled = False
            End If

            ' Databases are listed now only when the server and any needed credentials are known;
            ' this runs on the form's thread, before the worker starts.
            If _CurSvr <> "" _
            AndAlso (_RB_Win.Checked OrElse (_CurUsr <> "" AndAlso _CurPass <> "")) Then
                _GetDB()
            End If

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the settings file each time with the server text, the mode, the user, the
    ''' untrimmed password and the database text, the five lines _ConRead reads back.
    ''' </summary>
    Private Sub _ConOut()
        Try

            Using _SW As New StreamWriter(Application.StartupPath & "\OzSQL_Con.txt", False, System.Text.Encoding.GetEncoding(932))
                _SW.WriteLine(_CbBx_Svr.Text)
                If _RB_Win.Checked Then
                    _SW.WriteLine("Win")
                Else
                    _SW.WriteLine("SQL")
                End If
                _SW.WriteLine(_TB_Usr.Text)
                _SW.WriteLine(_Pass)
                _SW.WriteLine(_CbBx_DB.Text)
            End Using

        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; it changes controls only through Invoke, and its instance list
    ''' comes from SqlDataSourceEnumerator.
    ''' </summary>
    Private Sub _GetInst()

        Try
            'インスタンスの一覧を取得する

            'SQL Server Browserサービスを有効にする必要がある

            'SQL Serverのインスタンスを検索するクラスのインスタンス
            Dim _SQLInst As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance

            'SQL Serverのインスタンスを検索し、取得する
            Dim _DT As System.Data.DataTable = _SQLInst.GetDataSources()

            ' RowやColumn、各セルに対して操作を行う「Enumerator（列挙子）」を取得
            For Each _DR As DataRow In _DT.Rows

                'SQL Serverのインスタンスに関する情報を取り出す
                Dim _svrInstNm As String = ""
                Dim _InstNm As String = ""

                ' Picks ServerName and InstanceName out of each row of the data-source table by
                ' column name.
                For Each _DC As DataColumn In _DT.Columns
                    If _DC.ColumnName = "ServerName" Then
                        _svrInstNm = _DR(_DC).ToString()
                    End If

                    If _DC.ColumnName = "InstanceName" Then
                        _InstNm = _DR(_DC).ToString()
                    End If
                Next


                ' A default instance has an empty instance name and is listed as the bare server;
                ' a named one is listed as server\instance, the form a Data Source takes.
                If _InstNm = "" Then
                    Invoke(New _StrDelegate(AddressOf _CbBx_Svr_Add), New Object() {_svrInstNm})
                Else
                    Invoke(New _StrDelegate(AddressOf _CbBx_Svr_Add), New Object() {_svrInstNm & "\" & _InstNm})

                End If

            Next


            '一覧取り出し
            If _CbBx_Svr.Items.Count > 0 Then
                ' The first found server is selected, then the saved server if there is one, so a
                ' remembered server wins over list order even when it was not found.
                Invoke(New _StrDelegate(AddressOf _CbBx_Svr_Chg), New Object() {_CbBx_Svr.Items(0).ToString})
                If _LastSvr <> "" Then Invoke(New _StrDelegate(AddressOf _CbBx_Svr_Chg), New Object() {_LastSvr})
            End If

            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {""})
            Invoke(New _Delegate(AddressOf _Sts_Ref))

            ' With SQL Server authentication and a missing user or password the worker stops here,
            ' leaving the connect button to fetch databases.
            If Not _RB_Win.Checked AndAlso (_CurUsr = "" OrElse _CurPass = "") Then Exit Sub


            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {"データベースを取得します"})
            Invoke(New _Delegate(AddressOf _Sts_Ref))
            _GetDB()

        Catch ex As Exception
            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {"サーバー一覧が取得出来ませんでした"})
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the databases on _CurSvr from sysdatabases, leaving out master, tempdb, model and
    ''' msdb; it runs on either thread, so each control change goes through Invoke, which on the
    ''' form's thread runs the helper directly.
    ''' </summary>
    Private Sub _GetDB()
        Try

            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {"データベース一覧を取得します"})

            Dim _ConStr As String = ""

            If _RB_Win.Checked Then
                _ConStr = "Data Source=" & _CurSvr & _
                     ";Integrated Security=SSPI"
            Else
                _ConStr = (New SqlConnectionStringBuilder With {.DataSource = _CurSvr, .UserID = _CurUsr, .Password = _CurPass}).ConnectionString

            End If

            ' The database list is emptied before the connection opens, so a failed connection
            ' leaves it empty.
            Invoke(New _Delegate(AddressOf _CbBx_DB_Clr))
            Using _CN As New SqlConnection(_ConStr)
                Using _CMD As New SqlCommand()
                    _CN.Open()
                    _CMD.Connection = _CN
                    _CmdStr1 = "Select Name From sysdatabases Where Name <> 'master' And Name <> 'tempdb' And Name <> 'model' And Name <> 'msdb' Order By Name"
                    _CMD.CommandText = _CmdStr1
                    Using _DR1 As SqlDataReader = _CMD.ExecuteReader()
                        Do While _DR1.Read
                            With _DR1
                                ' Each name is added on the form's thread as it is read, and the
                                ' first one also becomes _CurDB when none is remembered.
                                Invoke(New _StrDelegate(AddressOf _CbBx_DB_Add), _
                                New Object() {.Item("Name")})
                            End With
                        Loop
                    End Using
                End Using
            End Using

            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {""})
            Invoke(New _Delegate(AddressOf _Sts_Ref))


            ' Setting the combo text raises its change handler, which saves the settings and fills
            ' the table list on the form's thread, because this helper is invoked.
            If _CurDB <> "" Then
                Invoke(New _StrDelegate(AddressOf _CbBx_DB_Chg), New Object() {_CurDB})
            End If

        Catch ex As Exception
            Invoke(New _StrDelegate(AddressOf _StsMsg_Chg), New Object() {"データベース一覧が取得出来ませんでした"})
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub _GetTbl()
        Try
            _StsMsg.Text = "テーブル一覧を取得します"
            _Sts.Refresh()

            _LB_Tbl.Items.Clear()

            Dim _ConStr As String = ""

            If _RB_Win.Checked Then
                _ConStr = "Data Source=" & _CurSvr & _
                     ";Integrated Security=SSPI;Database=" & _CurDB
            Else
                _ConStr = (New SqlConnectionStringBuilder With {.DataSource = _CurSvr, .UserID = _CurUsr, .Password = _CurPass, .InitialCatalog = _CurDB}).ConnectionString
            End If

            Using _CN As New SqlConnection(_ConStr)
                Using _CMD As New SqlCommand()
                    _CN.Open()
                    _CMD.Connection = _CN
                    ' XType u picks user tables and v views, names beginning with sys are left
                    ' out, and the list box gets the names in name order.
                    _CmdStr2 = "Select Name From SysObjects Where Name Not Like 'sys%' And( XType='u' Or XType='v') Order By Name"
                    _CMD.CommandText = _CmdStr2
                    Using _DR1 As SqlDataReader = _CMD.ExecuteReader()

                        Do While _DR1.Read
                            With _DR1
                                _LB_Tbl.Items.Add(.Item("Name"))
                            End With
                        Loop
                    End Using
                End Using
            End Using
            _StsMsg.Text = ""
        Catch ex As Exception
            _StsMsg.Text = "テーブル一覧が取得出来ませんでした"
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' These helpers are called through Invoke by _GetInst and _GetDB, so each touches its control
    ''' on the form's thread, and each swallows its own errors.
    ''' </summary>
    Sub _CbBx_Svr_Add(ByVal _Str As String)
        Try
            _CbBx_Svr.Items.Add(_Str)
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Sub _CbBx_Svr_Chg(ByVal _Str As String)
        Try
            ' Mono's ComboBox keeps its selected item when the text is set to one not listed, and
            ' then ignores a choice of that item: the selection follows the text first.
            If _Str <> "" Then _CbBx_Svr.SelectedIndex = _CbBx_Svr.FindStringExact(_Str)
            If _Str <> "" Then _CbBx_Svr.Text = _Str
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Sub _CbBx_DB_Clr()
        Try
            _CbBx_DB.Items.Clear()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Sub _CbBx_DB_Add(ByVal _Str As String)
        Try
            ' With no database remembered, the first listed name becomes _CurDB: names a, b, c
            ' with _CurDB empty leave _CurDB = a, which _GetDB then selects.
            If _CurDB = "" Then _CurDB = _Str
            _CbBx_DB.Items.Add(_Str)
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Sub _CbBx_DB_Chg(ByVal _Str As String)
        Try
            ' An empty name leaves the combo as it is, so no table list load is set off.
            If _Str <> "" Then _CbBx_DB.Text = _Str
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Sub _StsMsg_Chg(ByVal _Str As String)
        Try
            _StsMsg.Text = _Str
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

    Sub _Sts_Ref()
        Try
            ' Refresh repaints the status strip at once, so a message shows even while the form's
            ' thread stays busy with the work that follows.
            _Sts.Refresh()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

End Class
