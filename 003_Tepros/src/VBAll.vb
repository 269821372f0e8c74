''' <summary>
''' Holds the program's shared state and the helpers its forms call, including folder and registry
''' paths, form positions, caption-based control layout, width counting, DataGridView selection and
''' clipboard blocks, Shift-JIS text files, licence and trial checks, and periodic downloads of
''' update and notice files. GetAppPath has to run first, because ProjectSubFolder, RegPathProject
''' and the app data paths it sets are used by nearly every other routine. File helpers share single
''' module-level streams (sw, sr, FileStreamA), so only one file of each kind can be open at a time,
''' and each open must be paired with its close. Many routines report success through the shared
''' flag OkF, which the caller tests right after the call, as GetID does after LoadServerID and
''' LoadComID. GetID gathers the user name and product number from a server file, a machine-wide
''' file or per-user settings, then lets CheckRightUser decide between licensed and trial behaviour.
''' </summary>
Module VBAll

    ''' <summary>
    ''' Folder of the running executable, set by GetAppPath; the server ID file srv.tsd and the
    ''' VerUp.cnd marker are looked for here.
    ''' </summary>
    Public SysPath As String
    ''' <summary>
    ''' Read here only when the updater settings are written in VerUp, and then only if non-empty.
    ''' </summary>
    Public DoriPath As String
    ''' <summary>
    ''' LoadForm(Form) assigns this font to every form it restores, so all such forms share one Font
    ''' instance.
    ''' </summary>
    Public ControlFont As New Font("MS UI Gothic", 9)


    Public Const dgvFrameWidth As Integer = 2

    '    CommonAppDataFolder =   "C:\ProgramData\" & ProjectSubFolder           　ローレベルの設定データ
    '    LocalAppDataFolder =    "C:\Users\ＩＤ名\AppData\Local\" & ProjectSubFolder レベル2以上の設定データ
    '    ユーザー データフォルダ ProgramFilesの下の場合  \Personal                  レベル1の設定データ
    '                                                   Local(Roaming)AppData      それ以外
    '    LocalUserDataFolder                                                       レベル1,2以上に使用
    '                                                                               インポート　エクスポート
    '                                                                               その他、テキスト出力　など
    Public CommonAppDataPath As String
    ''' <summary>
    ''' Per-user data folder; the trial data file lives here, and its parent folder receives the
    ''' downloaded File.dat, Info.dat and VerUp.exe.
    ''' </summary>
    Public LocalAppDataPath As String
    ''' <summary>
    ''' My Documents when the executable sits under Program Files, otherwise the executable's own
    ''' folder; ProgramFolderF records which case applied.
    ''' </summary>
    Public LocalUserDataPath As String

    Public ProjectSubFolder As String
    ''' <summary>
    ''' Full HKEY_CURRENT_USER path ending in a backslash, so SetKeyInt and GetKeyInt can append a
    ''' form name directly as the subkey.
    ''' </summary>
    Public RegPathProject As String

    'コンピュータレベルユーザー
    Public RightUserF As Boolean
    Public UsableA As Boolean    '年度内（契約年度）変更可否
    Public UsableB As Boolean    '試用期間内保存可否
    Public SchoolF As Boolean
    Public SchoolAllUserF As Boolean
    Public ServerF As Boolean

    ''' <summary>
    ''' Filled only by the IDBase = -1 branch of GetID and cleared for licensed users.
    ''' </summary>
    Public LimitDate As String     '試用期間終了日

    ''' <summary>
    ''' Loaded by LoadServerID, LoadComID or GetSetting; CheckRightUser replaces both with the trial
    ''' placeholder when they fail verification.
    ''' </summary>
    Public UserName As String
    Public ProductNo As String
    Public HelpFile As String

    Public LoadIniF As Boolean
    Public ProgramFolderF As Boolean   'Dori用
    ''' <summary>
    ''' Set just before Application.Restart in VerUp, so shutdown code can tell an update restart
    ''' from a normal exit.
    ''' </summary>
    Public RestartF As Boolean

    Public TextF As Boolean            'True,False両方用
    ''' <summary>
    ''' The one writer opened by swOpen; every swWrite* call goes to it, and swClose must follow
    ''' before another swOpen.
    ''' </summary>
    Public sw As System.IO.StreamWriter
    ''' <summary>
    ''' The one reader opened by srOpen, also assigned directly by CheckInfo; srClose releases it.
    ''' </summary>
    Public sr As System.IO.StreamReader

    ''' <summary>
    ''' Shared by PutA and GetA; SaveServerID and LoadServerID open it before calling PutLine or
    ''' GetLine and close it afterwards.
    ''' </summary>
    Public FileStreamA As System.IO.FileStream

    Public PrinterName As String                    '使用中のプリンタ名
    Public PaperSize As System.Drawing.Printing.PaperSize

    ''' <summary>
    ''' True once ComID.dat has been read or written; InputRemoveNo uses it to decide that
    ''' cancelling a registration means deleting that file.
    ''' </summary>
    Private CommonUserF As Boolean

    ''' <summary>
    ''' Must run before any registry, file or licence helper, since they all build paths from the
    ''' values set here; both app data folders are created if absent.
    ''' </summary>
    Public Sub GetAppPath()

        '実行中のアプリケーションの存在するディレクトリを返す
        SysPath = My.Application.Info.DirectoryPath

        ' The same subfolder string is used as the folder under each special folder, as the HKCU
        ' key for SetKeyInt/GetKeyInt and as the application name for GetSetting/SaveSetting.
        ProjectSubFolder = "ZalvoLix\" & "Tepros5"
        RegPathProject = "HKEY_CURRENT_USER\Software\" & ProjectSubFolder & "\"

        Dim Folder As String
        Dim ProgramFolder As String

        Folder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        CommonAppDataPath = System.IO.Path.Combine(Folder, ProjectSubFolder)
        '上記フォルダが存在しないときは作成する
        If Not System.IO.Directory.Exists(CommonAppDataPath) Then
            System.IO.Directory.CreateDirectory(CommonAppDataPath)
        End If

        Folder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        LocalAppDataPath = System.IO.Path.Combine(Folder, ProjectSubFolder)
        '上記フォルダが存在しないときは作成する
        If Not System.IO.Directory.Exists(LocalAppDataPath) Then
            System.IO.Directory.CreateDirectory(LocalAppDataPath)
        End If

        ProgramFolder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        ' InStr returns 1 only when SysPath begins with the Program Files path, i.e. the program
        ' is installed beneath it; a match at any later position does not count.
        If InStr(SysPath, ProgramFolder) = 1 Then
            ' Files under Program Files are normally not writable by ordinary users, so user-level
            ' output goes to My Documents instead.
            LocalUserDataPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ProgramFolderF = True
        Else
            LocalUserDataPath = SysPath
            ProgramFolderF = False
        End If

    End Sub


    ''' <summary>
    ''' The paper's kind by name. Mono reports most sizes as Custom, so there the kind is read from
    ''' the paper's name: "A4" gives A4, "B4 (JIS)" gives B4 and "B4 (ISO)" gives IsoB4.
    ''' </summary>
    Public Function GetPaperKind(ByVal P As System.Drawing.Printing.PaperSize) As String
        Dim Name As String = Replace(P.PaperName, " (JIS)", "")
        If Name.EndsWith(" (ISO)") Then Name = "Iso" & Replace(Name, " (ISO)", "")
        ' Only when Kind is Custom and the adjusted name is a member of PaperKind is the name
        ' returned; otherwise the reported Kind's name is used, so a paper reported as A4 gives
        ' "A4" whatever its PaperName.
        If P.Kind = Printing.PaperKind.Custom And [Enum].IsDefined(GetType(Printing.PaperKind), Name) Then Return Name
        Return P.Kind.ToString
    End Function

    'レジストリ操作 整数の設定
    Public Sub SetKeyInt(ByVal FormName As String, ByVal KeyName As String, ByVal KeyValue As Integer)
        ' Registry.SetValue with a full path creates the subkey when missing, so no prior setup is
        ' needed; an Integer value is stored as a DWORD.
        My.Computer.Registry.SetValue(RegPathProject & FormName, KeyName, CInt(KeyValue))
    End Sub


    'レジストリ操作 整数の取得
    Public Function GetKeyInt(ByVal FormName As String, ByVal KeyName As String, ByVal DefaultValue As Integer) As Integer
        Dim I As Object

        Try
            I = My.Computer.Registry.GetValue(RegPathProject & FormName, KeyName, Nothing)
            If I Is Nothing Then
                Return DefaultValue
            End If
            Return CInt(I)
        Catch
            Return DefaultValue
        End Try
    End Function

    ''' <summary>
    ''' Associates Extension with this executable for the current user, with an open command that
    ''' passes the file path as %1; it acts only when the user has no entry for the extension yet,
    ''' and any registry error is swallowed.
    ''' </summary>
    Public Sub CheckExt(ByVal Extension As String)
        Const AppName As String = "ZalvoLixTepros5"
        Dim ImagePath As String
        Dim CommandLine As String
        ImagePath = """" & Application.ExecutablePath & """ ""%1""" 'オブジェクト
        CommandLine = """" & Application.ExecutablePath & """ ""%1""" '起動属性

        Dim MyUser = Microsoft.Win32.Registry.CurrentUser 'ユーザー
        Dim ExtPath As String
        Dim CmdPath As String

        ExtPath = "Software\Classes\" & Extension
        CmdPath = "Software\Classes\" & AppName & "\shell\open\command"

        Try
            ' A user-level entry already present, whoever owns it, leaves everything unchanged.
            If MyUser.OpenSubKey(ExtPath) Is Nothing Then
                ' With no user-level entry, ClassesRoot shows the machine-wide registration; one
                ' that names a different program id is respected and the method exits without
                ' writing.
                Dim Com = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(Extension)　'コンピュータ
                If Com Is Nothing Then
                Else
                    Dim V1 As String
                    ' GetValue("") reads the key's default value, which holds the program id the
                    ' extension maps to.
                    V1 = Com.GetValue("")
                    Com.Close()
                    If V1 = AppName Then
                    Else
                        Exit Sub
                    End If
                End If

                ' CreateSubKey opens the key when it already exists, so re-running this is
                ' harmless.
                Dim KClass As Microsoft.Win32.RegistryKey = MyUser.CreateSubKey(ExtPath)
                KClass.SetValue("", AppName)
                Dim KCom As Microsoft.Win32.RegistryKey = MyUser.CreateSubKey(CmdPath)
                KCom.SetValue("", CommandLine)
                KClass.Close() : KCom.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    '位置の記録
    Public Sub SaveForm(ByVal Form1 As Form, Optional ByVal FormName As String = Nothing)
        If Form1.WindowState <> FormWindowState.Normal Then Exit Sub
        ' The form's Name is the default registry subkey, matching the default used by
        ' LoadForm(Form).
        If IsNothing(FormName) Then FormName = Form1.Name
        SetKeyInt(FormName, "Left", Form1.Left)
        SetKeyInt(FormName, "Top", Form1.Top)
        SetKeyInt(FormName, "Width", Form1.Width)
        SetKeyInt(FormName, "Height", Form1.Height)
    End Sub

    'テプロス用
    '位置の復元
    Public Sub LoadForm(ByRef Form1 As Form, Optional ByRef FormName As String = Nothing)
        With Form1
            If IsNothing(FormName) Then FormName = .Name
            .Left = GetKeyInt(FormName, "Left", .Left)
            .Top = GetKeyInt(FormName, "Top", .Top)
            ' Fixed-border forms keep their designed size; only resizable ones get a stored width
            ' and height.
            If .FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable Then
                .Width = GetKeyInt(FormName, "Width", .Width)
                .Height = GetKeyInt(FormName, "Height", .Height)
            End If
            ' Manual start position is needed, or the runtime would recentre the form and ignore
            ' the restored Left and Top.
            .StartPosition = FormStartPosition.Manual
            .Font = ControlFont
        End With
    End Sub


    'ドリオス用
    'プリンタプレビューの位置の復元
    Public Sub LoadForm(ByRef ppd1 As PrintPreviewDialog, ByVal FormName As String)
        With ppd1
            .Left = CInt(GetSetting(ProjectSubFolder, FormName, "Left", .Left))
            .Top = CInt(GetSetting(ProjectSubFolder, FormName, "Top", .Top))
            If .FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable Then
                .Width = CInt(GetSetting(ProjectSubFolder, FormName, "Width", .Width))
                .Height = CInt(GetSetting(ProjectSubFolder, FormName, "Height", .Height))
            End If
        End With
    End Sub

    'コントロールを移動・（幅）変更するサブルーチン
    'サイズのカスタマイズには、称については（　）を使用せず、同じ名称の前に　３　０半角スペース３つと全角スペースをふる
    'ともに１００％時、半角スペースは３ドット、全角は６ドット
    'コントロールの文字サイズは、９ポイントにセットしておくこと。ドリオスでは幅を解除し、サイズもポイント解除した
    'チェックボックスはサイズが若干異なり、１％単位であるため隙間を生じる
    'レイアウトを元に戻すため、デフォルトのポイントは固定とすること。デフォルトでも心理表示は１ドット単位であり、小数点の端数はありう
    '各コントロールの半角スペースの数は完全に統一すること　複数行にわたらないこと
    Public Sub AdjustControl(ByVal obj1 As CheckBox, ByRef obj2 As ComboBox, Optional ByRef P As Integer = 1)
        Dim D As String
        Dim Delta As Integer
        Dim Width1 As Integer
        Dim Width2 As Integer
        D = obj1.Text

        ' A marker must exist from P on; with none InStr gives 0 and Mid below receives length -1
        ' and raises an error.
        P = InStr(P, D, "　")
        If P = 1 Then
            Delta = 0
        Else
            ' Delta is converted to Integer with banker's rounding, e.g. Font.Height 12 gives 1.5,
            ' which rounds to 2.
            Delta = obj1.Font.Height / 8  'font size 9Ptで計測(1個ずつ増やすと)
        End If

        ' Measuring relies on obj1 resizing itself to its text (as with AutoSize) each time Text
        ' changes; the original caption is restored below.
        obj1.Text = Mid(D, 1, P - 1)
        Width1 = obj1.Width
        obj2.Left = obj1.Left + Width1 - Delta  '＊＊＊

        P = InStr(P + 1, D, "　")
        obj1.Text = Mid(D, 1, P - 1)
        Width2 = obj1.Width
        obj2.Width = Width2 - Width1  '＊＊＊

        obj1.Text = D
        ' Centres obj2 vertically on obj1, one pixel higher for check boxes, e.g. heights 21 and
        ' 17 give Top = obj1.Top - 2 - 1.
        obj2.Top = obj1.Top - CInt((obj2.Height - obj1.Height) / 2) - 1  '＊＊＊
        P = P + 1

    End Sub

    ''' <summary>
    ''' Same procedure as the CheckBox/ComboBox overload, for a button inside the check box caption.
    ''' </summary>
    Public Sub AdjustControl(ByVal obj1 As CheckBox, ByRef obj2 As Button, Optional ByRef P As Integer = 1)
        Dim D As String
        Dim Delta As Integer
        Dim Width1 As Integer
        Dim Width2 As Integer
        D = obj1.Text

        P = InStr(P, D, "　")
        If P = 1 Then
            Delta = 0
        Else
            Delta = obj1.Font.Height / 8  'font size 9Ptで計測(1個ずつ増やすと)
        End If

        obj1.Text = Mid(D, 1, P - 1)
        Width1 = obj1.Width
        obj2.Left = obj1.Left + Width1 - Delta  '＊＊＊

        P = InStr(P + 1, D, "　")
        obj1.Text = Mid(D, 1, P - 1)
        Width2 = obj1.Width
        obj2.Width = Width2 - Width1  '＊＊＊

        obj1.Text = D
        obj2.Top = obj1.Top - CInt((obj2.Height - obj1.Height) / 2) - 1  '＊＊＊
        P = P + 1

    End Sub

    '各コントロールの半角スペースの数は完全に統一すること　複数行にわたらないこと
    Public Sub AdjustControl(ByVal obj1 As RadioButton, ByRef obj2 As ComboBox, Optional ByRef P As Integer = 1)
        Dim D As String
        Dim Delta As Integer
        Dim Width1 As Integer
        Dim Width2 As Integer
        D = obj1.Text

        P = InStr(P, D, "　")
        If P = 1 Then
            Delta = 0
        Else
            Delta = obj1.Font.Height / 8  'font size 9Ptで計測(1個ずつ増やすと)
        End If

        obj1.Text = Mid(D, 1, P - 1)
        Width1 = obj1.Width
        obj2.Left = obj1.Left + Width1 - Delta  '＊＊＊

        P = InStr(P + 1, D, "　")
        obj1.Text = Mid(D, 1, P - 1)
        Width2 = obj1.Width
        obj2.Width = Width2 - Width1  '＊＊＊

        obj1.Text = D
        obj2.Top = obj1.Top - CInt((obj2.Height - obj1.Height) / 2)
        P = P + 1
    End Sub

    Public Sub AdjustControl(ByVal obj1 As RadioButton, ByRef obj2 As TextBox, Optional ByRef P As Integer = 1)
        Dim D As String
        Dim Delta As Integer
        Dim Width1 As Integer
        Dim Width2 As Integer
        D = obj1.Text

        P = InStr(P, D, "　")
        If P = 1 Then
            Delta = 0
        Else
            Delta = obj1.Font.Height / 8  'font size 9Ptで計測(1個ずつ増やすと)
        End If

        obj1.Text = Mid(D, 1, P - 1)
        Width1 = obj1.Width
        obj2.Left = obj1.Left + Width1 - Delta  '＊＊＊

        P = InStr(P + 1, D, "　")
        obj1.Text = Mid(D, 1, P - 1)
        Width2 = obj1.Width
        obj2.Width = Width2 - Width1  '＊＊＊

        obj1.Text = D
        obj2.Top = obj1.Top - CInt((obj2.Height - obj1.Height) / 2)

        P = P + 1
    End Sub

    ''' <summary>
    ''' Unlike the other overloads, Delta is always applied and is added to Left rather than
    ''' subtracted, and there is no special case for a marker at position 1.
    ''' </summary>
    Public Sub AdjustControl(ByVal obj1 As Label, ByRef obj2 As ComboBox, Optional ByRef P As Integer = 1)
        Dim D As String
        Dim Delta As Integer
        Dim Width1 As Integer
        Dim Width2 As Integer
        D = obj1.Text

        Delta = obj1.Font.Height / 8  'Font Size　９で計測した値

        P = InStr(P, D, "　")
        obj1.Text = Mid(D, 1, P - 1)
        Width1 = obj1.Width

        obj2.Left = obj1.Left + Width1 + Delta  '＊＊＊

        P = InStr(P + 1, D, "　")
        obj1.Text = Mid(D, 1, P - 1)
        Width2 = obj1.Width

        obj2.Width = Width2 - Width1  '＊＊＊

        obj1.Text = D
        obj2.Top = obj1.Top - CInt((obj2.Height - obj1.Height) / 2)
        P = P + 1

    End Sub


    'デザイン用のサンプル文字列（コントロール貼付位置用）を返す
    Public Function GetStringSample(ByVal Len As Integer, Optional ByVal Plus As Integer = 0) As String
        Dim NN As Integer
        NN = Len + Plus
        GetStringSample = StrDup(NN \ 2, "□")
        If NN Mod 2 = 1 Then GetStringSample = GetStringSample & "A"
    End Function

    'データ処理関係
    'カンマ区切りの文字をカンマ区切りで返しAをセットする
    Public Function ReadStr(ByRef A As String) As String
        Dim J As Integer

        J = InStr(A, ",")
        If J = 0 Then
            ReadStr = A
            A = ""
        Else
            ReadStr = Microsoft.VisualBasic.Left(A, J - 1)
            A = Mid(A, J + 1)
        End If
    End Function


    ''' <summary>
    ''' Used by the selection helpers to put bounds in ascending order.
    ''' </summary>
    Public Sub Swap(ByRef A As Integer, ByRef B As Integer)
        Dim D As Integer
        D = A
        A = B
        B = D
    End Sub

    Public Sub Swap(ByRef A As Single, ByRef B As Single)
        Dim D As Single
        D = A
        A = B
        B = D
    End Sub

    Public Sub Swap(ByRef A As String, ByRef B As String)
        Dim D As String
        D = A
        A = B
        B = D
    End Sub

    Public Sub Swap(ByRef A As Boolean, ByRef B As Boolean)
        Dim D As Boolean
        D = A
        A = B
        B = D
    End Sub

    ''' <summary>
    ''' Right-aligns A in exactly L characters, e.g. 5 with L = 3 gives "  5"; text longer than L
    ''' becomes L asterisks, e.g. -123 with L = 3 gives "***".
    ''' </summary>
    Public Function UInt(ByVal A As Integer, ByVal L As Integer) As String

        Dim S As String
        S = A.ToString
        If S.Length > L Then
            Return StrDup(L, "*")
        Else
            Return Right(Space(L) & S, L)
        End If
    End Function

    '半角換算でL以上の場合は切り捨て
    Public Function UStr(ByVal D As String, ByVal L As Integer) As String
        Dim IP As Integer
        Dim I As Integer
        Dim J As Integer
        Dim D1 As String
        Dim D2 As String

        D1 = D & Space(L)
        J = Len(D1)
        I = 0
        UStr = ""
        For IP = 1 To J
            D2 = Mid(D1, IP, 1)
            If Asc(D2) >= 0 Then
                I = I + 1
            Else
                I = I + 2
            End If
            If I > L Then Exit For
            UStr = UStr & D2
        Next IP
    End Function

    ''' <summary>
    ''' Width in half-width units, using the same one-or-two counting rule as UStr, e.g. "AあB" gives
    ''' 4.
    ''' </summary>
    Public Function NLen(ByVal A As String) As Integer
        Dim IP As Integer
        Dim J As Integer
        Dim D As String
        J = Len(A)
        NLen = 0
        For IP = 1 To J
            D = Mid(A, IP, 1)
            If Asc(D) >= 0 Then
                NLen = NLen + 1
            Else
                NLen = NLen + 2
            End If
        Next IP
    End Function


    '値の入力チェック
    Public Sub CheckTextLeave(ByRef Text1 As String, ByVal Min As Integer, ByVal Max As Integer, Optional ByRef A As Integer = 0)
        Dim I As Integer
        I = IVal(Text1)
        If I < Min Then
            A = Min
        ElseIf I > Max Then
            A = Max
        Else
            A = I
        End If
        Text1 = A
    End Sub

    'Val関数　データが空の場合、オーバーフローなどのエラーを発生させない
    Public Function IVal(ByVal A As String) As Integer
        Try
            IVal = CInt(Val(A))
        Catch
            IVal = 0
        End Try
    End Function

    'メッセージ系　タイトル名をテプロスに設定
    Public Sub MsgOkE(ByVal A As String)
        MsgBox(A, MsgBoxStyle.Exclamation, "テプロス")
    End Sub

    Public Sub MsgOkI(ByVal A As String)
        MsgBox(A, MsgBoxStyle.Information, "テプロス")
    End Sub
    ''' <summary>
    ''' These return MsgBoxResult values, which callers compare with MsgBoxResult.Ok or Yes.
    ''' </summary>
    Public Function MsgOKCancel(ByVal A As String) As Integer
        MsgOKCancel = MsgBox(A, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "テプロス")
    End Function

    Public Function MsgYesNoCancel(ByVal A As String) As Integer
        MsgYesNoCancel = MsgBox(A, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "テプロス")
    End Function

    Public Function MsgYesNo(ByVal A As String) As Integer
        MsgYesNo = MsgBox(A, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "テプロス")
    End Function

    'Dori
    'DataGridView用の汎用サブルーチン

    Public Sub SetDGVStyle(ByRef dgv As DataGridView)
        With dgv
            .ColumnHeadersHeight = .Font.Height + 8    'フォント高さ＋８ 210810
            .RowTemplate.Height = .Font.Height + 6           'フォント高さ＋６ フレームが３本
            .AllowUserToAddRows = False '行の追加不許可
            .AllowUserToDeleteRows = False  'この行を消去不許可
            .AllowUserToResizeRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically    'デフォルトの実行モード
            'ユーザーによるサイズ変更
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing '高さ不変
            .TopLeftHeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .TopLeftHeaderCell.Style.WrapMode = DataGridViewTriState.False
            .RowHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.False
        End With
    End Sub


    ''' <summary>
    ''' Returns the outer width a form needs to show the grid: row header plus all columns, plus 17
    ''' when a vertical scroll bar can appear, capped at three quarters of FormMain's client width,
    ''' plus FormMain's border width and 2; e.g. header 40, columns 100 and 200, vertical bars,
    ''' FormMain 816 wide with an 800 client gives 357 + 16 + 2 = 375.
    ''' </summary>
    Public Function GetFormWidth(ByRef dgv As DataGridView) As Integer
        Dim C As Integer
        Dim I As Integer
        With dgv
            C = .ColumnCount
            GetFormWidth = .RowHeadersWidth
            For I = 1 To C
                GetFormWidth = GetFormWidth + .Columns(I - 1).Width
            Next
            Select Case .ScrollBars
                Case System.Windows.Forms.ScrollBars.Both, System.Windows.Forms.ScrollBars.Vertical
                    GetFormWidth = GetFormWidth + 17
            End Select
        End With
        If GetFormWidth > FormMain.ClientSize.Width Then
            GetFormWidth = FormMain.ClientSize.Width * 0.75
        End If

        '実データから、右側のスペースとフォームの境界幅をへらす
        Return GetFormWidth + FormMain.Width - FormMain.ClientSize.Width + 2
    End Function

    '中心軸は、半角スペースも一つとして数える、ただし２以上全角スペースとともに
    Public Function GetCellWidth(ByVal W1 As String, ByVal L2 As Integer) As Integer
        Dim L1 As Integer
        L1 = NLen(W1) + 2 'True幅に対し、前後一半角スペースずつ余裕をもたせる
        If L1 > L2 Then
            GetCellWidth = L1 * CharWidth
        Else
            GetCellWidth = L2 * CharWidth
        End If
    End Function

    ''' <summary>
    ''' Adjusts the selection for a click at X,Y, keeping it when the point lies inside, otherwise
    ''' selecting the clicked cell, whole row, whole column or everything; OkF ends False only for a
    ''' point in empty space beyond the cells.
    ''' </summary>
    Public Sub SetCellPos(ByRef dgv As DataGridView, ByVal X As Integer, ByVal Y As Integer)
        Dim DR As DataGridView.HitTestInfo
        DR = dgv.HitTest(X, Y)
        Dim R, C As Integer      'クリック位置
        Dim R1, C1 As Integer    '選択範囲の先頭
        Dim R2, C2 As Integer    '選択範囲の末尾
        Dim ROW, COL As Integer
        With dgv
            ROW = .RowCount
            COL = .ColumnCount
            ' HitTest returns -1 for header areas and empty space, so after adding 1, R = 0 means
            ' a column header row and C = 0 a row header column.
            R = DR.RowIndex + 1
            C = DR.ColumnIndex + 1
            GetSelectCells(dgv, R1, C1, R2, C2)
            If R > 0 Then
                If C > 0 Then
                    If R < R1 Or R > R2 Or C < C1 Or C > C2 Then
                        .ClearSelection()
                        '座標は左上（０，０）ではじまる
                        .CurrentCell = .Rows(R - 1).Cells(C - 1)　'１つのセル選択
                    End If
                Else '行見出し
                    ' A row counts as already selected only if it lies in R1..R2 and the selection
                    ' spans every column.
                    If R < R1 Or R > R2 Or C1 > 1 Or C2 < COL Then
                        .ClearSelection()
                        '座標は左上（０，０）ではじまる
                        .CurrentCell = .Rows(R - 1).Cells(0)　'１つのセル選択
                        .Rows(R - 1).Selected = True
                    End If
                End If
            Else '列見出し
                If C > 0 Then
                    If R1 > 1 Or R2 < ROW Or C < C1 Or C > C2 Then
                        .ClearSelection()
                        '座標は左上（０，０）ではじまる
                        .CurrentCell = .Rows(0).Cells(C - 1)　'１つのセル選択
                        ' Selects every row of the clicked column, replacing the single cell set
                        ' just above.
                        SetSelectCells(dgv, 1, C, ROW, C)
                    End If
                Else
                    ' The first shown cell is measured, as row 0 or column 0 may be scrolled away.
                    If Y >= .GetCellDisplayRectangle(.FirstDisplayedScrollingColumnIndex, .FirstDisplayedScrollingRowIndex, False).Top Or _
                        X >= .GetCellDisplayRectangle(.FirstDisplayedScrollingColumnIndex, .FirstDisplayedScrollingRowIndex, False).Left Then
                        OkF = False
                        Exit Sub
                    Else
                        ' Selects all only when the current selection does not already cover the
                        ' whole grid.
                        If (R1 > 1) Or (R2 < ROW) Or (C1 > 1) Or (C2 < COL) Then
                            .ClearSelection()
                            '座標は左上（０，０）ではじまる
                            .CurrentCell = .Rows(0).Cells(0)　'１つのセル選択
                            .SelectAll()
                        End If
                    End If
                End If
            End If
        End With
        OkF = True
    End Sub

    '行－－列　複数選択された、先頭セル行・列、末尾セル行・列を求める。１行→１列　複数行→複数列でも可
    Public Sub GetSelectCells(ByVal dgv As DataGridView, ByRef Row1 As Integer, ByRef Col1 As Integer, ByRef Row2 As Integer, ByRef Col2 As Integer)
        Dim CC As Integer
        With dgv
            If .AreAllCellsSelected(True) Then   '全選択されている？
                Row1 = 1
                Row2 = .RowCount
                Col1 = 1
                Col2 = .ColumnCount
            Else
                CC = .GetCellCount(DataGridViewElementStates.Selected) - 1 '選択されたセルの数
                If CC < 0 Then
                    Row1 = .CurrentCell.RowIndex + 1
                    Row2 = Row1
                    Col1 = .CurrentCell.ColumnIndex + 1
                    Col2 = Col1
                Else
                    ' Bounds come from the first and last entries of SelectedCells and are put in
                    ' ascending order with Swap.
                    Row1 = .SelectedCells(0).RowIndex + 1
                    Row2 = .SelectedCells(CC).RowIndex + 1
                    If Row1 > Row2 Then Swap(Row1, Row2)
                    Col1 = .SelectedCells(0).ColumnIndex + 1
                    Col2 = .SelectedCells(CC).ColumnIndex + 1
                    If Col1 > Col2 Then Swap(Col1, Col2)
                End If
            End If
        End With
    End Sub

    '行選択された
    Public Function CheckSelectRow(ByVal dgv As DataGridView) As Boolean
        Try
            Return dgv.Rows(dgv.SelectedCells(0).RowIndex).Selected
        Catch ex As Exception
            Return False
        End Try
    End Function

    '上下行の選択
    Public Sub GetSelectRows(ByVal dgv As DataGridView, ByRef Row1 As Integer, ByRef Row2 As Integer)
        Dim CC As Integer
        With dgv
            If .AreAllCellsSelected(True) Then   '全選択されている？
                Row1 = 1
                Row2 = .RowCount
            Else
                CC = .GetCellCount(DataGridViewElementStates.Selected) - 1 '選択されたセルの数
                Row1 = .SelectedCells(0).RowIndex + 1
                Row2 = .SelectedCells(CC).RowIndex + 1
                If Row1 > Row2 Then Swap(Row1, Row2)
            End If
        End With
    End Sub

    '左右列の選択
    Public Sub GetSelectColumns(ByVal dgv As DataGridView, ByRef Col1 As Integer, ByRef Col2 As Integer)
        Dim CC As Integer
        With dgv
            CC = .GetCellCount(DataGridViewElementStates.Selected) - 1 '選択されたセルの数
            Col1 = .SelectedCells(0).ColumnIndex + 1
            Col2 = .SelectedCells(CC).ColumnIndex + 1
            If Col1 > Col2 Then Swap(Col1, Col2)
        End With
    End Sub


    '行－－列　複数選択をする、先頭行列番号、末尾行列番号を指定する
    '１行→１列　複数行→複数列でも可
    'SetSelectCells(1, 1, .rowcount, .columncount)　先頭行列番号、末尾行列番号を指定する
    Public Sub SetSelectCells(ByRef dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer)
        Dim I As Integer
        Dim J As Integer
        With dgv
            .ClearSelection() '全てクリア
            For J = Row1 To Row2
                For I = Col1 To Col2
                    .Rows(J - 1).Cells(I - 1).Selected = True
                Next I
            Next J
        End With
    End Sub

    Public Sub SetSelectRows(ByRef dgv As DataGridView, ByVal Row1 As Integer, ByVal Row2 As Integer)
        Dim J As Integer
        With dgv
            .ClearSelection() '全てクリア
            ' Switching to RowHeaderSelect lets whole rows be selected, and the mode stays changed
            ' for the grid afterwards.
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect  '行の選択
            For J = Row1 To Row2
                .Rows(J - 1).Selected = True
            Next J
        End With
    End Sub

    'ブロックデータの読み出し
    Public Function GetBlockData(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer) As String
        Dim I As Integer
        Dim J As Integer
        Dim D As String
        Dim E As String
        With dgv
            D = ""
            For J = Row1 To Row2
                E = ""
                For I = Col1 To Col2
                    E = E & vbTab & CStr(.Rows(J - 1).Cells(I - 1).Value)
                Next I
                ' Each field was prefixed with a tab, so Mid(E, 2) drops only the first one.
                E = Mid(E, 2) & vbNewLine
                D = D & E
            Next J
            GetBlockData = D
        End With
    End Function

    'ブロックデータの書き込み
    Public Sub SetBlockData(ByRef dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, ByVal BlockData As String)
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim D As String
        Dim E As String
        Dim F As String
        D = BlockData
        ' A trailing newline guarantees every line, including the last, is found by InStr below;
        ' an empty BlockData thus writes "" into the first cell.
        If Right(D, 2) <> vbNewLine Then D = D & vbNewLine
        E = ""
        J = Row1
        Do
            K = InStr(D, vbNewLine)
            ' Appending a tab means every field, including the last, ends in a tab, so the inner
            ' loop can always cut at one.
            E = Left(D, K - 1) & vbTab
            D = Mid(D, K + 2)
            'ここまでで、Ｅに行データがコピーされている
            I = Col1
            Do
                K = InStr(E, vbTab)
                F = Left(E, K - 1)
                E = Mid(E, K + 1)
                If I <= Col2 Then
                    dgv.Rows(J - 1).Cells(I - 1).Value = F
                    I = I + 1
                End If
            Loop While Len(E) > 0
            J = J + 1
            If J > Row2 Then Exit Do
        Loop While Len(D) > 0
    End Sub

    ''' <summary>
    ''' ClipT holds the text to copy; the clipboard is cleared first and set only for non-empty
    ''' text, since Clipboard.SetText rejects an empty string.
    ''' </summary>
    Public Sub SetClipData()
        My.Computer.Clipboard.Clear() 'クリップボードをクリアする
        If ClipT > "" Then My.Computer.Clipboard.SetText(ClipT)
    End Sub

    ''' <summary>
    ''' Counts clipboard rows into ClipRN and the first row's columns (tabs + 1) into ClipCN and
    ''' keeps the text in ClipT; e.g. "a&lt;Tab&gt;b&lt;Tab&gt;c&lt;CrLf&gt;d&lt;CrLf&gt;" gives 2
    ''' rows and 3 columns, and an empty clipboard gives 1 and 1.
    ''' </summary>
    Public Sub GetClipData()
        'クリップボードの読み込み
        Dim D As String
        Dim E As String
        Dim H As String
        Dim I As Integer
        Dim K As Integer
        Dim J As Integer
        Dim M As Integer
        K = 0：M = 0
        D = My.Computer.Clipboard.GetText
        E = ""
        ' Dropping one trailing newline keeps it from counting as an extra empty row.
        If Right(D, 2) = vbNewLine Then D = Left(D, Len(D) - 2)
        Do
            K = K + 1
            J = InStr(D, vbNewLine)
            If J > 0 Then
                E = E & Left(D, J)
                D = Mid(D, J + 2)
            Else
                E = E & D
                D = ""
            End If
            '列数は１行目に固定する
            If M = 0 Then
                H = E
                Do
                    M = M + 1
                    I = InStr(H, vbTab)
                    If I > 0 Then
                        H = Mid(H, I + 1)
                    Else
                        Exit Do
                    End If
                Loop
            End If
            If Len(D) <= 0 Then Exit Do
        Loop
        ClipT = My.Computer.Clipboard.GetText   'あるかどうか
        ClipRN = K
        ClipCN = M
    End Sub


    '現在の行列入力　nullも指定した形に
    'GetClipData() で求めた場合、列数は１行目に限られることに注意、３列あいていても、４列目が入力されていると、１行目の列数は４
    Public Sub AddNullData(ByRef W As String, ByVal N As Integer)
        Dim D As String
        Dim E As String
        Dim G As String
        Dim J As Integer
        G = ""
        For I As Integer = 1 To N
            G = G & vbTab
        Next

        D = W
        E = ""
        '最後の行末コードを取り除くことにより、正確なデータ数が求まる
        If Right(D, 2) = vbNewLine Then D = Left(D, Len(D) - 2)
        Do While True
            J = InStr(D, vbNewLine)
            If J > 0 Then '改行コード　行末に１つ存在する
                E = E & Left(D, J - 1) & G & vbNewLine
                D = Mid(D, J + 2) '改行コードを取り除く
            Else
                E = E & D & G & vbNewLine
                D = ""
                Exit Do
            End If
        Loop
        W = E
    End Sub

    'ブロックデータの指定領域での一括書き込み
    Public Sub FillData(ByVal dgv As DataGridView, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer, ByVal FillWord As String)
        Dim I As Integer
        Dim J As Integer
        With dgv
            For J = Row1 To Row2
                For I = Col1 To Col2
                    .Rows(J - 1).Cells(I - 1).Value = FillWord
                Next I
            Next J
        End With
    End Sub


    '出力動作　SW
    Public Sub swOpen(ByVal FileNameX As String, Optional ByVal AppendF As Boolean = False)
        ' Shift-JIS text; AppendF False overwrites an existing file, True appends to it.
        sw = New System.IO.StreamWriter(FileNameX, AppendF, System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Public Sub swWrite(ByVal W As String)
        sw.Write(W)
    End Sub

    ''' <summary>
    ''' Each value is followed by a comma, which is the delimiter srReadData reads up to, so written
    ''' values must not contain commas themselves.
    ''' </summary>
    Public Sub swWriteData(ByVal W As Integer)
        sw.Write(W)
        sw.Write(",")
    End Sub

    Public Sub swWriteData(ByVal W As Long)
        sw.Write(W)
        sw.Write(",")
    End Sub


    Public Sub swWriteData(ByVal W As Single)
        sw.Write(W)
        sw.Write(",")
    End Sub

    Public Sub swWriteData(ByVal W As Boolean)
        sw.Write(W)
        sw.Write(",")
    End Sub

    Public Sub swWriteData(ByVal W As String)
        sw.Write(W)
        sw.Write(",")
    End Sub

    Public Sub swWriteLine(ByVal W As String)
        sw.WriteLine(W)
    End Sub

    Public Sub swClose()
        If Not sw Is Nothing Then
            sw.Close()
        End If
    End Sub


    '入力動作       テキスト
    Public Sub srOpen(ByVal FileNameX As String)
        ' Reads with the same Shift-JIS encoding swOpen writes with.
        sr = New System.IO.StreamReader(FileNameX, System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    ''' <summary>
    ''' Reads the next comma-terminated field as text and converts it implicitly, so a field that is
    ''' not a valid number raises a cast error.
    ''' </summary>
    Public Sub srReadData(ByRef A As Integer)
        Dim W As String
        W = ""
        srReadData(W)
        A = W
    End Sub

    Public Sub srReadData(ByRef A As Long)
        Dim W As String
        W = ""
        srReadData(W)
        A = W
    End Sub

    Public Sub srReadData(ByRef A As Single)
        Dim W As String
        W = ""
        srReadData(W)
        A = W
    End Sub

    ''' <summary>
    ''' Converts text such as "True" or "False", which is what swWriteData(Boolean) writes.
    ''' </summary>
    Public Sub srReadData(ByRef A As Boolean)
        Dim W As String
        W = ""
        srReadData(W)
        A = W
    End Sub

    ''' <summary>
    ''' Collects characters up to the next comma, which is consumed and not returned; reaching the
    ''' end first throws a data-broken exception, so the last field of a file must also end in a
    ''' comma. Line breaks are kept as part of the value.
    ''' </summary>
    Public Sub srReadData(ByRef W As String)
        Dim T As Integer
        Dim C As String
        C = ""
        W = ""
        Do
            T = sr.Read
            If T = -1 Then
                Throw New Exception("データが壊れています。")
            End If
            C = ChrW(T)
            If C = "," Then Exit Do
            W = W & C
        Loop
    End Sub

    ''' <summary>
    ''' Throws at end of stream rather than returning Nothing, so a short file surfaces as an
    ''' exception, which LoadComID turns into OkF = False.
    ''' </summary>
    Public Sub srReadLine(ByRef W As String)
        If sr.EndOfStream Then Throw New Exception("データが壊れています。")
        W = sr.ReadLine
    End Sub

    Public Function srReadLine() As String
        If sr.EndOfStream Then Throw New Exception("データが壊れています。")
        Return sr.ReadLine
    End Function

    Public Function srReadToEnd() As String
        Return sr.ReadToEnd
    End Function


    Public Function srEndOfStream() As Boolean
        Return sr.EndOfStream
    End Function

    Public Sub srClose()
        If Not sr Is Nothing Then
            sr.Close()
        End If
    End Sub


    ''' <summary>
    ''' Loads the registration from the server file, else the machine-wide file, else per-user
    ''' settings, verifies it with CheckRightUser and then sets the trial limits and trial message
    ''' for unverified users.
    ''' </summary>
    Public Sub GetID()
        Dim IDRevision As Integer    '#2.30
        Dim IDBase As Integer
        Dim IDDivisor As Integer
        Dim F As String


        LoadServerID()
        If Not OkF Then
            LoadComID()
            If Not OkF Then
                UserName = GetSetting(ProjectSubFolder, "FormProduct", "UN", "")
                ProductNo = GetSetting(ProjectSubFolder, "FormProduct", "PN", "")
            End If
        End If
        CheckRightUser()


        If RightUserF Then
            LimitDate = ""
            UsableA = True
            UsableB = True
        Else
            Dim DataFile As String
            Dim S1 As String
            Dim S2 As String
            Dim S3 As String
            DataFile = ""
            S1 = ""
            S2 = ""
            S3 = ""
            UsableA = False
            UsableB = False
            ' The selector is the literal 8, so the Case 8 values are the ones applied.
            Select Case 8   'ProgramNo
                Case 1
                    IDBase = 30
                    IDRevision = 20158637   '#2.30 計算の簡易化
                    IDDivisor = 73
                    DataFile = "TT.dat"
                    S2 = "時間割の印刷・保存、および一覧表の表示"
                    S3 = "コマの新規割付"
                Case 2
                    IDBase = 30
                    IDRevision = 20153764   '#2.30 計算の簡易化
                    IDDivisor = 89
                    DataFile = "TTN10.dat"
                    S2 = "印刷"
                    S3 = "授業変更の保存"
                Case 3
                    IDBase = 30
                    IDRevision = 20154893   '#2.30 計算の簡易化
                    IDDivisor = 67
                    DataFile = "TTK.dat"
                    S2 = "監督表の印刷・保存・コピー・表コピー"
                    S3 = "監督割の自動作成"
                Case 4
                    IDBase = 30
                    IDRevision = 20156377  '#2.30 計算の簡易化
                    IDDivisor = 43
                    DataFile = "Class.dat"
                    S2 = "クラス分け表の印刷・保存・表コピー、および新番号の割付"
                    S3 = "クラス分け表の作成"
                Case 6
                    S2 = "第６節以降の問題表示、および登録問題の編集"
                Case 8
                    IDBase = 30
                    IDRevision = 20154367
                    IDDivisor = 37
                    DataFile = "Tepros.dat"
                    S2 = "印刷・保存、および登録問題の編集"
                    S3 = "第６節以降の問題表示・選択"
            End Select

            S2 = "体験版です。" & vbNewLine & "体験版では" & S2 & "ができません。" & vbNewLine
            S3 = S3 & "はできません。" & vbNewLine

            ' The trial end is stored in the TD setting as the yyyymmdd digits minus IDRevision,
            ' multiplied by IDDivisor; reading divides by IDDivisor and adds IDRevision back,
            ' which is exact because the stored value is a multiple.
            If IDBase > 0 Then 'ログＩＤあり（レベル１以外）
                Dim Now1 As DateTime
                Dim DateNow1 As String
                Dim DateLimit1 As String
                Dim 源 As Integer
                Now1 = Now()
                DateNow1 = Now1.ToString("yyyy/MM/dd")
                F = GetSetting(ProjectSubFolder, "FormProduct", "TD", "")
                ' First run with no TD setting: the trial data file already present means an
                ' earlier install, so the end is set to yesterday and the trial counts as expired;
                ' otherwise the end is IDBase days ahead and saving is allowed.
                If F = "" Then 'Ver5.01 古いバージョンから読み込むため地域設定に対して非依存　VerUp時に設定ファイルを更新する
                    DataFile = IO.Path.Combine(LocalAppDataPath, DataFile)
                    If Not My.Computer.FileSystem.FileExists(DataFile) Then
                        '年度内（契約年度）保存可否率
                        DateLimit1 = DateAdd(DateInterval.Day, IDBase, Now1).ToString("yyyy/MM/dd")
                        UsableB = True  '試用期間内保存可否率
                    Else
                        DateLimit1 = DateAdd(DateInterval.Day, -1, Now1).ToString("yyyy/MM/dd")
                    End If
                    源 = (CInt(Val(Mid(DateLimit1, 1, 4) & Mid(DateLimit1, 6, 2) & Mid(DateLimit1, 9, 2))) - IDRevision) * IDDivisor
                    SaveSetting(ProjectSubFolder, "FormProduct", "TD", 源.ToString)
                Else
                    源 = Val(F) / IDDivisor + IDRevision
                    ' The date is rebuilt without leading zeros, which IsDate still accepts; a
                    ' setting that does not decode to a valid date leaves saving disabled.
                    DateLimit1 = (源 \ 10000).ToString & "/" & ((源 Mod 10000) \ 100).ToString & "/" & (源 Mod 100).ToString
                    If IsDate(DateLimit1) Then
                        Dim I As Integer    'ログＩＤ　整合性
                        ' Saving stays allowed only while the end date is from 0 to IDBase days
                        ' away, so both a past end and one unusually far ahead disable it.
                        I = DateDiff(DateInterval.Day, Date.Parse(DateNow1), Date.Parse(DateLimit1))
                        If I >= 0 And I <= IDBase Then UsableB = True  '試用期間内保存可否率
                    End If
                End If
                If UsableB Then
                    S1 = S2 & "試用期間は " & DateLimit1 & " までです。" & vbNewLine & "その後は" & S3
                Else
                    S1 = S2 & "試用期間を過ぎたため、" & S3
                End If
            ElseIf IDBase = 0 Then 'デモ版　
                S1 = S2
            ElseIf IDBase = -1 Then
                LimitDate = GetSetting(ProjectSubFolder, "FormProduct", "LD", "")
                LimitDate = ("2013/03/31")
                If LimitDate = "" Then
                    Dim D As Date
                    D = Now()
                    Dim F1 As DateTime
                    F1 = DateAdd(DateInterval.Month, 1, D)
                    LimitDate = F1.ToString
                    LimitDate = Mid(LimitDate, 1, 10)
                    SaveSetting(ProjectSubFolder, "FormProduct", "LD", LimitDate)
                End If
                Dim D1 As DateTime
                D1 = Now()
                If Mid(D1.ToString, 1, 10) <= LimitDate Then
                    UsableA = True
                    UsableB = True
                    S1 = "使用期限は " & LimitDate & " です。" & vbNewLine & "それまでは無料で全機能を使用できます。" & vbNewLine
                Else
                    S1 = S2 & "試用期間を過ぎたため、" & S3
                End If
                Exit Sub
            End If
            ' All trial paths except the IDBase = -1 branch, which exits earlier, end with this
            ' message.
            MsgOkI(S1 & "製品のご購入をお待ちしています。" & vbNewLine & vbNewLine & "すでに製品をご購入されている場合は、［ヘルプ］－［製品の登録］を行ってください。")
        End If
    End Sub

    Public Sub InputProduct()
        FormProduct.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds an expected number from a checksum of UserName's character codes and from digits
    ''' within ProductNo, and accepts the user only when its first 18 characters equal those of
    ''' ProductNo; otherwise the trial identity is set and ServerF cleared.
    ''' </summary>
    Public Sub CheckRightUser()
        Dim I As Integer
        Dim J As Integer
        Dim J1 As Integer
        Dim J2 As Integer
        Dim K As Integer
        Dim D As String

        D = "0805-1382"
        RightUserF = False
        SchoolF = False
        SchoolAllUserF = False
        K = UserName.Length
        If K > 0 Then
            J = 0
            For I = 1 To K
                J = J + Asc(Mid(UserName, I, 1))
            Next I
            If J < 0 Then J = -J
            J1 = Val(Mid(ProductNo, 19, 1))
            ' Digit 19 of the product number selects a school licence (2 or 3), and 3 also sets
            ' SchoolAllUserF below.
            If J1 = 2 Or J1 = 3 Then SchoolF = True
            If Left(ProductNo, 4) = "0210" Then
                J2 = J1
            Else
                J2 = 0
            End If
            J = (Val(Mid(ProductNo, 6, 4)) + J Mod 10000 + J2) * 7193 Mod 10000
            D = D & "-" & Right("0000" & J.ToString, 4)
            J = ((Val(Mid(ProductNo, 7, 3)) * J1 + Val(Mid(ProductNo, 22, 3))) * 367 Mod 1000) * 10 + J1
            D = D & "-" & Right("0000" & J.ToString, 4)

            If Mid(D, 1, 18) = Mid(ProductNo, 1, 18) Then  'レベル１　全学校　制限なし
                RightUserF = True
                If Mid(ProductNo, 19, 1) = "3" Then SchoolAllUserF = True
                Exit Sub
            End If
        End If
        ServerF = False
        UserName = "体験ユーザー"
        ProductNo = ""
    End Sub

    ''' <summary>
    ''' Builds the licence notice for the current user; IniF chooses the "has just been registered"
    ''' wording over "is registered", and SchoolF chooses school or personal terms.
    ''' </summary>
    Public Function MessRightUser(ByVal IniF As Boolean) As String
        Dim D As String
        Dim S1 As String
        Dim S2 As String
        D = "「" & UserName & "」"
        S1 = ""
        S2 = ""
        If SchoolF Then
            S1 = "学校"
            S2 = D & "に勤務する教職員が、その校舎内においてのみ、本製品を使用できます。"
        Else
            S1 = "個人"
            S2 = D & "様ご本人のみが、本製品を使用できます。"
        End If
        MessRightUser = "本製品は" & S1 & "ライセンスとして、" & D & "様に正規登録"
        If IniF Then
            MessRightUser = MessRightUser & "されました。"
        Else
            MessRightUser = MessRightUser & "されています。"
        End If
        MessRightUser = MessRightUser & vbNewLine & S2
    End Function

    ''' <summary>
    ''' The user must type 9999; an empty or cancelled input leaves OkF False. The stored ID is
    ''' removed from where it was loaded (server file, machine-wide file or per-user settings), and
    ''' a failed delete exits with OkF False and the state unchanged.
    ''' </summary>
    Public Sub InputRemoveNo()
        Dim S As String
        OkF = False
        S = InputBox("製品の登録を取り消す場合は、9999を入力してください。" & vbNewLine & _
                     "製品の登録を取り消すと、体験版となります。", "テプロス")
        Select Case S
            Case ""
                Exit Sub
            Case "9999"
                If ServerF Then
                    DeleteServerID()
                    If Not OkF Then Exit Sub
                ElseIf CommonUserF Then
                    DeleteComID()
                    If Not OkF Then Exit Sub
                Else
                    SaveSetting(ProjectSubFolder, "FormProduct", "UN", "")
                    SaveSetting(ProjectSubFolder, "FormProduct", "PN", "")
                End If
                RightUserF = False
                SchoolF = False
                SchoolAllUserF = False
                ServerF = False
                UsableA = False
                UserName = "体験ユーザー"
                ProductNo = ""
                MsgOkI("製品の登録を取り消しました。")
                OkF = True
        End Select
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the trial data file and the registry tree under
    ''' Software\ProjectSubFolder, which holds the SetKeyInt values; the GetSetting/SaveSetting
    ''' values sit under the VB and VBA Program Settings key instead. End then stops the process
    ''' without the usual form closing.
    ''' </summary>
    Public Sub InitEnv()
        Dim D As Integer
        Dim File As String
        File = ""
        D = MsgYesNo("使用環境を初期化します。" & vbNewLine & "実行後にテプロスは強制終了します。" & vbNewLine & _
                          "使用環境を初期化しますか？")
        If D = MsgBoxResult.Yes Then
            Select Case 8   'ProgramNo
                Case 1
                    File = "TT.dat"
                Case 2
                    File = "TTN10.dat"
                Case 3
                    File = "TTK.dat"
                Case 4
                    File = "Class.dat"
                Case 6
                    File = "DoriosR.dat"
                Case 8
                    File = "Tepros.dat"
            End Select
            Try
                Dim F As String
                F = IO.Path.Combine(LocalAppDataPath, File)
                If My.Computer.FileSystem.FileExists(F) Then My.Computer.FileSystem.DeleteFile(F)
                My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\" & ProjectSubFolder)
            Catch ex As Exception
            End Try
            MsgOkI("使用環境を初期化しました。" & vbNewLine & "テプロスを強制終了します。")
            End
        End If
    End Sub

    'ServerID
    Public Sub SaveServerID()
        Dim File As String
        Dim F As System.DateTime
        File = IO.Path.Combine(SysPath, "srv.tsd")
        F = DateTime.Now
        Try
            OkF = False
            ' File.Delete does nothing when the file is absent, so a first save works too.
            System.IO.File.Delete(File)
            FileStreamA = New System.IO.FileStream(File, IO.FileMode.Create, IO.FileAccess.Write)
            PutLine(F.ToString)
            PutLine(UserName)
            PutLine(ProductNo)
            FileStreamA.Close()
            System.IO.File.SetCreationTime(File, F)
            System.IO.File.SetAttributes(File, IO.FileAttributes.Hidden)
            OkF = True
        Catch ex As System.UnauthorizedAccessException
            MsgOkE(SysPath & " にアクセス許可がないため、登録できません。")
        Finally
            If Not FileStreamA Is Nothing Then FileStreamA.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the ID only when the stored timestamp text equals the file's creation time as text;
    ''' ToString drops the milliseconds on both sides, and both ends must use the same date format
    ''' for the texts to match.
    ''' </summary>
    Public Sub LoadServerID()
        Dim File As String
        Dim S As String
        File = IO.Path.Combine(SysPath, "srv.tsd")
        S = ""
        Try
            FileStreamA = New System.IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
            S = GetLine()
            UserName = GetLine()
            ProductNo = GetLine()
            FileStreamA.Close()
            If S = System.IO.File.GetCreationTime(File).ToString Then
                ServerF = True
                OkF = True
            Else
                UserName = ""
                ProductNo = ""
                ServerF = False
                OkF = False
            End If
        Catch
            If Not FileStreamA Is Nothing Then FileStreamA.Close()
            OkF = False
        End Try
    End Sub

    ''' <summary>
    ''' Only access denial is caught and reported; other delete errors, such as a missing file,
    ''' propagate to the caller.
    ''' </summary>
    Public Sub DeleteServerID()
        Dim File As String
        File = IO.Path.Combine(SysPath, "srv.tsd")
        Try
            OkF = False
            My.Computer.FileSystem.DeleteFile(File)
            OkF = True
        Catch ex As System.UnauthorizedAccessException
            MsgOkE(SysPath & " にアクセス許可がないため、製品の取消はできません。")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the length, then each character's Asc code, each as a masked 4-byte integer; GetLine
    ''' reads the same layout back.
    ''' </summary>
    Public Sub PutLine(ByVal W As String)
        Dim I As Integer
        Dim J As Integer
        J = Len(W)
        PutA(J)
        For I = 1 To J
            PutA(Asc(Mid(W, I, 1)))
        Next
    End Sub

    Public Function GetLine() As String
        Dim I As Integer
        Dim J As Integer
        GetLine = ""
        J = GetA()
        For I = 1 To J
            ' Chr reverses the Asc codes written by PutLine, including double-byte values.
            GetLine = GetLine & (Chr(GetA()))
        Next
    End Function

    Private Sub PutA(ByVal A As Integer)
        Dim byteArray(3) As Byte
        ' XOR with the same constant on write and read restores the original value, since applying
        ' it twice cancels out.
        A = A Xor -1431655766
        byteArray = System.BitConverter.GetBytes(A)
        FileStreamA.Write(byteArray, 0, 4)
    End Sub

    Private Function GetA() As Integer
        Dim byteArray(3) As Byte

        FileStreamA.Read(byteArray, 0, 4)
        GetA = System.BitConverter.ToInt32(byteArray, 0)
        GetA = GetA Xor -1431655766
    End Function

    'CommonUserID
    Public Sub SaveComID()
        Dim File As String
        File = IO.Path.Combine(CommonAppDataPath, "ComID.dat")
        Try
            swOpen(File)
            swWriteLine("5.03")
            swWriteLine(UserName)
            swWriteLine(ProductNo)
            swClose()
            CommonUserF = True
            OkF = True
        Catch
            swClose()
            OkF = False
        End Try
    End Sub

    Private Sub LoadComID()
        Dim File As String
        Dim V As String
        File = IO.Path.Combine(CommonAppDataPath, "ComID.dat")
        V = ""
        Try
            srOpen(File)
            ' The first line is read only to move past it; its content is not checked.
            V = srReadLine()
            UserName = srReadLine()
            ProductNo = srReadLine()
            srClose()
            CommonUserF = True
            OkF = True
        Catch
            srClose()
            OkF = False
        End Try
    End Sub

    Public Sub DeleteComID()
        Dim File As String
        File = IO.Path.Combine(CommonAppDataPath, "ComID.dat")
        Try
            OkF = False
            My.Computer.FileSystem.DeleteFile(File)
            CommonUserF = False
            OkF = True
        Catch ex As System.UnauthorizedAccessException
            MsgOkE("管理者権限がないため、製品の取消はできません。")
        End Try
    End Sub


    Public Sub DisplayVersion()
        FormVersion.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs two independent periodic checks, each in its own Try so one failing cannot skip the
    ''' other, then always applies the stored user condition; e.g. a last check 40 days ago with
    ''' Interval 30 triggers a check.
    ''' </summary>
    Public Sub StartVerUp()
        Dim StartUpF As Boolean
        Dim D1 As Long
        Dim D2 As Integer
        Try
            ' The settings come back as strings and are converted implicitly to Boolean and
            ' Integer; a bad value throws and just skips that check.
            StartUpF = GetSetting(ProjectSubFolder, "VerUp", "StartVerUpF", "True")
            If StartUpF Then

                Dim S1 As String

                S1 = GetSetting(ProjectSubFolder, "VerUp", "Confirmed", "2019/07/01") '最後に情報を見た日

                Dim Now1 As DateTime
                Dim DateNow1 As String
                Now1 = Now()
                DateNow1 = Now1.ToString("yyyy/MM/dd")
                D1 = DateDiff(DateInterval.Day, Date.Parse(S1), Date.Parse(DateNow1))

                D2 = GetSetting(ProjectSubFolder, "VerUp", "Interval", "30")
                If D1 >= D2 Then
                    ' Recording today before VerUp runs means a failed download still waits a full
                    ' interval before retrying.
                    SaveSetting(ProjectSubFolder, "VerUp", "Confirmed", DateNow1)
                    VerUp(True)
                End If

            End If
        Catch ex As Exception
        End Try


        Try
            Dim S1 As String
            S1 = GetSetting(ProjectSubFolder, "Info", "LastDay", "2022/10/01")

            Dim Now1 As DateTime
            Dim DateNow1 As String
            Now1 = Now()
            DateNow1 = Now1.ToString("yyyy/MM/dd")
            D1 = DateDiff(DateInterval.Day, Date.Parse(S1), Date.Parse(DateNow1))

            D2 = GetSetting(ProjectSubFolder, "Info", "Interval", "30")
            If D1 >= D2 Then
                SaveSetting(ProjectSubFolder, "Info", "LastDay", DateNow1)
                CheckInfo()
            End If
        Catch ex As Exception
        End Try

        CheckUserCond()

    End Sub

    ''' <summary>
    ''' Downloads File.dat, compares the revision of the running version with the one it lists and,
    ''' on confirmation, hands over to an updater; with StartUpF True, failures and up-to-date
    ''' results are silent.
    ''' </summary>
    Public Sub VerUp(ByVal StartUpF As Boolean)
        Dim D1 As String '現在のrevision Ver
        Dim D2 As String  'DLしたファイルdat内記載のRevision Ver
        Dim D3 As Integer '現在のrevision
        Dim D4 As String
        Dim D5 As Integer 'dat内記載のRevision
        Dim SysFolder As String

        ' Parent of LocalAppDataPath, so the downloaded files sit one level above the per-user
        ' program folder.
        SysFolder = IO.Path.GetDirectoryName(LocalAppDataPath)
        D1 = My.Application.Info.Version.ToString
        D2 = ""

        D4 = IO.Path.Combine(SysFolder, "File.dat")

        Try
            My.Computer.Network.DownloadFile("http://www.zalvolix.example/VerUp/Tepros5/File.dat", D4, "", "", False, 3000, True)
        Catch ex As Exception
            If StartUpF = False Then
                MsgOkE("更新ファイルにアクセスできません。")
            End If
            Exit Sub
        End Try

        Try
            srOpen(D4)
            D2 = srReadLine() 'Ver

            'Revisionを含むページがあればその位置情報を記載
            D2 = srReadLine()

            srClose()
        Catch ex As Exception
            srClose()
            If StartUpF = False Then
                MsgOkE("更新ファイルの読み取りに失敗しました。")
            End If
            Exit Sub
        End Try

        SaveSetting(ProjectSubFolder, "VerUp", "Confirmed", Now().ToString("yyyy/MM/dd"))


        D3 = GetRevision(D1)
        D5 = GetRevision(D2)
        Dim ReturnValue As Integer
        Dim D As String

        If D3 < D5 Then
            D = "現在のバージョンは " & D1 & " です。" & vbNewLine & _
                "新しいバージョンは " & D2 & " です。" & vbNewLine & _
                "バージョンアップを実行しますか？"
            If StartUpF Then
                D = D & vbNewLine & vbNewLine & "起動時の最新版の確認を中止するときは、［ヘルプ］―［起動時に最新版を確認］のチェックをはずしてください。"
            End If
            ReturnValue = MsgOKCancel(D)
        Else
            If StartUpF Then Exit Sub
            ' Equal revisions still offer an update when the VerUp.cnd marker exists beside the
            ' executable.
            If D3 = D5 Then
                D4 = IO.Path.Combine(SysPath, "VerUp.cnd")
                If System.IO.File.Exists(D4) Then
                    D = "更新されていないファイルがあります。" & vbNewLine & _
                        "バージョンアップを実行しますか？"
                    ReturnValue = MsgOKCancel(D)
                Else
                    MsgOkI("この製品は最新版です。")
                    Exit Sub
                End If
            Else
                MsgOkI("この製品は最新版です。")
                Exit Sub
            End If

        End If

        If ReturnValue = MsgBoxResult.Ok Then
            ' These settings are the updater's input, written under a fixed application name;
            ' ExeOkF starts "False", so only the updater setting it to True leads to a restart.
            SaveSetting("ZalvoLix", "VerUp", "AppName", "テプロス")
            SaveSetting("ZalvoLix", "VerUp", "ProjectName", "Tepros5")
            SaveSetting("ZalvoLix", "VerUp", "AssemblyName", My.Application.Info.AssemblyName & ".exe")
            SaveSetting("ZalvoLix", "VerUp", "SysPath", SysPath)
            If DoriPath > "" Then SaveSetting("ZalvoLix", "VerUp", "DoriPath", DoriPath)
            SaveSetting("ZalvoLix", "VerUp", "ExeOkF", "False")
            SaveSetting("ZalvoLix", "VerUp", "ProjectNo", 8.ToString)
            SaveSetting("ZalvoLix", "VerUp", "Version", My.Application.Info.Version.ToString)
            Dim I As Integer
            ' UserNo encodes the licence: 0 trial, 1 personal, 2 school, 3 school for all users.
            If Not RightUserF Then
                I = 0
            ElseIf Not SchoolF Then
                I = 1
            ElseIf Not SchoolAllUserF Then
                I = 2
            Else
                I = 3
            End If
            SaveSetting("ZalvoLix", "VerUp", "UserNo", I.ToString)

            D4 = IO.Path.Combine(SysFolder, "VerUp.exe")
            Try
                ' The updater is run elevated, so it is fetched only over HTTPS, which checks the
                ' server's certificate and host and keeps the file from being changed on the way.
                My.Computer.Network.DownloadFile("https://www.zalvolix.example/VerUp/VerUp.exe", D4, "", "", False, 3000, True)
            Catch ex As Exception
                If StartUpF = False Then
                    MsgOkE("更新プログラムをダウンロードできません。")
                End If
                Exit Sub
            End Try

            Dim p As New System.Diagnostics.Process()
            p.StartInfo.FileName = IO.Path.Combine(SysFolder, "VerUp.exe")
            ' RunAs requests elevation; a declined prompt makes Start throw Win32Exception, which
            ' the Catch below ignores.
            p.StartInfo.Verb = "RunAs"

            Try
                p.Start()
                ' Waits so ExeOkF is read only after the updater has finished.
                p.WaitForExit()
                p.Close()
                Dim ExeEnd As Boolean
                ExeEnd = GetSetting("ZalvoLix", "VerUp", "ExeOkF", "False")
                If ExeEnd Then
                    If StartUpF Then
                        RestartF = True
                        Application.Restart()
                    Else
                        MsgOkI("テプロスを終了し、再度実行してください。")
                    End If
                End If

            Catch ex As System.ComponentModel.Win32Exception
            End Try
        End If


    End Sub

    Private Function GetRevision(ByVal W As String) As Integer
        Try
            Dim I As Integer
            I = InStr(W, ".")
            I = InStr(I + 1, W, ".")
            I = InStr(I + 1, W, ".")
            GetRevision = CInt(Mid(W, I + 1))
        Catch ex As Exception
            GetRevision = 0
        End Try
    End Function

    Private Sub CheckInfo()
        Dim SysFolder As String
        Dim File As String
        Dim S1 As String
        Dim D As String

        SysFolder = IO.Path.GetDirectoryName(LocalAppDataPath)
        File = IO.Path.Combine(SysFolder, "Info.dat")
        D = ""
        S1 = ""

        Try
            My.Computer.Network.DownloadFile("http://www.zalvolix.example/VerUp/Tepros5/Info.dat", File, "", "", False, 1000, True)
        Catch ex As Exception
            Exit Sub
        End Try

        Dim I As Integer
        Dim J, K, L As Integer
        Dim UserBit As Integer
        Dim P As Boolean
        Dim T As String
        Dim T1, T2 As String
        Dim IN01F As Boolean
        Dim ID01F As Boolean
        Dim UC01F As Boolean
        Dim VD01F As Boolean
        Dim OrgNo As Integer

        I = GetSetting(ProjectSubFolder, "Info", "DisplayedNo", "0")

        ' UserBit is one bit per licence kind: 1 personal, 2 school, 4 school for all users, 8
        ' trial.
        If RightUserF Then
            If SchoolF Then
                If SchoolAllUserF Then
                    UserBit = 4
                Else
                    UserBit = 2
                End If
            Else
                UserBit = 1
            End If
        Else
            UserBit = 8
        End If

        Try
            Dim F As String
            sr = New System.IO.StreamReader(File)
            While Not sr.EndOfStream
                T = sr.ReadLine
                If T = "" Then Exit While
                J = InStr(T, ",")
                K = CInt(Mid(T, 1, J - 1))     'K:Info-No
                If K <= I Then Exit While
                T = Mid(T, J + 1)
                J = InStr(T, ",")
                L = CInt(Mid(T, 1, J - 1))      'L:ProductNo
                P = False
                ' A target of 0 or more is a bit mask tested against UserBit; a negative target
                ' addresses one user, whose product number must end in its absolute value.
                If L >= 0 Then
                    If (L And UserBit) > 0 Then P = True
                Else
                    F = CStr(-L)
                    If F = Right(ProductNo, 4) Then P = True
                End If
                If P Then
                    T1 = Mid(T, J + 1)
                    ' Text starting with "#" is a directive, two letters then a separator, with
                    ' the value from character 5; only the first of each kind counts, e.g. for HP
                    ' the first link is the one opened.
                    If Left(T1, 1) = "#" Then
                        T2 = Mid(T1, 2, 2)
                        Dim RT As String
                        RT = Mid(T1, 5)
                        Select Case T2
                            Case "HP"
                                If S1 = "" Then S1 = RT
                            Case "IN"
                                If Not IN01F Then
                                    OrgNo = CInt(RT)
                                    IN01F = True
                                End If
                            Case "ID"
                                If Not ID01F Then
                                    SaveSetting(ProjectSubFolder, "Info", "Interval", RT)
                                    ID01F = True
                                End If
                            Case "VD"
                                If Not VD01F Then
                                    SaveSetting(ProjectSubFolder, "VerUp", "Interval", RT)
                                    VD01F = True
                                End If
                            Case "UC"
                                ' User-condition directives act only on lines aimed at one product
                                ' number; codes 91 and 92 also set a daily info interval, and 55
                                ' clears the condition.
                                If L < 0 And Not UC01F Then
                                    Select Case RT
                                        Case "91"
                                            SaveSetting(ProjectSubFolder, "Info", "UCond", "1")
                                            SaveSetting(ProjectSubFolder, "Info", "Interval", "1")
                                            UC01F = True
                                        Case "92"
                                            SaveSetting(ProjectSubFolder, "Info", "UCond", "2")
                                            SaveSetting(ProjectSubFolder, "Info", "Interval", "1")
                                            UC01F = True
                                        Case "99"
                                            SaveSetting(ProjectSubFolder, "Info", "UCond", "9")
                                            UC01F = True
                                        Case "55"
                                            SaveSetting(ProjectSubFolder, "Info", "UCond", "0")
                                            UC01F = True
                                    End Select
                                End If

                        End Select

                    Else
                        ' Plain text from all matching lines is collected and shown together in
                        ' one message.
                        D = D & T1 & vbNewLine
                    End If
                    ' The number recorded as displayed is the IN value when that came first, else
                    ' the number of the first matching line.
                    If OrgNo = 0 Then OrgNo = K
                End If
            End While
            srClose()
        Catch ex As Exception
            srClose()
            Exit Sub
        End Try

        If OrgNo > 0 Then SaveSetting(ProjectSubFolder, "Info", "DisplayedNo", OrgNo.ToString)
        If D.Length > 0 Then MsgOkI(D)
        If S1.Length > 0 Then
            ' Only http or https values are opened with Process.Start; other values are ignored.
            If S1.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Or S1.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                Try
                    System.Diagnostics.Process.Start(S1)
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any positive stored condition ends the program via End after the message; condition 9 ends
    ''' it without a message, and errors reading the setting are ignored.
    ''' </summary>
    Private Sub CheckUserCond()
        Dim I As Integer
        Try
            I = GetSetting(ProjectSubFolder, "Info", "UCond", "0")
            If I > 0 Then
                Select Case I
                    Case 1
                        MsgOkE("料金が未納です。")
                    Case 2
                        MsgOkE("ユーザー確認が必要です。")
                    Case 9
                        '保守終了
                End Select
                If I > 0 Then End
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An exception whose message is exactly "TTD" is ignored; any other is reported with the
    ''' version, message and stack trace, which are copied to the clipboard first so they can be
    ''' pasted into a report.
    ''' </summary>
    Public Sub SystemError(ByVal ex As Exception)
        Dim D As String
        Dim E As String
        D = ""
        Select Case ex.Message
            Case "TTD"
                Exit Sub
            Case Else
                E = "テプロス Ver " & My.Application.Info.Version.ToString & vbNewLine

                D = E & ex.Message & vbNewLine & ex.StackTrace & vbNewLine
                My.Computer.Clipboard.SetText(D)
                MsgBox("予期せぬエラーが発生しました。" & vbNewLine & _
                       "現在編集中のデータは壊れた可能性があります。" & vbNewLine & _
                       "大変ご迷惑をおかけし、誠に申し訳ございません。" & vbNewLine & _
                       "なお、下記のエラー内容とエラーの起きるまでの作業手順を" & vbNewLine & _
                       "　　メールアドレス: support@zalvolix.example" & vbNewLine & _
                       "まで、お知らせ頂ければ幸いです。" & vbNewLine & _
                       "（下記の内容はクリップボードにコピーされていますので、メール本文中においてCtrl＋Ｖキーで貼り付けできます。）" & vbNewLine & _
                       vbNewLine & D, MsgBoxStyle.OkOnly, "テプロス")
        End Select
    End Sub


End Module
