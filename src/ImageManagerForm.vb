''' <summary>
''' A form that manages the images stored for the current record. The name of each image is kept in
''' column 1 of DataSheet. The images themselves are PNG files numbered from 1 and named by
''' SheetHelpers.BuildImageFileName from the current id. On Load it picks a thumbnail size and lays
''' out the controls. Shown then fills the grid from DataLoader and runs aImg_SetImg, which
''' renumbers the files so they have no gaps and rebuilds ImgLst1 and LsvImg1. Selecting a list item
''' calls aImg_MagDsp, which shows the full image and its editable name. Add, delete and print all
''' work from the shared count n2ImgS and the 1-based selection n2IdxSel. Closing writes the name in
''' the text box back to the grid and saves the grid under the key "img".
''' </summary>
Public Class ImageManagerForm

    '=========================================================( Variable )
    Const z2FrmTtl              As String = "画像管理"              'ウィンドウタイトル
    ''' <summary>
    ''' 1-based number of the image shown in PicImg1, which is also its grid row; 0 means no image
    ''' is shown. Whatever is in TxtNme1 is written into this row before the selection changes and
    ''' again on close.
    ''' </summary>
    Dim n2IdxSel                As Integer = 0                      '選択しているノード番号
    ''' <summary>
    ''' Number of image files currently listed. The next file is always numbered n2ImgS + 1, so the
    ''' files on disk must run 1..n2ImgS with no gaps, which aImg_FilNmeSrt restores.
    ''' </summary>
    Dim n2ImgS                  As Integer = 0                      '画像数
    ''' <summary>
    ''' Width and height in pixels of each square thumbnail cell in ImgLst1. It is set once in Load.
    ''' </summary>
    Dim n2Siz                   As Integer = 0                      'サムネイルのサイズ

    '----------------------------------------------------------------------------------------------------( ImageManagerForm_FormClosing )
    Private Sub img1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------------------------------------------------------------<処理概要>
        '終了処理
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        '画像名を更新する
        If n2IdxSel <> 0 Then
            ' Edits in TxtNme1 otherwise reach the grid only when aImg_MagDsp switches images, so
            ' the last edit is stored here before the grid is saved.
            Call SheetHelper.aXta_SetTxt(DataSheet, 1, n2IdxSel, Me.TxtNme1.Text, 1)
        End If

        'クリップボードをXMLに変換し保存

        AppUtilities.DummyFlag = DataLoader.SaveData("img", SheetHelper.GetClipboardText(DataSheet, 1, 1, 1, SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS, 1), "")

    End Sub

    '----------------------------------------------------------------------------------------------------( ImageManagerForm_Load )
    Private Sub img1_Load(sender As Object, e As EventArgs) Handles Me.Load
        '-------------------------------------------------------------------------------------<処理概要>
        '初期処理
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Me.Hide()

        ' The form stays hidden through Load and is only shown at the end of Shown, after the data
        ' and thumbnails are loaded.
        Call AppUtilities.a_FrmHid(Me)

        ' The stored size setting maps to a thumbnail edge: setting 1 gives 100 px and setting 3
        ' gives 180 px. Any other value, including 2 or an unset 0, gives 140 px.
        Select Case DataLoader.LocalSettings.nCboImgSiz

            Case 1
                n2Siz = 100
            Case 3
                n2Siz = 180
            Case Else
                n2Siz = 140

        End Select

        ' aImg_zCst11Prp moves controls relative to where they currently stand, so the general
        ' layout must be applied first and the customer layout only once.
        Call aImg_Prp()

        ' For one specific customer value of AppData.q1Cst, the multi-file add button is shown and
        ' the controls beside it are shifted.
        Select Case AppData.q1Cst

            Case "有限会社田尻"

                Call aImg_zCst11Prp()

        End Select

    End Sub

    '----------------------------------------------------------------------------------------------------( ImageManagerForm_Shown )
    Private Sub img1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '-------------------------------------------------------------------------------------<処理概要>
        'キーオンドエリアの中央移動
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_SetCon()

        ' Selecting item 0 raises ItemSelectionChanged, which calls aImg_MagDsp(1) and so shows
        ' the first image with its name. With no images, Items(0) throws, the empty Catch absorbs
        ' it, and the form opens with nothing selected.
        Try

            With LsvImg1

                .Items(0).Selected = True
                .Focus()

            End With

        Catch ex As Exception

        End Try

        ' The form becomes visible only now, after the grid and thumbnails are filled.
        Me.Show()

        Call AppUtilities.a_FrmCtr(Me, False)

        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click
        '-------------------------------------------------------------------------------------<処理概要>
        '閉じる

        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Me.Close()

    End Sub

    Private Sub BtnAdd1_Click(sender As System.Object, e As System.EventArgs) Handles BtnAdd1.Click
        '-------------------------------------------------------------------------------------<処理概要>
        '追加

        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_ImgAdd()

    End Sub

    ''' <summary>
    ''' BtnAdd2 is made visible only by aImg_zCst11Prp, so this handler is reachable only for that
    ''' customer.
    ''' </summary>
    Private Sub BtnAdd2_Click(sender As System.Object, e As System.EventArgs) Handles BtnAdd2.Click
        '-------------------------------------------------------------------------------------<処理概要>
        '複数追加(midevio)
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_zCst11ImgAdd()

    End Sub

    Private Sub BtnDel1_Click(sender As System.Object, e As System.EventArgs) Handles BtnDel1.Click
        '-------------------------------------------------------------------------------------<処理概要>
        '削除
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_ImgDel()

    End Sub

    ''' <summary>
    ''' This is wired to HelpButton.Click, not to a control named BtnHlp1.
    ''' </summary>
    Private Sub BtnHlp1_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click
        '-------------------------------------------------------------------------------------<処理概要>
        'ヘルプ呼び出し
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call SheetHelpers.ShowHelpTopic(Me, "img1")

    End Sub

    Private Sub BtnPrn1_Click(sender As Object, e As EventArgs) Handles BtnPrn1.Click
        '-------------------------------------------------------------------------------------<処理概要>
        '印刷
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_Prn()

    End Sub

    Private Sub CboMod1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboMod1.SelectedIndexChanged
        '-------------------------------------------------------------------------------------<処理概要>
        '拡大画像表示方法の変更
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_PicMod()

    End Sub

    ''' <summary>
    ''' Raised by PrnDoc1.Print() in aImg_Prn. HasMorePages is never set, so exactly one page is
    ''' printed.
    ''' </summary>
    Private Sub PrnDoc1_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrnDoc1.PrintPage
        '-------------------------------------------------------------------------------------<処理概要>
        '印刷時に呼ばれる 実処理
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_PrnExe(e)

    End Sub

    Private Sub TxtNme1_GotFocus(sender As Object, e As EventArgs) Handles TxtNme1.GotFocus
        '-------------------------------------------------------------------------------------<処理概要>
        '情報用テキストボックスGotFocus
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call AppUtilities.a_TxtRev(TxtNme1)

    End Sub

    Private Sub TxtNme1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtNme1.KeyDown
        '-------------------------------------------------------------------------------------<処理概要>
        '情報用テキストボックスでカレント行エンター時最下行へ移動
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------
        Call AppUtilities.a_TxtF02(TxtNme1, e)

    End Sub

    ''' <summary>
    ''' ItemIndex is 0-based and the file numbers are 1-based. After renumbering, item k shows file
    ''' k + 1. The event also fires when an item is deselected; the old index is then passed, which
    ''' writes the name back to the same row and reloads the same picture.
    ''' </summary>
    Private Sub LsvImg1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles LsvImg1.ItemSelectionChanged
        '-------------------------------------------------------------------------------------<処理概要>
        'リストビュー行選択時
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Call aImg_MagDsp(e.ItemIndex + 1)

    End Sub

    ''' <summary>
    ''' Closes gaps in the file numbering after a deletion. Every slot up to the maximum is scanned,
    ''' and each present file is moved down to the next free number nCnt. For example, with files 1,
    ''' 3 and 4 present: file 1 stays, file 3 moves to 2, and file 4 moves to 3. The flag set
    ''' through zFilSkp by BuildImageFileName is used as "file present". The grid row was already
    ''' removed by aImg_ImgDel, so the names shift in step with the files.
    ''' </summary>
    Private Sub aImg_FilNmeSrt()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像ファイルのファイル名を上書き保存する。
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        'ファイルが存在しない場合
        '---------------------------------------------------------------------------------------------------------------------

        Dim zFilSkp         As Boolean = False
        Dim nCnt            As Integer = 0                              'カウント
        Dim i1I             As Integer = 0                              'ループ

        Dim zFilOld         As String = ""
        Dim zFilNew         As String = ""
        Dim zIdz            As String = ""                              '統一識別子

        '---------------------------------------------------------------------------------------------------------------------

        zIdz = SheetHelpers.GetCurrentId
        ' The upper bound is the capacity, nImgXS × nImgYS. For example, 4 × 3 gives 12 slots.
        For i1I = 1 To SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS

            zFilOld = SheetHelpers.BuildImageFileName(i1I, zIdz, ".png", zFilSkp)

            If zFilSkp = True Then

                nCnt += 1
                ' A file is moved only when its number differs from its new position. While no gap
                ' has been met, i1I equals nCnt and nothing is touched.
                If i1I <> nCnt Then

                    zFilNew = SheetHelpers.BuildImageFileName(nCnt, zIdz, ".png", zFilSkp)
                    AppUtilities.DummyFlag = AppUtilities.TryMoveFile(zFilOld, zFilNew, 0, "")

                End If

            End If

        Next i1I

    End Sub

    ''' <summary>
    ''' Adds one image chosen by the user. It is saved as the next numbered PNG, then its thumbnail
    ''' is appended to the list and selected.
    ''' </summary>
    Private Sub aImg_ImgAdd()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像の追加
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim n1H                 As Integer = 0
        Dim n1W                 As Integer = 0
        Dim nImgIdx             As Integer = 0
        Dim zFilOut             As String = ""
        Dim zIdz                As String = ""
        Dim zFilSrc             As String = ""

        '---------------------------------------------------------------------------------------------------------------------

        If n2ImgS >= SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS Then

            AppUtilities.q0Msg = "最大画像管理数（" & (SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS).ToString & "）に達しています。"
            AppUtilities.q0Ttl = "■ 最大画像管理数制限 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub

        End If

        ' Returns False when the dialog is cancelled, and nothing is changed. On success the
        ' chosen path comes back in zFilSrc.
        If AppUtilities.ShowOpenFileDialog(21, DataLoader.LocalSettings.qFolImg, "", zFilSrc, False, "") = False Then
            Exit Sub
        End If

        zIdz = SheetHelpers.GetCurrentId
        ' Appending at n2ImgS + 1 relies on the files being numbered 1..n2ImgS with no gaps.
        nImgIdx = n2ImgS + 1
        zFilOut = SheetHelpers.BuildImageFileName(nImgIdx, zIdz, ".png", False)

        Try

            ' The source is decoded by Bitmap and saved in PNG format under the numbered name, so
            ' the stored file is PNG whatever format the source had.
            Using zBtm1 As Bitmap = New Bitmap(zFilSrc)
                With zBtm1

                    .Save(zFilOut, System.Drawing.Imaging.ImageFormat.Png)
                    .Dispose()

                End With
            End Using

            n1W = n2Siz
            n1H = n2Siz

            Dim zImg As Image = Nothing
            Dim zTmb As Image = Nothing

            With ImgLst1
                ' ImageList scales each added image to ImageSize, which is why the thumbnail is
                ' made at exactly n2Siz × n2Siz.
                .ImageSize = New Size(n1W, n1H)
                ' ハンドルを先に作る（Mono の ImageList は、ハンドルがないと追加した画像を描画まで持つので、
                ' 追加後に Dispose すると描けない）
                AppUtilities.DummyFlag = (.Handle <> IntPtr.Zero)
            End With
            With LsvImg1

                .LargeImageList = ImgLst1

                ' The thumbnail is made from the saved PNG, not from the source file, so the list
                ' shows what was actually stored.
                zImg = Image.FromFile(zFilOut)
                zTmb = oImg_Thumbnail(zImg, n1W, n1H)
                ImgLst1.Images.Add(zTmb)
                ' The item's image index, nImgIdx − 1, is the position of the image just added.
                ' This holds only while ImgLst1 contains exactly one image per file, in file
                ' order.
                .Items.Add("", nImgIdx - 1)

                ' The count is advanced only after the thumbnail and item have been added.
                n2ImgS = nImgIdx

                zImg.Dispose()
                zTmb.Dispose()

                ' Selecting the new item raises ItemSelectionChanged. That stores the previous
                ' image's name and shows the new image enlarged.
                .Items(n2ImgS - 1).Selected = True
                .Focus()

            End With

        Catch ex As Exception

            ' Err.Number and Err.Description reflect the exception caught here.
            AppUtilities.q0Msg = "" & vbTab & "画像ファイルエラーです。" & vbCrLf & vbCrLf & "　＜ご不便をおかけして申し訳ございません＞" & vbCrLf & vbCrLf & _
                          "エラー内容(" & Err.Number & ")： " & Err.Description

            AppUtilities.q0Ttl = "■ 画像ファイルエラー ■"

            AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected image after confirmation. It removes the image's grid row and its file,
    ''' then calls aImg_SetImg to renumber the files and rebuild the list, and reselects an image
    ''' near the deleted one.
    ''' </summary>
    Private Sub aImg_ImgDel()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像の削除
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim zFilSkp     As Boolean = False
        Dim zImgOut     As String = ""
        Dim zIdz        As String = ""

        '---------------------------------------------------------------------------------------------------------------------

        If n2ImgS = 0 Then

            AppUtilities.q0Msg = "削除する画像がありません。"
            AppUtilities.q0Ttl = "■ 画像削除 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub

        End If

        AppUtilities.q0Msg = "選択されている " & n2IdxSel.ToString & "番目の画像を削除します。" & _
                      vbCrLf & vbCrLf & "（顧客ファイル保存に関係なく、直接画像を削除します）" & _
                      vbCrLf & vbCrLf & "よろしいですか？"

        AppUtilities.q0Ttl = "■ 画像削除 ■"

        ' Proceeds only when the dialog returns 1; any other answer leaves both the file and the
        ' grid untouched.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then
            Exit Sub
        End If

        With DataSheet

            .Redraw = False
            ' Removing the row moves every later name up by one, matching the file renumbering
            ' that aImg_SetImg performs.
            Call .RemoveRow(n2IdxSel - 1)
            .Redraw = True

        End With

        ' The next selection writes TxtNme1 into row n2IdxSel, so the text box must first hold the
        ' name that row will contain. For example, with 5 images, deleting image 5 shows row 4's
        ' name; deleting image 2 shows row 2, which now holds the former third name; deleting the
        ' only image clears the box.
        Select Case n2IdxSel

            Case n2ImgS

                Select Case n2ImgS

                    Case Is > 1

                        TxtNme1.Text = SheetHelper.qXta_Get(DataSheet, 1, n2IdxSel - 1, 1, False)

                    Case Else

                        TxtNme1.Text = ""

                End Select

            Case Else

                TxtNme1.Text = SheetHelper.qXta_Get(DataSheet, 1, n2IdxSel, 1, False)

        End Select

        zIdz = SheetHelpers.GetCurrentId
        ' The file is deleted only when it exists. Otherwise the list is not rebuilt, though the
        ' grid row is already gone.
        zImgOut = SheetHelpers.BuildImageFileName(n2IdxSel, zIdz, ".png", zFilSkp)

        If zFilSkp = True Then

            AppUtilities.DummyFlag = AppUtilities.b_FilDel(zImgOut, 0, "")

            With LsvImg1
                ' The list is hidden while aImg_SetImg clears and refills it.
                .Visible = False
                Call aImg_SetImg()

                ' Keeps the selection within range after a deletion. For example, deleting image 5
                ' of 5 leaves 4 images, so n2IdxSel becomes 4.
                If n2IdxSel > n2ImgS Then
                    n2IdxSel = n2ImgS
                End If
                Try

                    ' When no images remain, the index is −1 and the exception is absorbed,
                    ' leaving nothing selected.
                    .Items(n2IdxSel - 1).Selected = True

                Catch ex As Exception

                End Try
                .Visible = True

            End With

        End If

        ' Clears the enlarged picture when no images remain.
        If n2ImgS = 0 Then
            Me.PicImg1.ImageLocation = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows image number nIdx (1-based) with its name. It first stores the name of the image being
    ''' left. A missing file clears the display and resets n2IdxSel to 0, so nothing is written back
    ''' afterwards.
    ''' </summary>
    Private Sub aImg_MagDsp(nIdx As Integer)
        '-------------------------------------------------------------------------------------<処理概要>
        '画像の拡大表示
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim zFilSkp     As Boolean = False
        Dim zImgOut     As String = ""
        Dim zIdz        As String = ""

        '---------------------------------------------------------------------------------------------------------------------

        zIdz = SheetHelpers.GetCurrentId
        zImgOut = SheetHelpers.BuildImageFileName(nIdx, zIdz, ".png", zFilSkp)

        Select Case zFilSkp

            Case False

                n2IdxSel = 0
                NumberLabel.Text = ""
                TxtNme1.Text = ""
                PicImg1.ImageLocation = Nothing

            Case True

                ' The outgoing image's name is saved before n2IdxSel moves; skipping this would
                ' lose edits made in TxtNme1.
                If n2IdxSel <> 0 Then
                    Call SheetHelper.aXta_SetTxt(DataSheet, 1, n2IdxSel, TxtNme1.Text, 1)
                End If
                n2IdxSel = nIdx
                NumberLabel.Text = nIdx.ToString
                TxtNme1.Text = SheetHelper.qXta_Get(DataSheet, 1, nIdx, 1, False)
                ' PicImg1 loads the file from the path synchronously, because WaitOnLoad is set in
                ' aImg_Prp.
                PicImg1.ImageLocation = zImgOut

        End Select

    End Sub

    Private Sub aImg_PicMod()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像の表示方法
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        With PicImg1

            ' Combo positions 0 to 3 become cases 1 to 4. Case 4, and also −1 when nothing is
            ' selected, use Zoom.
            Select Case CboMod1.SelectedIndex + 1

                Case 1

                    .SizeMode = PictureBoxSizeMode.Normal

                Case 2

                    .SizeMode = PictureBoxSizeMode.CenterImage

                Case 3

                    .SizeMode = PictureBoxSizeMode.StretchImage

                Case Else

                    .SizeMode = PictureBoxSizeMode.Zoom

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Prints the image currently shown in PicImg1, after checking that there are images and asking
    ''' for confirmation.
    ''' </summary>
    Private Sub aImg_Prn()
        '-------------------------------------------------------------------------------------<処理概要>
        '印刷
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        If n2ImgS = 0 Then

            AppUtilities.q0Msg = "印刷する画像がありません。"
            AppUtilities.q0Ttl = "■ 画像印刷 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub

        End If

        AppUtilities.q0Msg = "表示している画像を、用紙サイズ以内で印刷します。" & vbCrLf & vbCrLf & "よろしいですか？"

        AppUtilities.q0Ttl = "■ 画像印刷 ■"

        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then
            Exit Sub
        End If

        ' Print raises PrintPage once, and the drawing happens in aImg_PrnExe.
        PrnDoc1.Print()

    End Sub

    ''' <summary>
    ''' Draws the displayed image at the page origin. It is scaled down by one factor so that both
    ''' dimensions fit the printable area, and it is never enlarged. For example, a 2000 × 1000
    ''' image on an 800 × 1100 area gets a width factor of 0.4 and a height factor of 1.0; the
    ''' smaller, 0.4, is used and the image is drawn at 800 × 400.
    ''' </summary>
    Private Sub aImg_PrnExe(e As System.Drawing.Printing.PrintPageEventArgs)
        '-------------------------------------------------------------------------------------<処理概要>
        '印刷
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim o1ImgHgt        As Single = 0.0                             '画像の縦幅（単位：ピクセル）
        Dim o1ImgWid        As Single = 0.0                             '画像の横幅（単位：ピクセル）
        Dim o1PrnHgt        As Single = 0.0                             '印刷可能領域の縦幅（単位：ピクセル)
        Dim o1PrnWid        As Single = 0.0                             '印刷可能領域の横幅（単位：ピクセル)
        Dim o1MgnNew        As Single = 0.0                             '印刷イメージの倍率
        Dim o1MgnHgt        As Single = 1.0                             '高さの倍率
        Dim o1MgnWid        As Single = 1.0                             '横幅の倍率

        '最大印刷領域（用紙のサイズから余白を差し引いた領域）の取得
        Dim zRctPrn As RectangleF = PrnDoc1.DefaultPageSettings.PrintableArea
        ' 印刷可能領域が取れない（空の）ときは、用紙の余白内の領域を使う
        If zRctPrn.IsEmpty Then zRctPrn = e.MarginBounds
        ' The width and height of the usable area are taken in the units of PageSettings and
        ' PrintPageEventArgs.
        o1PrnWid = zRctPrn.Width
        o1PrnHgt = zRctPrn.Height

        '画像の縦幅と横幅を取得
        With Me.PicImg1.Image
            ' This is the full image loaded from the file, not its thumbnail.
            o1ImgWid = CType(.Width, Single)
            o1ImgHgt = CType(.Height, Single)
        End With

        '印刷イメージ全体が印刷可能領域内に収まるよう、倍率を計算する
        If o1ImgWid > o1PrnWid Then
            o1MgnWid = o1PrnWid / o1ImgWid      'OK
        End If
        If o1ImgHgt > o1PrnHgt Then
            o1MgnHgt = o1PrnHgt / o1ImgHgt      'OK
        End If
        ' Taking the smaller factor keeps the aspect ratio and guarantees that both sides fit.
        If o1MgnHgt < o1MgnWid Then
            o1MgnNew = o1MgnHgt
        Else
            o1MgnNew = o1MgnWid
        End If
        e.Graphics.DrawImage(Me.PicImg1.Image, 0, 0, o1ImgWid * o1MgnNew, o1ImgHgt * o1MgnNew)

    End Sub

    ''' <summary>
    ''' Sets up the form layout and control behaviour once, during Load, before any data is loaded.
    ''' </summary>
    Private Sub aImg_Prp()
        '-------------------------------------------------------------------------------------<処理概要>
        '画面用パラメータセット
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim n2ScnHei        As Integer = 0
        Dim n2ScnWid        As Integer = 0

        '---------------------------------------------------------------------------------------------------------------------

        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        With LsvImg1

            .BackColor = Color.Gainsboro
            .Dock = DockStyle.Fill
            .HideSelection = False
            .MultiSelect = False

        End With
        With PicImg1

            .BackColor = Color.DarkGray
            .Dock = DockStyle.Fill
            ' 画像は選択のたびに読み込むので、読み終えてから次へ（非同期の読込み中に次を指定すると、
            ' Mono では例外になる）
            .WaitOnLoad = True

        End With
        With DataSheet

            .Dock = DockStyle.Fill               'ドッグにする
            ' The grid has one row per possible image, so row k holds the name of file k.
            .MaxRows = SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS

        End With

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        BottomLabel.Text = "顧客に関する画像を管理できます。"

        ' a_ScreenSiz fills in the width and height. The form takes 95% of each, with a floor of
        ' 910 × 600. For example, 1920 × 1080 gives 1824 × 1026.
        Call AppUtilities.a_ScreenSiz(1, n2ScnWid, n2ScnHei)
        With Me

            .MinimumSize = New System.Drawing.Size(910, 600)
            .Width = n2ScnWid * 0.95
            .Height = n2ScnHei * 0.95
            .TopMost = True

        End With

        ' In development mode the normally hidden panel is shown.
        If AppUtilities.b_Dev = True Then
            HiddenPanel.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the names stored for the current id into the grid, then rebuilds the thumbnails. It
    ''' runs from Shown, after the layout exists.
    ''' </summary>
    Private Sub aImg_SetCon()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像のセット
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim zDatXml         As String = "" 'XML文字列
        Dim zDatClp         As String = "" 'クリップボード文字列

        ' Despite its name, zDatXml holds the current id, which is passed as the key to
        ' DataLoader.LoadData.
        zDatXml = SheetHelpers.GetCurrentId

        AppUtilities.DummyFlag = DataLoader.LoadData("img", zDatXml, zDatClp, "")
        ' The loaded text is pasted into column 1 over rows 1 to capacity, the same range that
        ' FormClosing saves.
        Call SheetHelper.aXta_SetClpFlx(DataSheet, 1, 1, 1, SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS, zDatClp, 1, False)

        Call aImg_SetImg()

    End Sub

    ''' <summary>
    ''' Rebuilds the thumbnail list from the files on disk. It renumbers the files first, so each
    ''' item's image index equals its position in ImgLst1, and it recounts n2ImgS from the files
    ''' that are found.
    ''' </summary>
    Private Sub aImg_SetImg()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像のセット
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim zFilSkp     As Boolean = False
        Dim nCnt        As Integer = 0
        Dim i1I         As Integer = 0
        Dim n1H         As Integer = 0
        Dim n1W         As Integer = 0
        Dim zImgOut     As String = ""
        Dim zIdz        As String = ""

        '画像名を上書きする
        '-----------------------------------------------

        aImg_FilNmeSrt()

        '----------------------------------------------------------------------

        zIdz = SheetHelpers.GetCurrentId

        n1W = n2Siz
        n1H = n2Siz

        '----------------------------------------------------------------------

        Try

            Dim zImg As Image = Nothing
            Dim zTmb As Image = Nothing

            With ImgLst1
                ' The list and the image list are both cleared, so the indices restart at 0
                ' together.
                .Images.Clear()
                .ImageSize = New Size(n1W, n1H)
                ' ハンドルを先に作る（Mono の ImageList は、ハンドルがないと追加した画像を描画まで持つので、
                ' 追加後に Dispose すると描けない）
                AppUtilities.DummyFlag = (.Handle <> IntPtr.Zero)
            End With
            With LsvImg1

                .Items.Clear()
                .LargeImageList = ImgLst1

                ' The count is rebuilt from the files found; it must not carry over from before
                ' the renumbering.
                n2ImgS = 0

                For i1I = 1 To SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS

                    zImgOut = SheetHelpers.BuildImageFileName(i1I, zIdz, ".png", zFilSkp)

                    If zFilSkp = True Then

                        n2ImgS += 1

                        Try
                            zImg = Image.FromFile(zImgOut)
                            zTmb = oImg_Thumbnail(zImg, n1W, n1H)
                            zImg.Dispose()
                        Catch
                            ' An unreadable file still gets a blank placeholder, which keeps the
                            ' item numbers aligned with the file numbers.
                            zTmb = New Bitmap(n1W, n1H)
                        End Try
                        ImgLst1.Images.Add(zTmb)

                        .Items.Add("", i1I - 1)

                    End If

                Next i1I

                ' With no images, zImg is still Nothing, so this call throws into the outer Catch.
                ' The list stays empty and execution continues after the Try.
                zImg.Dispose()
                zTmb.Dispose()

            End With

        Catch

        End Try
        ' The stored mode is 1-based and the combo is 0-based. When the value changes,
        ' SelectedIndexChanged runs aImg_PicMod, which applies the picture size mode.
        CboMod1.SelectedIndex = DataLoader.LocalSettings.nCboImgMod - 1

    End Sub

    ''' <summary>
    ''' Fits oImg inside an nWid × nHei canvas. The scale is the smaller of the two axis ratios, the
    ''' image is centred, and the margins are filled with Gainsboro. For example, a 400 × 200 image
    ''' in a 140 × 140 cell gives ratios 0.35 and 0.7; the image is drawn at 140 × 70, offset 35 px
    ''' down. Images smaller than the cell are enlarged. Returns Nothing if drawing fails.
    ''' </summary>
    Private Function oImg_Thumbnail(oImg As Image, nWid As Integer, nHei As Integer) As Image
        '-------------------------------------------------------------------------------------<処理概要>
        '画像を指定されたサイズの中に収まるようにする
        '-------------------------------------------------------------------------------------<引き数>
        'oImg       :入力画像オブジェクト
        'nWid       :幅
        'nHei       :高さ

        '-------------------------------------------------------------------------------------<戻り値>
        'oImg       :出力画像オブジェクト

        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim oImgOut As Image = Nothing
        Dim oBtm As New Bitmap(nWid, nHei)
        Dim g As Graphics = Graphics.FromImage(oBtm)

        Try

            ' The fill color matches the list's background, so the letterbox margins blend in.
            g.FillRectangle(
                Brushes.Gainsboro, 0, 0, nWid, nHei)
            Dim hirW As Double = nWid / oImg.Width
            Dim hirH As Double = nHei / oImg.Height
            Dim hir As Double = Math.Min(hirW, hirH)
            Dim w As Integer = Math.Round(oImg.Width * hir)
            Dim h As Integer = Math.Round(oImg.Height * hir)
            With g

                ' Integer division splits any odd leftover pixel, putting the extra pixel on the
                ' right or bottom.
                .DrawImage(oImg, (nWid - w) \ 2,
                           (nHei - h) \ 2,
                           w, h)
                .Dispose()

            End With
            oImgOut = oBtm

        Catch ex As Exception

        End Try
        Return oImgOut

    End Function

    ''' <summary>
    ''' Adds several files picked in one multi-select dialog. Each file is saved as the next
    ''' numbered PNG and appended to the list. The method stops at capacity or at the first file
    ''' that fails, and the files already added are kept.
    ''' </summary>
    Private Sub aImg_zCst11ImgAdd()
        '-------------------------------------------------------------------------------------<処理概要>
        '画像の追加（田尻様専用）
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim i1I                 As Integer = 0
        Dim n1Max               As Integer = 0
        Dim n1H                 As Integer = 0
        Dim n1W                 As Integer = 0
        Dim nImgIdx             As Integer = 0

        Dim zImg                As Image = Nothing
        Dim zTmb                As Image = Nothing
        Dim zFilOut             As String = ""
        Dim zIdz                As String = ""
        Dim zFilAry             As String = ""
        Dim zFil()              As String

        '---------------------------------------------------------------------------------------------------------------------

        If AppUtilities.ShowOpenFileDialog(21, DataLoader.LocalSettings.qFolImg, "", zFilAry, True, "") = False Then
            Exit Sub
        End If

        zIdz = SheetHelpers.GetCurrentId
        ReDim zFil(0)
        ' Splits the returned selection into zFil and sets n1Max to the number of files. The
        ' entries are read from index 1.
        Call AppUtilities.a_ClpAryCol(zFilAry, n1Max, zFil)

        For i1I = 1 To n1Max

            ' The number is recomputed for each file because n2ImgS advances after every
            ' successful add.
            nImgIdx = n2ImgS + 1

            ' The limit is checked for each file, so a selection larger than the remaining space
            ' adds what fits and then stops.
            If nImgIdx > SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS Then

                AppUtilities.q0Msg = "最大画像管理数（" & (SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS).ToString & "）に達しました。"
                AppUtilities.q0Ttl = "■ 最大画像管理数制限 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                ' The jump skips the final selection step, so the newly added images are listed
                ' but none is selected.
                GoTo LblEnd

            End If

            zFilOut = SheetHelpers.BuildImageFileName(nImgIdx, zIdz, ".png", False)

            Try

                Using zBtm1 As Bitmap = New Bitmap(zFil(i1I))
                    With zBtm1

                        .Save(zFilOut, System.Drawing.Imaging.ImageFormat.Png)
                        .Dispose()

                    End With
                End Using

                n1W = n2Siz
                n1H = n2Siz

                zImg = Nothing
                zTmb = Nothing

                With ImgLst1
                    .ImageSize = New Size(n1W, n1H)
                End With
                With LsvImg1

                    .LargeImageList = ImgLst1

                    zImg = Image.FromFile(zFilOut)
                    zTmb = oImg_Thumbnail(zImg, n1W, n1H)
                    zImg.Dispose()
                    ImgLst1.Images.Add(zTmb)
                    .Items.Add("", nImgIdx - 1)

                    n2ImgS = nImgIdx

                End With

            Catch ex As Exception

                AppUtilities.q0Msg = "" & vbTab & "画像ファイルエラーです。" & vbCrLf & vbCrLf & "　＜ご不便をおかけして申し訳ございません＞" & vbCrLf & vbCrLf & _
                              "エラー内容(" & Err.Number & ")： " & Err.Description

                AppUtilities.q0Ttl = "■ 画像ファイルエラー ■"

                AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                ' An unreadable file ends the loop, and the files after it are not processed.
                GoTo LblEnd

            End Try

        Next i1I

        With LsvImg1

            ' Selecting the last image raises ItemSelectionChanged, which shows it enlarged with
            ' its name.
            .Items(n2ImgS - 1).Selected = True
            .Focus()

        End With

