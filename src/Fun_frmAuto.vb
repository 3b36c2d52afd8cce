''' <summary>
''' Keeps WinForms layouts, fonts and captions in step with the program's settings. The SubAutoFromX
''' overloads scale child controls by the ratio of the form's current width (and height) to a size
''' kept in a caller-owned variable. They recurse through containers via SubAutoControls and then
''' store the new size for the next call. SetFontSize first resizes fonts by the flag in
''' pubfontSizeflag, using the size ladder in pri_szieNumeric and pri_sziefont. It then lets
''' Sub_fromTwtoCn_new change font families and colors and pass captions through fw, and finally may
''' move the form upward. fw_TabControl and fw_gridhand convert tab and grid captions, and
''' fun_comboAutoWith widens a combo's drop-down to fit its longest item.
''' </summary>
Module Fun_frmAuto
    Public Pudpi As Integer
    '----------設定程式字型
    Public pubfontSizeflag As String = "B"
    'A:表示小字型9，B:表示標準字型12，C表示大字形14
    '----以下適用在字型      Call SetFontSize(Me)'設定程式字型

    Public Sub SubAutoFromX(ByRef tmpForm As Form, ByRef PrevResizeX As Long)
        ' Any error inside this routine is skipped and execution moves on to the next statement,
        ' so a control whose setter throws keeps its old bounds while the rest are still scaled.
        On Error Resume Next
        ' A zero means this form has not been seeded yet. The first call only records the width,
        ' so the ratio below never divides by zero. While the form scales itself for its font
        ' (AutoScaleDimensions not yet the current ones; the form is resized before its controls)
        ' the width is only recorded too, so the controls are not scaled twice.
        If PrevResizeX = 0 Or tmpForm.CurrentAutoScaleDimensions <> tmpForm.AutoScaleDimensions Then 'Prevresizex是全域變數
            PrevResizeX = tmpForm.Size.Width
            Exit Sub
        End If
        'tmpform 是傳入的視窗
        For Each tmp As Control In tmpForm.Controls '所有子元件
            ' These strip and grid types are left as they are, and because Continue For skips the
            ' recursion below, their child controls are not visited either.
            If TypeOf tmp Is MenuStrip Then Continue For '不改變大小
            If TypeOf tmp Is ToolStrip Then Continue For
            If TypeOf tmp Is DataGridView Then Continue For
            If TypeOf tmp Is StatusStrip Then Continue For
            '---------------
            tmp.Left = Convert.ToInt32(tmp.Left / PrevResizeX * tmpForm.Width)
            tmp.Width = Convert.ToInt32(tmp.Width / PrevResizeX * tmpForm.Width)
            ' Nested controls get the form's old and new widths, not their container's, so every
            ' level scales by the same ratio whatever size its parent ends up with.
            If tmp.HasChildren = True Then    '需判斷其有下層元件才call !!!
                SubAutoControls(tmp, PrevResizeX, tmpForm.Width)
            End If
        Next   'default PrevResize_X =800  'default PrevResize_Y =600
        ' Recording the width here makes the next call scale only by the change since this one. If
        ' the old value were kept, each later resize would apply the whole ratio since seeding
        ' again and the layout would keep drifting.
        PrevResizeX = tmpForm.Size.Width
    End Sub
    '為自動大小調整而設
    Private Sub SubAutoControls(ByRef container As Control, ByVal PrevResizeX As Double, ByVal leWith As Double)
        On Error Resume Next
        '自動調整控制項的大小
        Dim tmp As Control = Nothing
        ' Same horizontal scaling as the form-level loop, applied depth-first. At this level a
        ' StatusStrip is scaled, because only menus, tool strips and grids are skipped here.
        For Each tmp In container.Controls
            If TypeOf tmp Is MenuStrip Then Continue For
            If TypeOf tmp Is ToolStrip Then Continue For
            If TypeOf tmp Is DataGridView Then Continue For
            tmp.Left = Convert.ToInt32(tmp.Left / PrevResizeX * leWith)
            tmp.Width = Convert.ToInt32(tmp.Width / PrevResizeX * leWith)
            If tmp.HasChildren = True Then SubAutoControls(tmp, PrevResizeX, leWith)
        Next
    End Sub
    '為自動大小調整xy而設
    Public Sub SubAutoFromX(ByRef tmpForm As Form, ByRef PrevResizeX As Long, ByRef PrevResizeY As Long)
        ' This overload adds vertical scaling with the same pattern, using the form's height ratio
        ' for Top and Height.
        On Error Resume Next
        ' PrevResizeY is seeded only together with PrevResizeX, so callers must keep the two in
        ' step. While the form scales itself for its font both are only recorded, as above.
        If PrevResizeX = 0 Or tmpForm.CurrentAutoScaleDimensions <> tmpForm.AutoScaleDimensions Then 'Prevresizex是全域變數
            PrevResizeX = tmpForm.Size.Width
            PrevResizeY = tmpForm.Size.Height
            Exit Sub
        End If
        'tmpform 是傳入的視窗
        For Each tmp As Control In tmpForm.Controls '所有子元件
            If TypeOf tmp Is MenuStrip Then Continue For '不改變大小
            If TypeOf tmp Is ToolStrip Then Continue For
            If TypeOf tmp Is DataGridView Then Continue For
            If TypeOf tmp Is StatusStrip Then Continue For
            '---------------
            tmp.Left = Convert.ToInt32(tmp.Left / PrevResizeX * tmpForm.Width)
            tmp.Width = Convert.ToInt32(tmp.Width / PrevResizeX * tmpForm.Width)
            ' Example: the form grows from 600 to 750 high, so a control at Top 40 with Height 80
            ' becomes Top 50 and Height 100.
            tmp.Top = Convert.ToInt32(tmp.Top / PrevResizeY * tmpForm.Height)
            tmp.Height = Convert.ToInt32(tmp.Height / PrevResizeY * tmpForm.Height)
            If tmp.HasChildren = True Then    '需判斷其有下層元件才call !!!
                ' Both old sizes and both new form sizes are passed down, so nested controls scale
                ' in x and y by the form-level ratios.
                SubAutoControls(tmp, PrevResizeX, tmpForm.Width, PrevResizeY, tmpForm.Height)
            End If
        Next   'default PrevResize_X =800  'default PrevResize_Y =600
        ' Both sizes are stored together. The next call's ratios then measure only the change
        ' since now, in each direction.
        PrevResizeX = tmpForm.Size.Width
        PrevResizeY = tmpForm.Size.Height
    End Sub
    '為自動大小調整而設
    Private Sub SubAutoControls(ByRef container As Control, _
    ByVal PrevResizeX As Double, ByVal leWith As Double, _
    ByVal PrevResizeY As Double, ByVal leHeight As Double)
        On Error Resume Next
        '自動調整控制項的大小
        Dim tmp As Control = Nothing
        ' Depth-first walk matching the form-level loop of the two-axis overload. As in the
        ' one-axis helper, StatusStrip is not excluded at nested levels.
        For Each tmp In container.Controls
            If TypeOf tmp Is MenuStrip Then Continue For
            If TypeOf tmp Is ToolStrip Then Continue For
            If TypeOf tmp Is DataGridView Then Continue For
            tmp.Left = Convert.ToInt32(tmp.Left / PrevResizeX * leWith)
            tmp.Width = Convert.ToInt32(tmp.Width / PrevResizeX * leWith)
            tmp.Top = Convert.ToInt32(tmp.Top / PrevResizeY * leHeight)
            tmp.Height = Convert.ToInt32(tmp.Height / PrevResizeY * leHeight)
            If tmp.HasChildren = True Then SubAutoControls(tmp, PrevResizeX, leWith, PrevResizeY, leHeight)
        Next
    End Sub

    '===================================================================================================================
    ' 調整表單載入後視窗大小、字型設定與繁轉簡
    '===================================================================================================================
    Public Sub SetFontSize(ByVal form1 As Form)
        ' Errors are ignored here as well, so a failure in one step does not stop the steps after
        ' it.
        On Error Resume Next
        '-------設定標題--------
        Call pri_fontsize(form1) '設定位所有元件中的字型
        ' The form title goes through the same text conversion as the control captions.
        form1.Text = fw(form1.Text)
        form1.BackColor = bgColor
        ' Forms narrower than 800 pixels stretch their background image to fill the client area.
        If form1.Size.Width < 800 Then
            form1.BackgroundImageLayout = ImageLayout.Stretch
        End If
        ' When a background image is set, BackColor becomes Color.Empty (Nothing), so the form
        ' falls back to its default color instead of bgColor.
        If form1.BackgroundImage Is Nothing Then
        Else
            form1.BackColor = Nothing
        End If
        Call Sub_fromTwtoCn_new(form1)
        '------------------fontsize
        '----------設定大小--------
        Dim anFormTop As Integer = 0
        Dim anFormleft As Integer = 0
        ' anFormleft and anFormTop are tested after this call. If they are still 0 afterwards,
        ' anFormleft >= 1020 fails and the form is not moved.
        Call get_WH(anFormleft, anFormTop)
        ' Only when anFormTop is at most 720 and anFormleft is at least 1020 is a form taller than
        ' 720 pixels, with a non-negative Top, shifted upward. Example: anFormTop 680 moves an
        ' ordinary form at Top 100 by 720 - 680 + 40 = 80 pixels, to Top 20.
        If anFormTop <= 720 And anFormleft >= 1020 Then
            If form1.Top >= 0 And form1.Height > 720 Then
                ' The form named frmMain is moved 15 pixels further than the others.
                If form1.Name = "frmMain" Then
                    form1.Top = form1.Top - (720 - anFormTop + 55)
                Else
                    form1.Top = form1.Top - (720 - anFormTop + 40)
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks the container's direct children and recurses into TabControls and other controls that
    ''' have children. It swaps font families, normalizes some colors and passes captions through
    ''' fw. The outer Try wraps the whole loop, so an exception outside the inner Try ends this
    ''' container's walk, and any siblings not yet visited are left unchanged.
    ''' </summary>
    Private Sub Sub_fromTwtoCn_new(ByRef container As Control, Optional ByVal fontname As String = "微軟正黑體")
        '---繁體轉簡體------(含設子元件的字型)---先呼叫 pri_fontsize(form1) 設定才呼叫此 Sub_fromTwtoCn
        Try
            Dim c As Control = Nothing
            '---Panel 不可拿掉字型的設定---Ok---
            For Each c In container.Controls
                ' Only controls already at 12 points or more get the new family, and their size
                ' and style are kept. Example: a 14-point bold label becomes 14-point bold in
                ' fontname.
                If c.Font.Size >= 12 Then
                    Try
                        ' A control with no Tag compares unequal to "no_size", so it is changed.
                        ' Only controls tagged "no_size" keep their font.
                        If Not c.Tag = "no_size" Then
                            c.Font = New Drawing.Font(fontname, c.Font.Size, c.Font.Style)
                        End If
                    Catch ex As Exception
                    End Try
                End If
                '如有需要將其他控件的文字轉成繁體
                If TypeOf c Is Label Then
                    c.Text = fw(c.Text)
                    ' A borderless label is made transparent only when its fore color equals
                    ' FromArgb(30, 30, 30) and its back color is not LightGoldenrodYellow.
                    If CType(c, Label).BorderStyle = BorderStyle.None And CType(c, Label).ForeColor = Color.FromArgb(30, 30, 30) And CType(c, Label).BackColor <> Color.LightGoldenrodYellow Then
                        CType(c, Label).BackColor = Color.Transparent '避免透明色是白色的
                    End If
                    'Mono 的 LinkLabel 只在靠上靠左時把連結畫在文字處；其他對齊畫在標籤外或被切掉，看不到也點不到
                    If TypeOf c Is LinkLabel Then CType(c, Label).TextAlign = ContentAlignment.TopLeft
                ElseIf TypeOf c Is LinkLabel Then
                    c.Text = fw(c.Text)
                ElseIf TypeOf c Is RadioButton Then
                    c.Text = fw(c.Text)
                ElseIf TypeOf c Is CheckBox Then
                    c.Text = fw(c.Text)
                    ' The .NET Color = operator compares known-color identity as well as ARGB, so
                    ' only colors equal to Color.Black or Color.White by that test are replaced
                    ' with dark gray (30, 30, 30).
                    If CType(c, CheckBox).ForeColor = Color.Black Or CType(c, CheckBox).ForeColor = Color.White Then
                        CType(c, CheckBox).ForeColor = Color.FromArgb(30, 30, 30)
                    End If
                ElseIf TypeOf c Is Button Then
                    c.Text = fw(c.Text)
                    ' Every button gets the dark gray fore color, whatever color it had before.
                    CType(c, Button).ForeColor = Color.FromArgb(30, 30, 30)
                ElseIf TypeOf c Is TextBox Then
                    ' Checking the four components matches any opaque white, whether it was set as
                    ' Color.White or built from ARGB. It is then replaced with UnLockColor.
                    If CType(c, TextBox).BackColor.A = 255 And CType(c, TextBox).BackColor.R = 255 And CType(c, TextBox).BackColor.G = 255 And CType(c, TextBox).BackColor.B = 255 Then
                        CType(c, TextBox).BackColor = UnLockColor
                    End If
                ElseIf TypeOf c Is ComboBox Then
                    If CType(c, ComboBox).BackColor.A = 255 And CType(c, ComboBox).BackColor.R = 255 And CType(c, ComboBox).BackColor.G = 255 And CType(c, ComboBox).BackColor.B = 255 Then
                        CType(c, ComboBox).BackColor = UnLockColor
                    End If
                ElseIf TypeOf c Is ToolStrip AndAlso Not TypeOf c Is MenuStrip Then
                    Dim myts As ToolStrip = c
                    For Each mynts As ToolStripItem In myts.Items
                        ' Only ToolStripButton items are converted and restyled. Separators,
                        ' labels, drop-downs and other item kinds keep their text and font.
                        If TypeOf mynts Is ToolStripButton Then
                            mynts.Text = fw(mynts.Text)
                            mynts.ToolTipText = fw(mynts.ToolTipText)
                            ' Buttons other than the one captioned EZTOOL get a light gray (210,
                            ' 210, 210) fore color.
                            If mynts.Text.Trim.ToUpper <> "EZTOOL" Then
                                mynts.ForeColor = Color.FromArgb(210, 210, 210)
                            End If
                            ' The strip's first item decides the font for all its buttons:
                            ' 10-point bold with a 5-pixel bottom margin when it reads EZTOOL,
                            ' 12-point bold otherwise. Items(0) exists here because the loop is
                            ' visiting at least one item.
                            If CType(c, ToolStrip).Items(0).Text.Trim.ToUpper = "EZTOOL" Then
                                mynts.Font = New Drawing.Font(fontname, 10, FontStyle.Bold) '--工具列子按鈕的字型
                                '過濾部分介面設計帶入控件工具列(如:日報表原始碼)
                                mynts.Margin = New Padding(0, 0, 0, 5)
                            Else
                                mynts.Font = New Drawing.Font(fontname, 12, FontStyle.Bold) '--工具列子按鈕的字型
                            End If
                        End If
                    Next
                ElseIf TypeOf c Is MenuStrip Then
                    Dim myms As MenuStrip = c
                    For Each mynms As ToolStripItem In myms.Items
                        ' Only top-level menu items are converted. DropDownItems are not visited,
                        ' so submenu captions keep their text.
                        If TypeOf mynms Is ToolStripMenuItem Then
                            mynms.Text = fw(mynms.Text)
                            mynms.ToolTipText = fw(mynms.ToolTipText)
                        End If
                    Next
                ElseIf TypeOf c Is TabControl Then
                    Dim tbc As TabControl = c
                    ' Tab captions are converted first. Recursing into the TabControl then visits
                    ' its TabPages, which have children and so reach the branch below, where their
                    ' contents are handled.
                    fw_TabControl(tbc)
                    Sub_fromTwtoCn_new(tbc, fontname)
                ElseIf c.HasChildren = True Then    '需判斷其有下層元件才call !!!
                    If TypeOf c Is GroupBox Then
                        c.Text = fw(c.Text)
                    ElseIf TypeOf c Is DataGridView Then
                        Dim dg1 As DataGridView = CType(c, DataGridView)
                        ' Grids that reach this branch are switched to single-cell selection
                        ' before their children are walked.
                        dg1.SelectionMode = DataGridViewSelectionMode.CellSelect '單格選取 
                    End If
                    Sub_fromTwtoCn_new(c, fontname)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    '===================================================================================================================
    ' 轉繁體中文(Table)............
    '===================================================================================================================
    Public Function fw_TabControl(ByRef objtabc As TabControl) As Boolean
        Try
            ' Converts each tab caption in place. If one conversion throws, the function returns
            ' False, and pages converted before it keep their new captions.
            For n As Integer = 0 To objtabc.TabPages.Count - 1
                objtabc.TabPages(n).Text = fw(objtabc.TabPages(n).Text)
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    '===================================================================================================================
    ' 轉繁體中文
    '===================================================================================================================
    Public Function fw(ByVal cTextTW As String) As String '用文字簡體的判斷
        ' A new Bislogic instance is created on every call, before the setting is checked.
        Dim EZTS2 As New EZTSlogic.Bislogic
        Try
            ' Text is converted only when PuC153 is "A": first the term substitutions in T_C, then
            ' pu_twcn. Any other value returns the input unchanged.
            Select Case PuC153
                Case "A"
                    cTextTW = T_C(cTextTW)
                    fw = EZTS2.pu_twcn(cTextTW)
                Case Else
                    fw = cTextTW
            End Select
        Catch ex As Exception
            ' If pu_twcn throws after T_C has run, cTextTW already holds the substituted text, so
            ' that is what is returned. A Nothing input makes Replace throw inside T_C, and the
            ' result is Nothing.
            fw = cTextTW
        End Try
    End Function
    '===================================================================================================================
    ' 繁體轉簡體
    '===================================================================================================================
    Public Function T_C(ByVal cTextTW As String) As String
        ' The Replace calls run strictly left to right, and each is ordinal and case-sensitive, so
        ' order decides the outcome. "連接" is rewritten on this chain before "連線" becomes "連接"
        ' further down, so "連線" ends as "連接" and is not rewritten again. Likewise "點擊滑鼠2下" is
        ' replaced before the shorter "滑鼠".
        cTextTW = cTextTW.Replace("網路", "網絡").Replace("電腦", "計算機").Replace("程式", "程序").Replace("資料庫", "數據庫")
        cTextTW = cTextTW.Replace("軟體", "軟件").Replace("硬體", "硬件").Replace("防毒", "殺毒").Replace("登入", "登錄")
        cTextTW = cTextTW.Replace("螢幕", "螢屏").Replace("當機", "死機").Replace("列印", "打印").Replace("登出", "註銷")
        cTextTW = cTextTW.Replace("記憶體", "內存").Replace("預設", "默認").Replace("桌面", "壁紙").Replace("伺服器", "服務器")
        cTextTW = cTextTW.Replace("視窗", "窗口").Replace("連接", "通路").Replace("磁碟機", "磁盤").Replace("檔案", "文件")
        cTextTW = cTextTW.Replace("硬碟", "硬盤").Replace("圖示", "圖標").Replace("進階", "高級").Replace("互動", "交互")
        cTextTW = cTextTW.Replace("稽核", "審核").Replace("重新開機", "重新啟動").Replace("反應", "反饋").Replace("線上", "在線")
        cTextTW = cTextTW.Replace("連結", "鍵結").Replace("主機", "服務器").Replace("設定", "設置").Replace("元件", "組件")
        cTextTW = cTextTW.Replace("作業系統", "操作系統").Replace("晶片", "芯片").Replace("連線", "連接").Replace("合約", "合同")
        cTextTW = cTextTW.Replace("點擊二下", "雙擊").Replace("點擊滑鼠2下", "鼠標雙擊").Replace("滑鼠", "鼠標")
        cTextTW = cTextTW.Replace("工作列", "任務欄").Replace("用戶端", "客戶端").Replace("展示", "演示").Replace("字型", "字體")
        cTextTW = cTextTW.Replace("送出", "提交").Replace("支援", "支持").Replace("關聯", "聯動")
        cTextTW = cTextTW.Replace("檢視", "查看").Replace("資訊", "信息").Replace("行動電話", "移動電話")
        cTextTW = cTextTW.Replace("西元", "公元").Replace("行銷", "營銷").Replace("需求", "訴求")
        cTextTW = cTextTW.Replace("信箱", "郵箱").Replace("封鎖", "阻止").Replace("促銷", "擴銷")
        T_C = cTextTW
    End Function

    '===================================================================================================================
    ' 轉繁體中文(Table)............
    '===================================================================================================================
    Public Function fw_gridhand(ByRef objdgv As DataGridView) As Boolean
        Try
            ' The Tag is a done marker. A Tag of Nothing or "" counts as empty in this string
            ' comparison, so headers are converted once and Tag becomes "1", and later calls leave
            ' the grid alone. A grid whose Tag already holds any other value is never converted.
            If objdgv.Tag = "" Then
                For n As Integer = 0 To objdgv.ColumnCount - 1
                    objdgv.Columns(n).HeaderText = fw(objdgv.Columns(n).HeaderText)
                Next
                objdgv.Tag = "1"
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    '=========================================================  並且要看Ctrl tag = "no_size" 才不動作(有些特殊)
    Private Function pri_fontsize(ByRef c As Control)
        ' Walks children recursively and resizes fonts according to pubfontSizeflag. With the
        ' default "B", or any flag other than A, C, D or E, Case Else runs and nothing changes. In
        ' each case a child tagged "no_size", or any PictureBox, is skipped together with its
        ' whole subtree. Where a check reads c.Name, it tests the parent container, not the child.
        On Error Resume Next
        '輸出正確結果B_size=標準字型12。A_size= 調小9，。 C_size= 調大14  'D_size = 2010程式導入的
        '初步只用在設定標題 '--YES ok---遞迴測試正常---
        '注意：跟下面 pri_sziefont函數的1,1是相同值---前項最好先調整好，以防止 2 步轉( 12--> 9.75---> 9 ) 2014/1
        'Select B or A or C 
        Select Case pubfontSizeflag

            ' Flag "A" enlarges fonts. Panels and GroupBoxes keep their own font and are only
            ' recursed into, and tool strip buttons go to 14 points. TextBoxes and Labels change
            ' only inside a parent named GroupBoxPOS2, GroupBoxPOS3 or GroupBoxPOS4, and their
            ' children are not visited.
            Case "A"
                '(大部分表單導入標準服用判斷)
                '----再用一個call 這一段跟下面的比  五個不一樣
                For Each C1 As Control In c.Controls
                    '----
                    If C1.Tag = "no_size" Then Continue For '--勇於前小後大的過濾
                    '-----
                    If TypeOf C1 Is PictureBox Then Continue For
                    '-----
                    If TypeOf C1 Is Panel Then
                        pri_fontsize(C1) '------調整掉-----遞回---From frmX
                    ElseIf TypeOf C1 Is GroupBox Then
                        pri_fontsize(C1)
                    ElseIf TypeOf C1 Is ToolStrip Then
                        Dim myts As ToolStrip = C1
                        For Each mynts As ToolStripItem In myts.Items
                            If TypeOf mynts Is ToolStripButton Then
                                CType(mynts, ToolStripButton).Font = New Drawing.Font(C1.Font.FontFamily, 14, C1.Font.Style)
                            End If
                        Next
                    ElseIf TypeOf C1 Is TextBox Then
                        '這三個排除需改大字型保+ 一號字
                        If c.Name = "GroupBoxPOS2" Or c.Name = "GroupBoxPOS3" Or c.Name = "GroupBoxPOS4" Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 12, C1.Font.Style) '這些須標準一號字
                        End If
                    ElseIf TypeOf C1 Is Label Then
                        '這三個排除需改大字型保+ 一號字
                        If c.Name = "GroupBoxPOS2" Or c.Name = "GroupBoxPOS3" Or c.Name = "GroupBoxPOS4" Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 14, C1.Font.Style) '這些須標準一號字
                        End If
                    Else
                        ' Other controls move one step up the size ladder, except TabControls,
                        ' which keep their step. Example: 9 maps to step 1, becomes step 2 and is
                        ' set to 9.75, and 12 maps to 4 and becomes 14.25. A size off the ladder,
                        ' such as 10, gives -1 and stays unchanged. 72 gives step 16, which maps
                        ' back to -1, so it is also unchanged.
                        Dim nptsize As Integer = pri_szieNumeric(C1.Font.Size)
                        If nptsize > 0 Then
                            If TypeOf C1 Is TabControl Then
                                'ok 保持
                            Else
                                nptsize = nptsize + 1 '更換標準字型'唯獨 TabControl 不需要加一號 (用標準 size)~
                            End If
                            Dim k1 As Single = pri_sziefont(nptsize)
                            If k1 > 0 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, k1, C1.Font.Style)
                            End If

                        End If

                        ' Recursion comes after this control's own change, and each child is sized
                        ' from its own font, not from the parent's new size.
                        pri_fontsize(C1)
                    End If
                Next
            ' Flag "C" handles Panels by recursion only. A control named TxtIn, in any letter
            ' case, is skipped together with its children. Buttons change only when exactly 12
            ' points, becoming 12.75, and are not recursed into.
            Case "C" '小字型10
                For Each C1 As Control In c.Controls
                    '----
                    If C1.Tag = "no_size" Then Continue For '--勇於前小後大的過濾
                    '-----
                    If TypeOf C1 Is PictureBox Then Continue For
                    '-----
                    If TypeOf C1 Is Panel Then
                        pri_fontsize(C1) '------調整掉-----遞回---From frmX
                    Else
                        If C1.Name.ToLower = "TxtIn".ToLower Then
                        Else
                            If TypeOf C1 Is Button Then
                                If C1.Font.Size = 12 Then
                                    C1.Font = New Drawing.Font(C1.Font.FontFamily, 12.75, C1.Font.Style) 'ok 加大 買賣品項管理
                                End If
                            Else
                                '這6個 免調整它參照物件 相同確定 2013/09
                                If C1.Font.Size > 11 Then
                                ElseIf C1.Font.Size >= 10 Then
                                    C1.Font = New Drawing.Font(C1.Font.FontFamily, 11, C1.Font.Style) 'ok 保持
                                ElseIf C1.Font.Size >= 9 Then
                                    C1.Font = New Drawing.Font(C1.Font.FontFamily, 9.75, C1.Font.Style) 'ok 縮小 因為
                                    'frmMK (9) 2014/1
                                End If
                                pri_fontsize(C1)
                            End If
                        End If
                    End If
                Next
            ' Flag "D" shrinks fonts. Panels and GroupBoxes are only recursed into. A TxtIn
            ' control goes to 14 points unless its parent is frmDailySalePOSEZ. Buttons from just
            ' above 10 up to 12 go to 10, and tool strip buttons go to 9.
            Case "D" '大字形20
                For Each C1 As Control In c.Controls

                    '----
                    If C1.Tag = "no_size" Then Continue For '--勇於前小後大的過濾
                    '-----
                    If TypeOf C1 Is PictureBox Then Continue For
                    '-----
                    If TypeOf C1 Is Panel Then
                        pri_fontsize(C1) '------調整掉-----遞回---From frmX
                    ElseIf TypeOf C1 Is GroupBox Then '---加大---Ok ----pri_szieNumeric() 升級 2010/12/28+3+1+-----
                        pri_fontsize(C1)
                    ElseIf C1.Name.ToLower = "TxtIn".ToLower Then
                        If c.Name = "frmDailySalePOSEZ" Then Continue For
                        C1.Font = New Drawing.Font(C1.Font.FontFamily, 14, C1.Font.Style)
                    Else
                        If TypeOf C1 Is Button Then
                            If C1.Font.Size > 10 And C1.Font.Size <= 12 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 10, C1.Font.Style) '中字型
                            End If
                        ElseIf TypeOf C1 Is ToolStrip Then
                            Dim myts As ToolStrip = C1
                            For Each mynts As ToolStripItem In myts.Items
                                If TypeOf mynts Is ToolStripButton Then
                                    CType(mynts, ToolStripButton).Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                                End If
                            Next

                        ElseIf TypeOf C1 Is TextBox Then '---精彩 Ok============
                            ' TextBoxes directly inside the GroupBoxPOS2 to GroupBoxPOS4 groups
                            ' become 10.75. Elsewhere anything at 9 points or more becomes 9.
                            If c.Name = "GroupBoxPOS2" Or c.Name = "GroupBoxPOS3" Or c.Name = "GroupBoxPOS4" Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 10.75, C1.Font.Style)
                            ElseIf C1.Font.Size >= 9 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                            End If
                        ElseIf TypeOf C1 Is Label Then '---精彩 Ok============
                            'frmAutoDaliyAct=GroupBoxPOS2    '比較不影響原格式
                            If c.Name = "GroupBoxPOS2" Or c.Name = "GroupBoxPOS3" Or c.Name = "GroupBoxPOS4" Then
                                Continue For
                            ElseIf C1.Font.Size >= 12 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 10, C1.Font.Style)
                            ElseIf C1.Font.Size >= 9 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                            End If
                        ElseIf TypeOf C1 Is LinkLabel Or TypeOf C1 Is CheckBox Then
                            If C1.Font.Size >= 12 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 10, C1.Font.Style)
                            ElseIf C1.Font.Size >= 9 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                            End If
                        ElseIf TypeOf C1 Is CheckBox Then
                            If C1.Font.Size > 10 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 10, C1.Font.Style)
                            Else
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                            End If
                        Else '--次要----
                            'First: 1,2,1 -> 1,1,2 : 2013/09/20 checkLogic Ok !!!!!!!!!!!!!!here 2014/1/21
                            'Second 1,2,1 -> 1,1,2 :             checkLogic Ok !!!!!!!!!!!!!!here 2014/1/21
                            'Thirdly 後續再加入子按鈕 1,2,1 -> 1,1,2 :    checkLog Ok !!!!!!!!!!!!!!here 2014/1/21
                            'LAST: X => 1,1,2  'LAST:outtoDosDays form call
                            Dim nptsize As Integer = pri_szieNumeric(C1.Font.Size)
                            If nptsize > 0 Then
                                If TypeOf C1 Is TabControl Then
                                    'ok 保持
                                Else
                                    nptsize = nptsize - 1 '更換標準字型
                                End If
                                Dim k1 As Single = pri_sziefont(nptsize)
                                If k1 > 0 Then
                                    C1.Font = New Drawing.Font(C1.Font.FontFamily, k1, C1.Font.Style)
                                End If

                            End If
                            pri_fontsize(C1)

                        End If

                    End If

                Next
            ' Flag "E" shrinks further. GroupBoxes go to 8 points unless the parent is
            ' frmDailySalePOSEZ, and are recursed into either way. TxtIn becomes 12 unless its
            ' parent is frmDailySalePOSEZ. Tool strip buttons go to 9.
            Case "E"
                '(大部分表單導入標準服用判斷)
                For Each C1 As Control In c.Controls
                    '----
                    If C1.Tag = "no_size" Then Continue For '--勇於前小後大的過濾
                    '-----
                    If TypeOf C1 Is PictureBox Then Continue For
                    '-----
                    If TypeOf C1 Is Panel Then
                        pri_fontsize(C1) '------調整掉-----遞回---From frmX
                    ElseIf TypeOf C1 Is GroupBox Then
                        If c.Name <> "frmDailySalePOSEZ" Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 8, C1.Font.Style) 'From PubShowPosInfo
                        End If
                        pri_fontsize(C1)
                    ElseIf C1.Name.ToLower = "TxtIn".ToLower Then
                        If c.Name = "frmDailySalePOSEZ" Then Continue For
                        C1.Font = New Drawing.Font(C1.Font.FontFamily, 12, C1.Font.Style)
                    ElseIf TypeOf C1 Is Button Then
                        ' Both branches set 9, so any button above 8 points ends at 9, and buttons
                        ' of 8 or less keep their size.
                        If C1.Font.Size > 9 And C1.Font.Size <= 12 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                        ElseIf C1.Font.Size > 8 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                        End If
                    ElseIf TypeOf C1 Is ToolStrip Then
                        Dim myts As ToolStrip = C1
                        For Each mynts As ToolStripItem In myts.Items
                            If TypeOf mynts Is ToolStripButton Then
                                CType(mynts, ToolStripButton).Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                            End If
                        Next

                    ElseIf TypeOf C1 Is TextBox Then '---精彩 Ok============
                        ' TextBoxes in the GroupBoxPOS groups become 8, and elsewhere anything at
                        ' 8 or more becomes 7.75. Labels in those groups become 9, and elsewhere
                        ' 12 or more becomes 9 and 8 up to 12 becomes 8.
                        If c.Name = "GroupBoxPOS2" Or c.Name = "GroupBoxPOS3" Or c.Name = "GroupBoxPOS4" Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 8, C1.Font.Style)
                        ElseIf C1.Font.Size >= 8 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 7.75, C1.Font.Style)
                        End If
                    ElseIf TypeOf C1 Is Label Then '---精彩 Ok============
                        'frmAutoDaliyAct=GroupBoxPOS2    '比較不影響原格式
                        If c.Name = "GroupBoxPOS2" Or c.Name = "GroupBoxPOS3" Or c.Name = "GroupBoxPOS4" Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                        ElseIf C1.Font.Size >= 12 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                        ElseIf C1.Font.Size >= 8 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 8, C1.Font.Style)
                        End If
                    ElseIf TypeOf C1 Is LinkLabel Or TypeOf C1 Is CheckBox Then
                        If C1.Font.Size >= 12 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                        ElseIf C1.Font.Size >= 8 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 8, C1.Font.Style)
                        End If
                    ElseIf TypeOf C1 Is CheckBox Then
                        If C1.Font.Size > 9 Then
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 9, C1.Font.Style)
                        Else
                            C1.Font = New Drawing.Font(C1.Font.FontFamily, 8, C1.Font.Style)
                        End If
                    Else
                        ' Remaining controls drop two ladder steps, except TabControls. Example:
                        ' 12 maps to step 4, becomes 2 and is set to 9.75. A 9-point font maps to
                        ' step 1, which becomes -1 and is rejected by the k1 > 0 test, so it stays
                        ' unchanged.
                        Dim nptsize As Integer = pri_szieNumeric(C1.Font.Size)
                        If nptsize > 0 Then
                            If TypeOf C1 Is TabControl Then
                            Else
                                nptsize = nptsize - 2 '更換標準字型(又小兩號 2014/1/21)
                            End If
                            'TabControl 不需要改變
                            Dim k1 As Single = pri_sziefont(nptsize)
                            If k1 > 0 Then
                                C1.Font = New Drawing.Font(C1.Font.FontFamily, k1, C1.Font.Style)
                            End If

                        End If
                        pri_fontsize(C1)

                    End If
                Next
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Maps exactly one of the sixteen ladder sizes to its step, 0 to 15, and any other size to -1.
    ''' All the listed sizes are multiples of 0.25 and so exact in binary, which lets the Single
    ''' equality in Select Case match font sizes such as 9.75 or 27.75.
    ''' </summary>
    Private Function pri_szieNumeric(ByVal bydecA As Single) As Integer '將原來的 size轉為 index式統一 相同功能 CType(c1.Font.Size, Integer)
        Dim ik As Integer = 0 '(比較 object 要寫到下面!!) 'Ok 2013
        Try
            Select Case bydecA
                Case 72
                    ik = 15
                Case 48
                    ik = 14
                Case 36 'D_size
                    ik = 13
                Case 27.75 'B_size
                    ik = 12
                Case 26.25
                    ik = 11
                Case 24 'c_size
                    ik = 10
                Case 21.75
                    ik = 9
                Case 20.25
                    ik = 8
                Case 18 'C1size
                    ik = 7
                Case 15.75
                    ik = 6
                Case 14.25
                    ik = 5
                Case 12 'A_size
                    ik = 4
                Case 11.25
                    ik = 3
                Case 9.75
                    ik = 2
                Case 9
                    ik = 1
                Case 8.25
                    ik = 0
                Case Else
                    ik = -1
            End Select
        Catch ex As Exception
            Return -1
        End Try
        Return ik
    End Function
    ''' <summary>
    ''' The inverse of pri_szieNumeric, returning the size for steps 0 to 15 and -1 for anything
    ''' else. That lets callers refuse steps pushed past either end with their k1 &gt; 0 test.
    ''' </summary>
    Private Function pri_sziefont(ByVal bydecA As Double) As Single '將原來的Single轉為 index式統一 相同功能  CType(obj,Single)
        Dim ik As Single = 0.0 ' Ok 2013
        'OK 20130/09/23   '注意：跟上面 pri_fontsize函數的1,1是相同值---前項最好先調整好，以防止 2 步轉( 12--> 9.75---> 9 'OK 2014/1/21
        Try
            Select Case bydecA
                Case 15 'Ok 2014/0/19
                    ik = 72
                Case 14
                    ik = 48
                Case 13
                    ik = 36  '28.75 : 20 : 14   D_size '暫鎖住
                Case 12
                    ik = 27.75 ':  19.5 : 11      B_size
                Case 11
                    ik = 26.25 : ' 18 : 10:  Ok 2014/1/21
                Case 10
                    ik = 24 : ' 17.25 : 9   C_size
                Case 9
                    ik = 21.75 ': 16.5 : 8:    'Ok 2014/1/21
                Case 8
                    ik = 20.25 ':  16.5 : 8
                Case 7
                    ik = 18
                Case 6
                    ik = 15.75 '12.75: 9.75:6:            ' Ok 2014/1/21
                Case 5
                    ik = 14.25 ';12.75 : 9.75:  Ok 2014/1/21
                Case 4
                    ik = 12 ': 10.5 : 8.25:4    'A_size 25/8 4
                Case 3
                    ik = 11.25 ':10.5:  8.25 : 9.75 : 3:     25/8 Ok 2014/1/21
                Case 2
                    ik = 9.75 ': 10.5 : '9.75: 2    Ok 2014/1/21
                Case 1
                    ik = 9  ': 8.25 : 7.25: 1  Ok 2014/1/21
                Case 0
                    ik = 8.25  ': 7.25 :7:  0  Ok 20013/09/23
                Case Else
                    ik = -1
            End Select
        Catch ex As Exception
            Return -1
        End Try
        Return ik

    End Function
    ''' <summary>
    ''' Sets DropDownWidth to the widest item's text width plus 20 pixels, but only when that
    ''' exceeds the combo's own width. Example: a widest item measuring 143.6 gives 163.6, stored as
    ''' 164, so a 150-pixel combo gets a 164-pixel drop-down.
    ''' </summary>
    Public Function fun_comboAutoWith(ByRef g As Graphics, ByRef xCombo As ComboBox) As Boolean
        '可以自動將comBo框大小調整 2022/09/29--Ok
        Try
            Dim lngmaxLen As Integer = 0 '記錄與combo框最大的寬度
            Dim pubLenFlag As Boolean = False '記錄是否有值(範圍)
            Dim lngCurSeleted As Integer = 0 '記錄原來的combo index
            For n As Integer = 0 To xCombo.Items.Count - 1
                '內容20個字
                If n = 0 Then
                    ' The original selection is captured once, before the loop first changes it,
                    ' so it can be restored at the end.
                    lngCurSeleted = xCombo.SelectedIndex '記錄原來的
                End If
                ' Each item is selected so that xCombo.Text shows its display text for measuring.
                ' Every assignment raises SelectedIndexChanged, so any handlers attached to it run
                ' once per item.
                xCombo.SelectedIndex = n
                Dim lenfont As SizeF = g.MeasureString(xCombo.Text, xCombo.Font)
                If lngmaxLen < lenfont.Width + 20 Then '計算有多寬
                    lngmaxLen = lenfont.Width + 20
                End If
                pubLenFlag = True
            Next
            ' The combo's own Width is never changed, and only the drop-down list grows. With no
            ' items the loop does not run, lngmaxLen stays 0, and nothing changes.
            If xCombo.Width < lngmaxLen Then
                xCombo.DropDownWidth = lngmaxLen
            End If
            If pubLenFlag = True Then
                xCombo.SelectedIndex = 0
            End If
            ' The selection captured before the loop is put back. An original index of -1 leaves
            ' the combo with no selected item.
            If pubLenFlag = True Then
                xCombo.SelectedIndex = lngCurSeleted '放置會將選項跳動 2022/11/29
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
End Module
