''' <summary>
''' Side menu form that shows one docked child form at a time through the shared ChildR variable,
''' with its image buttons behaving as a single selection. On load, DesignForm sets captions, images
''' and positions from the MODE_Index_D and MODE_Index_C flags, and VersionStr decides whether
''' cmdSTB appears. Each menu click runs AllSWoff, lights its own button, hides whatever ChildR
''' holds, points ChildR at one fixed form and shows it docked to fill. The save, end, back-to-start
''' and photo-mode commands stop early when IsXMLfolderOpen returns True. Saving uses SaveDataAll,
''' followed in copy mode by CopyFromTemporaryFolder for the save and photo-mode commands.
''' </summary>
Public Class FrmTreeView

    ''' <summary>
    ''' Runs once per load: settles the window state, fixes the border, blanks the title, clears
    ''' MODE_NEW and then lays out the buttons.
    ''' </summary>
    Private Sub FrmTreeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ウィンドウを最大化
        If (WindowState <> FormWindowState.Maximized) Then
            ' Both branches leave the form Normal; a form that is not maximized passes through
            ' Maximized first.
            WindowState = FormWindowState.Maximized
            WindowState = FormWindowState.Normal
        Else
            WindowState = FormWindowState.Normal
        End If

        FormBorderStyle = FormBorderStyle.Fixed3D 'ウィンドウの形状を指定
        Text = "" 'タイトル

        MODE_NEW = False

        'ウィンドウの構成を決定
        DesignForm()
    End Sub

    ''' <summary>
    ''' The D layout keeps the designer positions except cmdOTHRS, while the C layout renames
    ''' labels, hides cmdReport_Ori and restacks the controls below cmdDrawingXML.
    ''' </summary>
    Private Sub DesignForm()

        If MODE_Index_D Then
            cmdIndexXML.Text = ""
            cmdIndexXML.Image = My.Resources.業務管理XML_ON

            cmdReport.Text = ""
            cmdReport.Image = My.Resources.報告書_OFF
            cmdReport_Ori.Text = ""
            cmdReport_Ori.Image = My.Resources.報告書元データ_OFF

            cmdDrawingXML.Text = ""
            cmdDrawingXML.Image = My.Resources.図面管理_OFF

            cmdPhotoXML.Text = ""
            cmdPhotoXML.Image = My.Resources.写真管理_OFF

            cmdBED.Text = ""
            cmdBED.Image = My.Resources.地質_ボーリング交換用データ_OFF

            cmdBRG.Text = ""
            cmdBRG.Image = My.Resources.地質_柱状図ファイル_OFF

            ' cmdSTB is shown only when VersionStr equals this exact string; any other value hides
            ' it and moves cmdOTHRS into its slot at (7, 437).
            If VersionStr = "K2020-04" Then
                cmdSTB.Text = ""
                cmdSTB.Image = My.Resources.地質_土質試験結果_OFF
            Else
                cmdSTB.Visible = False

                'その他のボタンを土質試験結果の高さに
                cmdOTHRS.Location = New Point(7, 437)
            End If

            cmdOTHRS.Text = ""
            cmdOTHRS.Image = My.Resources.地質_その他_OFF

            cmdReport_Ori.Visible = True

        ElseIf MODE_Index_C _
        Then

            Label1.Text = "工事管理"
            cmdIndexXML.Text = "工事管理" & vbCrLf & "XML"
            Label3.Text = "完成図面"

            '上に移動
            Label3.Location = New Point(3, 101)
            ' Each label sits 21 below the control above it and each button 40 below the one
            ' before. From Y=123: Label4 163, cmdPhotoXML 184, cmdPhotoMODE 224, Label5 264,
            ' cmdBED 285, cmdBRG 325, then cmdSTB 365 and cmdOTHRS 405, or cmdOTHRS 365 when
            ' cmdSTB is hidden.
            cmdDrawingXML.Location = New Point(7, 123)

            '地点ナシを隠す-------
            Label4.Location = New Point(Label4.Location.X, cmdDrawingXML.Location.Y + 40)
            cmdPhotoXML.Location = New Point(cmdPhotoXML.Location.X, Label4.Location.Y + 21)

            cmdPhotoMODE.Location = New Point(cmdPhotoMODE.Location.X, cmdPhotoXML.Location.Y + 40)

            '----------------------

            '地点ナシの分上げる
            Label5.Location = New Point(Label5.Location.X, cmdPhotoMODE.Location.Y + 40)
            cmdBED.Location = New Point(cmdBED.Location.X, Label5.Location.Y + 21)

            cmdBRG.Location = New Point(cmdBRG.Location.X, cmdBED.Location.Y + 40)
            If VersionStr = "K2020-04" Then
                cmdSTB.Location = New Point(cmdSTB.Location.X, cmdBRG.Location.Y + 40)
                cmdOTHRS.Location = New Point(cmdOTHRS.Location.X, cmdSTB.Location.Y + 40)
            Else
                cmdSTB.Visible = False

                'その他のボタンを土質試験結果の高さに
                cmdOTHRS.Location = New Point(cmdOTHRS.Location.X, cmdBRG.Location.Y + 40)
            End If

            Label2.Text = "その他"

            ' Label2 is placed from cmdOTHRS, so it and cmdReport move up by 40 when cmdSTB is
            ' hidden (445/466 becomes 405/426).
            Label2.Location = New Point(Label2.Location.X, cmdOTHRS.Location.Y + 40)
            cmdReport.Location = New Point(cmdReport.Location.X, Label2.Location.Y + 21)

            cmdReport.Text = "その他" & vbCrLf & "ファイル"

            cmdReport_Ori.Visible = False

            ' cmdIndexXML starts with its ON image and every other button starts OFF, matching the
            ' image state that AllSWoff plus one click produces.
            cmdIndexXML.Text = ""
            cmdIndexXML.Image = My.Resources.工事管理XML_ON

            cmdDrawingXML.Text = ""
            cmdDrawingXML.Image = My.Resources.図面管理_OFF

            cmdPhotoXML.Text = ""
            cmdPhotoXML.Image = My.Resources.写真管理_OFF

            cmdBED.Text = ""
            cmdBED.Image = My.Resources.地質_ボーリング交換用データ_OFF

            cmdBRG.Text = ""
            cmdBRG.Image = My.Resources.地質_柱状図ファイル_OFF

            If VersionStr = "K2020-04" Then
                cmdSTB.Text = ""
                cmdSTB.Image = My.Resources.地質_土質試験結果_OFF
            End If

            cmdOTHRS.Text = ""
            cmdOTHRS.Image = My.Resources.地質_その他_OFF

            cmdReport.Text = ""
            cmdReport.Image = My.Resources.その他ファイル_OFF

        End If

    End Sub

    ''' <summary>
    ''' Resets button images only and leaves ChildR alone. The two flags are tested separately, so
    ''' if both were True both sets would run.
    ''' </summary>
    Private Sub AllSWoff()
        '全てのスイッチをオフにする
        If MODE_Index_D Then
            cmdIndexXML.Image = My.Resources.業務管理XML_OFF

            cmdReport.Image = My.Resources.報告書_OFF
            cmdReport_Ori.Image = My.Resources.報告書元データ_OFF

            cmdDrawingXML.Image = My.Resources.図面管理_OFF

            cmdPhotoXML.Image = My.Resources.写真管理_OFF

            cmdBED.Image = My.Resources.地質_ボーリング交換用データ_OFF

            cmdBRG.Image = My.Resources.地質_柱状図ファイル_OFF

            ' cmdSTB is reset only in the version where DesignForm shows it.
            If VersionStr = "K2020-04" Then
                cmdSTB.Image = My.Resources.地質_土質試験結果_OFF
            End If
            cmdOTHRS.Image = My.Resources.地質_その他_OFF

        End If

        If MODE_Index_C Then
            cmdIndexXML.Image = My.Resources.工事管理XML_OFF

            cmdDrawingXML.Image = My.Resources.図面管理_OFF

            cmdPhotoXML.Image = My.Resources.写真管理_OFF

            cmdBED.Image = My.Resources.地質_ボーリング交換用データ_OFF

            cmdBRG.Image = My.Resources.地質_柱状図ファイル_OFF

            If VersionStr = "K2020-04" Then
                cmdSTB.Image = My.Resources.地質_土質試験結果_OFF
            End If
            cmdOTHRS.Image = My.Resources.地質_その他_OFF

            ' In C mode cmdReport carries the その他ファイル images, and cmdReport_Ori is left alone
            ' because DesignForm hides it.
            cmdReport.Image = My.Resources.その他ファイル_OFF

        End If


    End Sub

    ''' <summary>
    ''' Every menu handler follows this order: reset images, light the clicked button, then swap the
    ''' child form.
    ''' </summary>
    Private Sub cmdPhoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPhotoXML.Click
        AllSWoff()              'すべてのスイッチをオフにする
        cmdPhotoXML.Image = My.Resources.写真管理_ON

        ' The old form must be hidden before ChildR is reassigned, because afterwards it can no
        ' longer be reached through ChildR and would stay visible under the new one.
        ChildR.Visible = False
        ChildR = ChildR_D07
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ' Fill docking makes the child take the whole client area it is shown in.
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdIndexXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndexXML.Click
        AllSWoff()              'すべてのスイッチをオフにする

        ' The ON image depends on the mode, because DesignForm gives this button a different image
        ' in each layout.
        If MODE_Index_D Then
            cmdIndexXML.Image = My.Resources.業務管理XML_ON
        End If
        If MODE_Index_C Then
            cmdIndexXML.Image = My.Resources.工事管理XML_ON
        End If

        ChildR.Visible = False
        ChildR = ChildR_D01
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        AllSWoff()              'すべてのスイッチをオフにする
        If MODE_Index_D Then
            cmdReport.Image = My.Resources.報告書_ON
        End If
        If MODE_Index_C Then
            cmdReport.Image = My.Resources.その他ファイル_ON
        End If

        ChildR.Visible = False
        ' If neither flag is set, ChildR is not reassigned, so the form just hidden is shown
        ' again.
        If MODE_Index_D Then
            ChildR = ChildR_D02
        End If
        If MODE_Index_C Then
            ChildR = ChildR_D12
        End If

        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdReport_Ori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport_Ori.Click
        AllSWoff()              'すべてのスイッチをオフにする
        ' Only the D image is set; in C mode DesignForm hides this button.
        If MODE_Index_D Then
            cmdReport_Ori.Image = My.Resources.報告書元データ_ON
        End If
        ChildR.Visible = False
        ChildR = ChildR_D03
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdDrawingXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawingXML.Click
        AllSWoff()              'すべてのスイッチをオフにする
        cmdDrawingXML.Image = My.Resources.図面管理_ON

        ChildR.Visible = False
        ChildR = ChildR_D05
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Returns early without asking anything whenever IsXMLfolderOpen returns True.
        If IsXMLfolderOpen() Then
            Exit Sub
        End If

        If MessageBox.Show("データを保存しますか？",
            "データの保存",
            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation
        ) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub 'キャンセル
        End If

        SaveDataAll()

        ' Outside copy mode the save finishes with no message. In copy mode the success message
        ' appears only when CopyFromTemporaryFolder returns True.
        If IS_MODE_COPY Then
            If CopyFromTemporaryFolder() = True Then
                MessageBox.Show("データを保存しました",
                    "データの保存",
                    MessageBoxButtons.OK, MessageBoxIcon.Information
                )
            End If
        End If
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        If IsXMLfolderOpen() Then
            Exit Sub
        End If

        ' Nothing is saved here; SystemEnd is called directly after the guard.
        SystemEnd()
    End Sub

    Private Sub cmdBED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBED.Click
        AllSWoff()              'すべてのスイッチをオフにする
        cmdBED.Image = My.Resources.地質_ボーリング交換用データ_ON

        ChildR.Visible = False
        ChildR = ChildR_D09
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdBRG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBRG.Click
        AllSWoff()              'すべてのスイッチをオフにする
        cmdBRG.Image = My.Resources.地質_柱状図ファイル_ON

        ChildR.Visible = False
        ChildR = ChildR_D10
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    ''' <summary>
    ''' Reachable only in the version where DesignForm leaves cmdSTB visible.
    ''' </summary>
    Private Sub cmdSTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSTB.Click
        AllSWoff()              'すべてのスイッチをオフにする
        cmdSTB.Image = My.Resources.地質_土質試験結果_ON

        ChildR.Visible = False
        ChildR = ChildR_D13
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdOTHRS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOTHRS.Click
        AllSWoff()              'すべてのスイッチをオフにする
        cmdOTHRS.Image = My.Resources.地質_その他_ON


        ChildR.Visible = False
        ChildR = ChildR_D11
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()
    End Sub

    Private Sub cmdVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion.Click

        ' A new AboutBox1 is built for each click and shown modally.
        Dim frm As AboutBox1 = New AboutBox1()
        frm.ShowDialog()
    End Sub

    Private Sub cmdDataOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataOutput.Click
        ' Uses the default instance of FrmOutputSelect, shown modally.
        FrmOutputSelect.ShowDialog()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        If IsXMLfolderOpen() Then
            Exit Sub
        End If

        '初期画面に移動する前に保存を聞く
        Dim msgdlg As DialogResult
        ' Anything but Yes leaves the form open with nothing saved.
        msgdlg = MessageBox.Show("初期画面に戻っていいですか？(データは保存されます)",
                                "初期画面に戻る",
                                 MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Exclamation)

        If msgdlg = Windows.Forms.DialogResult.Yes Then

            'データを保存
            SaveDataAll()

            'コピーモード終了処理
            MODE_Copy_End()

            ' Sets back to True the flag that cmdPhotoMODE_Click sets to False.
            IS_MODE_PHOTO_VIEW = True

            ' This form and the current child close before the start form is shown, and IsCloseMDI
            ' is already True when MDIParentForm.Close runs.
            Me.Close()
            ChildR.Close()

            IsCloseMDI = True

            'ラジオボタンを選択済みに---->
            If IS_MODE_COPY Then
                FrmStart.RadioButton1.Checked = True
            Else
                FrmStart.RadioButton2.Checked = True
            End If

            FrmStart.Show()

            MDIParentForm.Close()

        End If

    End Sub

    Private Sub cmdTrash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrash.Click
        ' When the trash folder does not exist, the click does nothing.
        If System.IO.Directory.Exists(GetAppTrashFolderPath()) Then
            ' Quoted, or Mono's argument parsing drops the backslash before ゴミ箱.
            Call System.Diagnostics.Process.Start("EXPLORER.EXE", "/e,""" & GetAppTrashFolderPath() & """")
        End If

    End Sub

    Private Sub cmdPhotoMODE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPhotoMODE.Click

        If IsXMLfolderOpen() Then
            Exit Sub
        End If

        If MessageBox.Show("並べ替え操作を実行できるようにするため、動作モードを切り替えます。切り替えに当たって保存操作を実行します。よろしいですか？",
            "並べ替え有効化",
            MessageBoxButtons.OKCancel, MessageBoxIcon.Question
        ) <> Windows.Forms.DialogResult.OK Then
            Exit Sub 'キャンセル
        End If

        ' The save that the question announces, as 保存 does it. In copy mode the write-back
        ' runs while IS_MODE_PHOTO_VIEW is still True, so it keeps the delivery folder's photos
        ' and adds those of the working copy.
        SaveDataAll()
        ' If the write-back fails, the method stops before any mode change: the flag stays True,
        ' no photo folders are copied and the button stays enabled.
        If IS_MODE_COPY AndAlso Not CopyFromTemporaryFolder() Then
            Exit Sub
        End If

        ' Cleared before the photo folders are copied into the temporary area.
        IS_MODE_PHOTO_VIEW = False
        '実ファイルをテンポラリにコピー
        If System.IO.Directory.Exists(GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC)) Then
            If Not System.IO.Directory.Exists(GetTempFolderPath(M_Path.SubFolder.PHOTO_PIC)) Then
                System.IO.Directory.CreateDirectory(GetTempFolderPath(M_Path.SubFolder.PHOTO_PIC))
            End If
            ' OnlyErrorDialogs shows a dialog only on errors, and DoNothing means a cancel in that
            ' dialog ends the copy without throwing.
            My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(M_Path.SubFolder.PHOTO_PIC), GetTempFolderPath(M_Path.SubFolder.PHOTO_PIC), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
        End If

        If System.IO.Directory.Exists(GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA)) Then
            If Not System.IO.Directory.Exists(GetTempFolderPath(M_Path.SubFolder.PHOTO_DRA)) Then
                System.IO.Directory.CreateDirectory(GetTempFolderPath(M_Path.SubFolder.PHOTO_DRA))
            End If
            My.Computer.FileSystem.CopyDirectory(GetRealFolderPath(M_Path.SubFolder.PHOTO_DRA), GetTempFolderPath(M_Path.SubFolder.PHOTO_DRA), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
        End If

        ' Nothing in this form enables the button again, so the switch runs once per form
        ' instance.
        cmdPhotoMODE.Enabled = False

        '画面をPhotoCSVに変更
        ChildR.Visible = False
        ' Shows the same form as cmdPhoto_Click, but AllSWoff is not called, so the button images
        ' stay as they were.
        ChildR = ChildR_D07
        ChildR.ShowIcon = False     '最大化ボタン
        ChildR.ControlBox = False   'コントロールボタン
        ChildR.Dock = DockStyle.Fill
        ChildR.Show()

    End Sub

End Class
