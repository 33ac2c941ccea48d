' Shows every user profile in a grid with a leading checkbox column and deletes the ticked users,
' first through delMResultbyUserNo and then delUserProfile. Tick state is kept in myCheck keyed by
' UserNO, not only in the cells, so it survives sorting and drives the delete loop. ShowUserID
' reloads the list and resets all ticks. The delete handler calls it after deleting, then either
' refreshes the main form or, when no user is left, opens the initial add-user dialog and closes.
Imports System.Drawing.Drawing2D

Public Class DeleteUser

    Dim i As Integer
    ''' <summary>
    ''' Makes ShowUserID insert the checkbox column only on the first fill; Load clears it after
    ''' that call.
    ''' </summary>
    Dim FirstTime As Boolean = True
    ''' <summary>
    ''' Maps each user's UserNO to whether it is ticked; PB_Delete_Click reads this rather than the
    ''' grid.
    ''' </summary>
    Dim myCheck As New Dictionary(Of String, Boolean)

    Public Sub New()
        InitializeComponent()
        myCheck.Clear()
    End Sub

    Private Sub DeleteUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = MainForm.APP_Title
        Me.label1.Text = MainForm.Default.rm.GetString("Delete_MSG")
        Call ShowUserID()
        FirstTime = False
        setToolTip()
        adjustForm()
    End Sub

    ''' <summary>
    ''' Clips the form to a rounded outline of four corner arcs joined by straight edges. The
    ''' top-left arc is 14 by 14 and the others 20 by 20; for a 400 by 300 form they sit at (0,0),
    ''' (380,0), (380,280) and (0,280). The size is read once, at load.
    ''' </summary>
    Private Sub adjustForm()

        Dim gp As New System.Drawing.Drawing2D.GraphicsPath()
        Dim Arc_X As Single = 0, Arc_Y As Single = 0, Arc_Width, Arc_Height As Single, W As Single, H As Single
        W = Me.Size.Width : H = Me.Size.Height
        Arc_Width = 20
        Arc_Height = 20

        ' Each arc sweeps 90 degrees from 180, 270, 0 and 90, so the corners are added clockwise
        ' from top left and CloseAllFigures joins them.
        gp.AddArc(Arc_X, Arc_Y, Arc_Width - 6, Arc_Height - 6, 180, 90)
        gp.AddArc(W - Arc_Width, Arc_Y, Arc_Width, Arc_Height, 270, 90)
        gp.AddArc(W - Arc_Width, H - Arc_Height, Arc_Width, Arc_Height, 0, 90)
        gp.AddArc(Arc_X, H - Arc_Height, Arc_Width, Arc_Height, 90, 90)
        gp.CloseAllFigures()

        Dim region As New Region(gp)
        Me.Region = region
        gp.Dispose()
    End Sub

    Private Sub ShowUserID()

        ' Refreshes the shared profile table first, so the grid and the later row count check in
        ' PB_Delete_Click both see current data.
        PublicFunction.dt_ALL_UserProfile = PublicFunction.getUserProfile_ALL()

        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("UserID", GetType(String)))
        dt.Columns.Add(New DataColumn("UserName", GetType(String)))
        dt.Columns.Add(New DataColumn("UserNO", GetType(String)))


        ' Only the three needed fields are copied as strings into a fresh table; a null field
        ' becomes an empty string.
        For Each row As DataRow In PublicFunction.dt_ALL_UserProfile.Rows
            dt.Rows.Add(New String() {row("UserID").ToString, row("UserName").ToString, row("UserNO").ToString})
        Next

        gvUserID.DataSource = dt
        ' Columns are generated on every fill: Mono drops the generated ones when the data source changes.


        With gvUserID

            If FirstTime Then
                ' 加入checkbox行（第一行）
                Dim colChkEnabled As New DataGridViewCheckBoxColumn
                colChkEnabled.HeaderText = MainForm.Default.rm.GetString("Delete_Choice")
                colChkEnabled.Name = "Choose"
                colChkEnabled.MinimumWidth = 50
                colChkEnabled.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                colChkEnabled.CellTemplate = New DataGridViewCheckBoxCell()
                colChkEnabled.FlatStyle = FlatStyle.Standard
                colChkEnabled.Frozen = True
                colChkEnabled.DividerWidth = 1
                .Columns.Insert(0, colChkEnabled)
            End If
            .BorderStyle = BorderStyle.None
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 9.75)
            .DefaultCellStyle.Font = New Font("Arial", 9.75)
            ' Lookups by name rely on the data table's column names and on the Choose column added
            ' on the first fill.
            .Columns("Choose").Width = 50
            .Columns("UserID").Visible = True
            .Columns("UserID").HeaderText = MainForm.Default.rm.GetString("UserProfile_UserID")
            .Columns("UserName").Visible = True
            .Columns("UserName").HeaderText = MainForm.Default.rm.GetString("UserName")
            ' UserNO stays hidden but is still read from each row as the key into myCheck.
            .Columns("UserNO").Visible = False


            ' Index 0 is the checkbox column, so it is the only one the user can edit.
            For Each col As DataGridViewColumn In .Columns
                If col.Index <> 0 Then
                    col.ReadOnly = True
                End If
            Next

            ' Every listed user is reset to unticked in both the cell and myCheck, so a reload
            ' starts with nothing selected.
            For Each row As DataGridViewRow In .Rows
                Try
                    Dim checkCell As DataGridViewCheckBoxCell = DirectCast(row.Cells(0), DataGridViewCheckBoxCell)
                    Dim userno = row.Cells("UserNO").Value.ToString
                    ' 初始化狀態為False，因為這是呼叫Clear，一開始一定是False。

                    If myCheck.ContainsKey(userno) = False Then
                        myCheck.Add(userno, False)
                    Else
                        myCheck(userno) = False
                    End If
                    checkCell.Value = False

                Catch ex As Exception
                    ' A failing row is reported and the loop goes on with the next one.
                    MessageBox.Show(ex.Message)
                End Try
            Next

            .Invalidate()

        End With

    End Sub

    Private Function IsNoUser() As Boolean

        Try
            ' Asks the data layer for the count rather than using the cached table.
            If PublicFunction.getUserCount <= 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MsgBox("Error Message:" & ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            ' An error counts as users still existing, so no add-user dialog opens.
            Return False
        End Try
    End Function


    Private Function DB_DeleteUser(ByVal UserNo As String) As Boolean
        Try
            PublicFunction.delMResultbyUserNo(UserNo)
            PublicFunction.delUserProfile(UserNo)
            Return True
        Catch ex As Exception
            MsgBox("Error Message:" & ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            Return False
        End Try
    End Function

    Private Sub PB_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Refreshes the main form's user list before closing, since deletions may already have
        ' been made in this form.
        MainForm.Default.REflashCombo()
        Me.Close()
    End Sub

    Private Sub PB_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click

        Dim frm As AddNewUser
        ' Loops over myCheck, so a user ticked before a sort is still deleted; the result of
        ' DB_DeleteUser is not checked.
        For Each kvp As KeyValuePair(Of String, Boolean) In myCheck
            If kvp.Value Then
                DB_DeleteUser(kvp.Key)
            End If
        Next
        ShowUserID()

        ' Users remain: the main form returns to panel 0 and reloads its list, and this form stays
        ' open.
        If PublicFunction.dt_ALL_UserProfile.Rows.Count > 0 Then
            MainForm.Default.P_Panel = 0
            MainForm.Default.REflashCombo()
        Else
            ' With none left, the initial add-user dialog runs modally and this form closes after
            ' it returns; if the count check says otherwise, the form stays open.
            If IsNoUser() Then
                frm = New AddNewUser(AddNewUser.FType.InitialApp)
                frm.ShowDialog()
                Me.Close()
            End If
        End If

    End Sub

    Private Sub setToolTip()
        btn_Cancel.Text = MainForm.Default.rm.GetString("Button_Cancel")
        btn_Delete.Text = MainForm.Default.rm.GetString("Button_Delete")
    End Sub

    Private Sub gvUserID_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvUserID.CellContentClick
        ' Reacts only to clicks in the checkbox column and ignores the header row, whose index is
        ' -1.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            gvUserID.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Dim cellBox As DataGridViewCheckBoxCell = DirectCast(gvUserID.Rows(e.RowIndex).Cells(0), DataGridViewCheckBoxCell)
            ' The new state is the inverse of the cell's edited value; it is written back to the
            ' cell and stored under the row's UserNO.
            Dim isChecked As Boolean = Not DirectCast(cellBox.EditedFormattedValue, Boolean)
            gvUserID.Rows(e.RowIndex).Cells(0).Value = isChecked
            Dim UserNo = gvUserID.Rows(e.RowIndex).Cells("UserNo").Value.ToString
            gvUserID.Invalidate()

            ' Dictionary assignment adds the key when it is missing.
            If isChecked Then
                myCheck(UserNo) = True
            Else
                myCheck(UserNo) = False
            End If

        End If
    End Sub

    Private Sub gvUserID_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvUserID.CurrentCellDirtyStateChanged
        ' Commits a tick at once instead of when the cell loses focus.
        If gvUserID.IsCurrentCellDirty Then
            gvUserID.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Puts each row's tick back from myCheck after sorting, so a tick follows its user rather than
    ''' its row position.
    ''' </summary>
    Private Sub gvUserID_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvUserID.Sorted
        For Each row As DataGridViewRow In gvUserID.Rows
            Try
                Dim cellBox As DataGridViewCheckBoxCell = DirectCast(row.Cells(0), DataGridViewCheckBoxCell)
                Dim userno = row.Cells("UserNO").Value.ToString

                ' A UserNO missing from myCheck throws, and the empty Catch leaves that cell
                ' unchanged.
                cellBox.Value = myCheck(userno)
            Catch

            End Try

        Next

        gvUserID.Invalidate()
    End Sub

    ''' <summary>
    ''' A pressed button shows the selected image; enter, leave and release restore the normal one.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_Cancel.MouseDown, btn_Delete.MouseDown
        DirectCast(sender, Button).BackgroundImage = My.Resources.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.MouseEnter, btn_Delete.MouseEnter
        DirectCast(sender, Button).BackgroundImage = My.Resources.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.MouseLeave, btn_Delete.MouseLeave
        DirectCast(sender, Button).BackgroundImage = My.Resources.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_Cancel.MouseUp, btn_Delete.MouseUp
        DirectCast(sender, Button).BackgroundImage = My.Resources.Resources.MSG_Button
    End Sub
End Class