' The cleanup is wrapped because zImg and zTmb may still be Nothing when no file was processed.
LblEnd:
        Try
            zImg.Dispose()
            zTmb.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows BtnAdd2 on the same row as BtnAdd1. The delete button, both labels and the name box
    ''' are moved right by BtnAdd2's width. The name box also shrinks by the same width, so its
    ''' right edge stays where it was; a 75 px button, for example, moves each control 75 px and
    ''' narrows the box by 75 px.
    ''' </summary>
    Private Sub aImg_zCst11Prp()
        '-------------------------------------------------------------------------------------<処理概要>
        '複数追加ボタンの表示（田尻様専用）
        '-------------------------------------------------------------------------------------<引き数>
        '-------------------------------------------------------------------------------------<戻り値>
        '-------------------------------------------------------------------------------------<会社別>
        '-------------------------------------------------------------------------------------<例外>
        '---------------------------------------------------------------------------------------------------------------------

        Dim n1Shift         As Integer = 0
        With BtnAdd2

            .Top = BtnAdd1.Top
            .Visible = True
            n1Shift = .Width

        End With
        With BtnDel1

            .Left = .Left + n1Shift

        End With
        With NameLabel

            .Left = .Left + n1Shift

        End With
        With NumberLabel

            .Left = .Left + n1Shift

        End With
        With TxtNme1

            .Left = .Left + n1Shift
            .Width = .Width - n1Shift

        End With

    End Sub

End Class
