Namespace 環境設定
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 環境設定ダイアログ
    Inherits 共有ダイアログ

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblサーバーのアドレス = New TextEditor.CustomLabel()
        Me.btnキャンセル = New TextEditor.CustomButton()
        Me.btnOK = New TextEditor.CustomButton()
        Me.tab環境設定 = New TextEditor.CustomTabControl()
        Me.pge表示 = New System.Windows.Forms.TabPage()
        Me.chkツールバーを表示する = New TextEditor.CustomCheckBox()
        Me.CustomGroupBox1 = New TextEditor.CustomGroupBox()
        Me.chk改行を表示する = New TextEditor.CustomCheckBox()
        Me.chkEOFを表示する = New TextEditor.CustomCheckBox()
        Me.chk全角スペースを表示する = New TextEditor.CustomCheckBox()
        Me.chk半角スペースを表示する = New TextEditor.CustomCheckBox()
        Me.chkタブを表示する = New TextEditor.CustomCheckBox()
        Me.chkメッセージを常に表示する = New TextEditor.CustomCheckBox()
        Me.chkルーラーを表示する = New TextEditor.CustomCheckBox()
        Me.chk行番号を表示する = New TextEditor.CustomCheckBox()
        Me.chk右端で折り返す = New TextEditor.CustomCheckBox()
        Me.lbl行間の単位 = New TextEditor.CustomLabel()
        Me.lblタブ幅の単位 = New TextEditor.CustomLabel()
        Me.chk行の変更状況を表示する = New TextEditor.CustomCheckBox()
        Me.upd行間 = New TextEditor.整数上下ボックス()
        Me.lbl行間 = New TextEditor.CustomLabel()
        Me.lblタブ幅 = New TextEditor.CustomLabel()
        Me.updタブ幅 = New TextEditor.整数上下ボックス()
        Me.chk対応する括弧を強調する = New TextEditor.CustomCheckBox()
        Me.chkカーソル行に下線を表示する = New TextEditor.CustomCheckBox()
        Me.lblフォントサイズの単位 = New TextEditor.CustomLabel()
        Me.lblフォントサイズ = New TextEditor.CustomLabel()
        Me.lblフォント = New TextEditor.CustomLabel()
        Me.cboフォントサイズ = New フォントサイズ選択ボックス()
        Me.cboフォント名 = New フォント名選択ボックス()
        Me.pge検索 = New System.Windows.Forms.TabPage()
        Me.lbl定型置換 = New TextEditor.CustomLabel()
        Me.lblWeb検索のURLの説明 = New TextEditor.CustomLabel()
        Me.txtWeb検索のURL = New TextEditor.CustomTextBox()
        Me.lblWeb検索のURL = New TextEditor.CustomLabel()
        Me.txt定型置換パターン = New TextEditor.CustomTextBox()
        Me.lbl定型置換パターン = New TextEditor.CustomLabel()
        Me.txt定型検索パターン = New TextEditor.CustomTextBox()
        Me.lbl定型検索パターン = New TextEditor.CustomLabel()
        Me.pgeコマンド = New System.Windows.Forms.TabPage()
        Me.pnlコマンド = New コマンドコンテナー()
        Me.pgeLaTeX = New System.Windows.Forms.TabPage()
        Me.CustomLabel1 = New TextEditor.CustomLabel()
        Me.lblサーバーのポート番号 = New TextEditor.CustomLabel()
        Me.chkリモートで実行する = New TextEditor.CustomCheckBox()
        Me.cboサーバーのポート番号 = New TextEditor.整数選択ボックス()
        Me.lbl既定のLaTeXエンジン = New TextEditor.CustomLabel()
        Me.txtパスワード = New TextEditor.CustomTextBox()
        Me.cbo既定のLaTeXエンジン = New LaTeXエンジン選択ボックス()
        Me.lblパスワード = New TextEditor.CustomLabel()
        Me.chkメッセージに警告を含める = New TextEditor.CustomCheckBox()
        Me.cboサーバーのアドレス = New TextEditor.CustomComboBox()
        Me.chkkanjiにファイルの文字コードを指定する = New TextEditor.CustomCheckBox()
        Me.chkDVIファイルを削除する = New TextEditor.CustomCheckBox()
        Me.tabその他 = New System.Windows.Forms.TabPage()
        Me.lbl既定の改行コード = New TextEditor.CustomLabel()
        Me.cbo既定の改行コード = New 改行コード選択ボックス()
        Me.lbl既定の文字コード = New TextEditor.CustomLabel()
        Me.cbo既定の文字コード = New 文字コード選択ボックス()
        Me.lbl初期フォルダーの説明 = New TextEditor.CustomLabel()
        Me.btn初期フォルダー = New TextEditor.CustomButton()
        Me.txt初期フォルダー = New TextEditor.CustomTextBox()
        Me.lbl初期フォルダー = New TextEditor.CustomLabel()
        Me.btn引数の説明 = New TextEditor.CustomButton()
        Me.tab環境設定.SuspendLayout()
        Me.pge表示.SuspendLayout()
        Me.CustomGroupBox1.SuspendLayout()
        Me.pge検索.SuspendLayout()
        Me.pgeコマンド.SuspendLayout()
        Me.pgeLaTeX.SuspendLayout()
        Me.tabその他.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblサーバーのアドレス
        '
        Me.lblサーバーのアドレス.AutoSize = True
        Me.lblサーバーのアドレス.Location = New System.Drawing.Point(40, 163)
        Me.lblサーバーのアドレス.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblサーバーのアドレス.Name = "lblサーバーのアドレス"
        Me.lblサーバーのアドレス.Size = New System.Drawing.Size(92, 15)
        Me.lblサーバーのアドレス.TabIndex = 6
        Me.lblサーバーのアドレス.Text = "サーバーのアドレス"
        '
        'btnキャンセル
        '
        Me.btnキャンセル.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnキャンセル.Location = New System.Drawing.Point(454, 315)
        Me.btnキャンセル.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.btnキャンセル.Name = "btnキャンセル"
        Me.btnキャンセル.Size = New System.Drawing.Size(100, 28)
        Me.btnキャンセル.TabIndex = 1
        Me.btnキャンセル.Text = "キャンセル"
        Me.btnキャンセル.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(348, 315)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 28)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tab環境設定
        '
        Me.tab環境設定.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tab環境設定.Controls.Add(Me.pge表示)
        Me.tab環境設定.Controls.Add(Me.pge検索)
        Me.tab環境設定.Controls.Add(Me.pgeコマンド)
        Me.tab環境設定.Controls.Add(Me.pgeLaTeX)
        Me.tab環境設定.Controls.Add(Me.tabその他)
        Me.tab環境設定.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tab環境設定.Location = New System.Drawing.Point(7, 8)
        Me.tab環境設定.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.tab環境設定.Name = "tab環境設定"
        Me.tab環境設定.SelectedIndex = 0
        Me.tab環境設定.Size = New System.Drawing.Size(550, 301)
        Me.tab環境設定.TabIndex = 2
        '
        'pge表示
        '
        Me.pge表示.Controls.Add(Me.chkツールバーを表示する)
        Me.pge表示.Controls.Add(Me.CustomGroupBox1)
        Me.pge表示.Controls.Add(Me.chkメッセージを常に表示する)
        Me.pge表示.Controls.Add(Me.chkルーラーを表示する)
        Me.pge表示.Controls.Add(Me.chk行番号を表示する)
        Me.pge表示.Controls.Add(Me.chk右端で折り返す)
        Me.pge表示.Controls.Add(Me.lbl行間の単位)
        Me.pge表示.Controls.Add(Me.lblタブ幅の単位)
        Me.pge表示.Controls.Add(Me.chk行の変更状況を表示する)
        Me.pge表示.Controls.Add(Me.upd行間)
        Me.pge表示.Controls.Add(Me.lbl行間)
        Me.pge表示.Controls.Add(Me.lblタブ幅)
        Me.pge表示.Controls.Add(Me.updタブ幅)
        Me.pge表示.Controls.Add(Me.chk対応する括弧を強調する)
        Me.pge表示.Controls.Add(Me.chkカーソル行に下線を表示する)
        Me.pge表示.Controls.Add(Me.lblフォントサイズの単位)
        Me.pge表示.Controls.Add(Me.lblフォントサイズ)
        Me.pge表示.Controls.Add(Me.lblフォント)
        Me.pge表示.Controls.Add(Me.cboフォントサイズ)
        Me.pge表示.Controls.Add(Me.cboフォント名)
        Me.pge表示.Location = New System.Drawing.Point(4, 24)
        Me.pge表示.Name = "pge表示"
        Me.pge表示.Padding = New System.Windows.Forms.Padding(3)
        Me.pge表示.Size = New System.Drawing.Size(542, 273)
        Me.pge表示.TabIndex = 4
        Me.pge表示.Text = "表示"
        Me.pge表示.UseVisualStyleBackColor = True
        '
        'chkツールバーを表示する
        '
        Me.chkツールバーを表示する.AutoSize = True
        Me.chkツールバーを表示する.Location = New System.Drawing.Point(352, 46)
        Me.chkツールバーを表示する.Name = "chkツールバーを表示する"
        Me.chkツールバーを表示する.Size = New System.Drawing.Size(127, 19)
        Me.chkツールバーを表示する.TabIndex = 13
        Me.chkツールバーを表示する.Text = "ツールバーを表示する"
        Me.chkツールバーを表示する.UseVisualStyleBackColor = True
        '
        'CustomGroupBox1
        '
        Me.CustomGroupBox1.Controls.Add(Me.chk改行を表示する)
        Me.CustomGroupBox1.Controls.Add(Me.chkEOFを表示する)
        Me.CustomGroupBox1.Controls.Add(Me.chk全角スペースを表示する)
        Me.CustomGroupBox1.Controls.Add(Me.chk半角スペースを表示する)
        Me.CustomGroupBox1.Controls.Add(Me.chkタブを表示する)
        Me.CustomGroupBox1.Location = New System.Drawing.Point(37, 145)
        Me.CustomGroupBox1.Name = "CustomGroupBox1"
        Me.CustomGroupBox1.Size = New System.Drawing.Size(280, 103)
        Me.CustomGroupBox1.TabIndex = 11
        Me.CustomGroupBox1.TabStop = False
        Me.CustomGroupBox1.Text = "記号"
        '
        'chk改行を表示する
        '
        Me.chk改行を表示する.AutoSize = True
        Me.chk改行を表示する.Location = New System.Drawing.Point(39, 22)
        Me.chk改行を表示する.Name = "chk改行を表示する"
        Me.chk改行を表示する.Size = New System.Drawing.Size(84, 19)
        Me.chk改行を表示する.TabIndex = 0
        Me.chk改行を表示する.Text = "改行の表示"
        Me.chk改行を表示する.UseVisualStyleBackColor = True
        '
        'chkEOFを表示する
        '
        Me.chkEOFを表示する.AutoSize = True
        Me.chkEOFを表示する.Location = New System.Drawing.Point(39, 72)
        Me.chkEOFを表示する.Name = "chkEOFを表示する"
        Me.chkEOFを表示する.Size = New System.Drawing.Size(83, 19)
        Me.chkEOFを表示する.TabIndex = 2
        Me.chkEOFを表示する.Text = "EOFの表示"
        Me.chkEOFを表示する.UseVisualStyleBackColor = True
        '
        'chk全角スペースを表示する
        '
        Me.chk全角スペースを表示する.AutoSize = True
        Me.chk全角スペースを表示する.Location = New System.Drawing.Point(136, 47)
        Me.chk全角スペースを表示する.Name = "chk全角スペースを表示する"
        Me.chk全角スペースを表示する.Size = New System.Drawing.Size(122, 19)
        Me.chk全角スペースを表示する.TabIndex = 4
        Me.chk全角スペースを表示する.Text = "全角スペースの表示"
        Me.chk全角スペースを表示する.UseVisualStyleBackColor = True
        '
        'chk半角スペースを表示する
        '
        Me.chk半角スペースを表示する.AutoSize = True
        Me.chk半角スペースを表示する.Location = New System.Drawing.Point(136, 22)
        Me.chk半角スペースを表示する.Name = "chk半角スペースを表示する"
        Me.chk半角スペースを表示する.Size = New System.Drawing.Size(122, 19)
        Me.chk半角スペースを表示する.TabIndex = 3
        Me.chk半角スペースを表示する.Text = "半角スペースの表示"
        Me.chk半角スペースを表示する.UseVisualStyleBackColor = True
        '
        'chkタブを表示する
        '
        Me.chkタブを表示する.AutoSize = True
        Me.chkタブを表示する.Location = New System.Drawing.Point(39, 47)
        Me.chkタブを表示する.Name = "chkタブを表示する"
        Me.chkタブを表示する.Size = New System.Drawing.Size(77, 19)
        Me.chkタブを表示する.TabIndex = 1
        Me.chkタブを表示する.Text = "タブの表示"
        Me.chkタブを表示する.UseVisualStyleBackColor = True
        '
        'chkメッセージを常に表示する
        '
        Me.chkメッセージを常に表示する.AutoSize = True
        Me.chkメッセージを常に表示する.Location = New System.Drawing.Point(352, 196)
        Me.chkメッセージを常に表示する.Name = "chkメッセージを常に表示する"
        Me.chkメッセージを常に表示する.Size = New System.Drawing.Size(144, 19)
        Me.chkメッセージを常に表示する.TabIndex = 19
        Me.chkメッセージを常に表示する.Text = "メッセージを常に表示する"
        Me.chkメッセージを常に表示する.UseVisualStyleBackColor = True
        '
        'chkルーラーを表示する
        '
        Me.chkルーラーを表示する.AutoSize = True
        Me.chkルーラーを表示する.Location = New System.Drawing.Point(352, 96)
        Me.chkルーラーを表示する.Name = "chkルーラーを表示する"
        Me.chkルーラーを表示する.Size = New System.Drawing.Size(116, 19)
        Me.chkルーラーを表示する.TabIndex = 15
        Me.chkルーラーを表示する.Text = "ルーラーを表示する"
        Me.chkルーラーを表示する.UseVisualStyleBackColor = True
        '
        'chk行番号を表示する
        '
        Me.chk行番号を表示する.AutoSize = True
        Me.chk行番号を表示する.Location = New System.Drawing.Point(352, 71)
        Me.chk行番号を表示する.Name = "chk行番号を表示する"
        Me.chk行番号を表示する.Size = New System.Drawing.Size(114, 19)
        Me.chk行番号を表示する.TabIndex = 14
        Me.chk行番号を表示する.Text = "行番号を表示する"
        Me.chk行番号を表示する.UseVisualStyleBackColor = True
        '
        'chk右端で折り返す
        '
        Me.chk右端で折り返す.AutoSize = True
        Me.chk右端で折り返す.Location = New System.Drawing.Point(352, 21)
        Me.chk右端で折り返す.Name = "chk右端で折り返す"
        Me.chk右端で折り返す.Size = New System.Drawing.Size(102, 19)
        Me.chk右端で折り返す.TabIndex = 12
        Me.chk右端で折り返す.Text = "右端で折り返す"
        Me.chk右端で折り返す.UseVisualStyleBackColor = True
        '
        'lbl行間の単位
        '
        Me.lbl行間の単位.AutoSize = True
        Me.lbl行間の単位.Location = New System.Drawing.Point(152, 114)
        Me.lbl行間の単位.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lbl行間の単位.Name = "lbl行間の単位"
        Me.lbl行間の単位.Size = New System.Drawing.Size(44, 15)
        Me.lbl行間の単位.TabIndex = 10
        Me.lbl行間の単位.Text = "ピクセル"
        '
        'lblタブ幅の単位
        '
        Me.lblタブ幅の単位.AutoSize = True
        Me.lblタブ幅の単位.Location = New System.Drawing.Point(152, 83)
        Me.lblタブ幅の単位.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblタブ幅の単位.Name = "lblタブ幅の単位"
        Me.lblタブ幅の単位.Size = New System.Drawing.Size(19, 15)
        Me.lblタブ幅の単位.TabIndex = 7
        Me.lblタブ幅の単位.Text = "字"
        '
        'chk行の変更状況を表示する
        '
        Me.chk行の変更状況を表示する.AutoSize = True
        Me.chk行の変更状況を表示する.Location = New System.Drawing.Point(352, 171)
        Me.chk行の変更状況を表示する.Name = "chk行の変更状況を表示する"
        Me.chk行の変更状況を表示する.Size = New System.Drawing.Size(148, 19)
        Me.chk行の変更状況を表示する.TabIndex = 18
        Me.chk行の変更状況を表示する.Text = "行の変更状況を表示する"
        Me.chk行の変更状況を表示する.UseVisualStyleBackColor = True
        '
        'upd行間
        '
        Me.upd行間.Location = New System.Drawing.Point(76, 112)
        Me.upd行間.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.upd行間.Name = "upd行間"
        Me.upd行間.Size = New System.Drawing.Size(73, 23)
        Me.upd行間.TabIndex = 9
        Me.upd行間.最大値 = 30
        Me.upd行間.最小値 = 0
        '
        'lbl行間
        '
        Me.lbl行間.AutoSize = True
        Me.lbl行間.Location = New System.Drawing.Point(42, 114)
        Me.lbl行間.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl行間.Name = "lbl行間"
        Me.lbl行間.Size = New System.Drawing.Size(31, 15)
        Me.lbl行間.TabIndex = 8
        Me.lbl行間.Text = "行間"
        '
        'lblタブ幅
        '
        Me.lblタブ幅.AutoSize = True
        Me.lblタブ幅.Location = New System.Drawing.Point(37, 83)
        Me.lblタブ幅.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblタブ幅.Name = "lblタブ幅"
        Me.lblタブ幅.Size = New System.Drawing.Size(36, 15)
        Me.lblタブ幅.TabIndex = 5
        Me.lblタブ幅.Text = "タブ幅"
        '
        'updタブ幅
        '
        Me.updタブ幅.Location = New System.Drawing.Point(76, 81)
        Me.updタブ幅.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.updタブ幅.Name = "updタブ幅"
        Me.updタブ幅.Size = New System.Drawing.Size(73, 23)
        Me.updタブ幅.TabIndex = 6
        Me.updタブ幅.最大値 = 30
        '
        'chk対応する括弧を強調する
        '
        Me.chk対応する括弧を強調する.AutoSize = True
        Me.chk対応する括弧を強調する.Location = New System.Drawing.Point(352, 146)
        Me.chk対応する括弧を強調する.Name = "chk対応する括弧を強調する"
        Me.chk対応する括弧を強調する.Size = New System.Drawing.Size(145, 19)
        Me.chk対応する括弧を強調する.TabIndex = 17
        Me.chk対応する括弧を強調する.Text = "対応する括弧を強調する"
        Me.chk対応する括弧を強調する.UseVisualStyleBackColor = True
        '
        'chkカーソル行に下線を表示する
        '
        Me.chkカーソル行に下線を表示する.AutoSize = True
        Me.chkカーソル行に下線を表示する.Location = New System.Drawing.Point(352, 121)
        Me.chkカーソル行に下線を表示する.Name = "chkカーソル行に下線を表示する"
        Me.chkカーソル行に下線を表示する.Size = New System.Drawing.Size(161, 19)
        Me.chkカーソル行に下線を表示する.TabIndex = 16
        Me.chkカーソル行に下線を表示する.Text = "カーソル行に下線を表示する"
        Me.chkカーソル行に下線を表示する.UseVisualStyleBackColor = True
        '
        'lblフォントサイズの単位
        '
        Me.lblフォントサイズの単位.AutoSize = True
        Me.lblフォントサイズの単位.Location = New System.Drawing.Point(152, 53)
        Me.lblフォントサイズの単位.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblフォントサイズの単位.Name = "lblフォントサイズの単位"
        Me.lblフォントサイズの単位.Size = New System.Drawing.Size(43, 15)
        Me.lblフォントサイズの単位.TabIndex = 4
        Me.lblフォントサイズの単位.Text = "ポイント"
        '
        'lblフォントサイズ
        '
        Me.lblフォントサイズ.AutoSize = True
        Me.lblフォントサイズ.Location = New System.Drawing.Point(13, 53)
        Me.lblフォントサイズ.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblフォントサイズ.Name = "lblフォントサイズ"
        Me.lblフォントサイズ.Size = New System.Drawing.Size(60, 15)
        Me.lblフォントサイズ.TabIndex = 2
        Me.lblフォントサイズ.Text = "初期サイズ"
        '
        'lblフォント
        '
        Me.lblフォント.AutoSize = True
        Me.lblフォント.Location = New System.Drawing.Point(33, 22)
        Me.lblフォント.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblフォント.Name = "lblフォント"
        Me.lblフォント.Size = New System.Drawing.Size(40, 15)
        Me.lblフォント.TabIndex = 0
        Me.lblフォント.Text = "フォント"
        '
        'cboフォントサイズ
        '
        Me.cboフォントサイズ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboフォントサイズ.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboフォントサイズ.FormattingEnabled = True
        Me.cboフォントサイズ.Location = New System.Drawing.Point(76, 50)
        Me.cboフォントサイズ.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cboフォントサイズ.Name = "cboフォントサイズ"
        Me.cboフォントサイズ.Size = New System.Drawing.Size(73, 23)
        Me.cboフォントサイズ.TabIndex = 3
        Me.cboフォントサイズ.既定値 = 10
        Me.cboフォントサイズ.最大値 = 72
        Me.cboフォントサイズ.最小値 = 6
        '
        'cboフォント名
        '
        Me.cboフォント名.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboフォント名.Location = New System.Drawing.Point(76, 19)
        Me.cboフォント名.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cboフォント名.Name = "cboフォント名"
        Me.cboフォント名.Size = New System.Drawing.Size(241, 23)
        Me.cboフォント名.TabIndex = 1
        '
        'pge検索
        '
        Me.pge検索.Controls.Add(Me.lbl定型置換)
        Me.pge検索.Controls.Add(Me.lblWeb検索のURLの説明)
        Me.pge検索.Controls.Add(Me.txtWeb検索のURL)
        Me.pge検索.Controls.Add(Me.lblWeb検索のURL)
        Me.pge検索.Controls.Add(Me.txt定型置換パターン)
        Me.pge検索.Controls.Add(Me.lbl定型置換パターン)
        Me.pge検索.Controls.Add(Me.txt定型検索パターン)
        Me.pge検索.Controls.Add(Me.lbl定型検索パターン)
        Me.pge検索.Location = New System.Drawing.Point(4, 24)
        Me.pge検索.Name = "pge検索"
        Me.pge検索.Padding = New System.Windows.Forms.Padding(3)
        Me.pge検索.Size = New System.Drawing.Size(542, 273)
        Me.pge検索.TabIndex = 3
        Me.pge検索.Text = "検索"
        Me.pge検索.UseVisualStyleBackColor = True
        '
        'lbl定型置換
        '
        Me.lbl定型置換.AutoSize = True
        Me.lbl定型置換.Location = New System.Drawing.Point(18, 81)
        Me.lbl定型置換.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl定型置換.Name = "lbl定型置換"
        Me.lbl定型置換.Size = New System.Drawing.Size(55, 15)
        Me.lbl定型置換.TabIndex = 3
        Me.lbl定型置換.Text = "定型置換"
        '
        'lblWeb検索のURLの説明
        '
        Me.lblWeb検索のURLの説明.AutoSize = True
        Me.lblWeb検索のURLの説明.Location = New System.Drawing.Point(323, 61)
        Me.lblWeb検索のURLの説明.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblWeb検索のURLの説明.Name = "lblWeb検索のURLの説明"
        Me.lblWeb検索のURLの説明.Size = New System.Drawing.Size(195, 15)
        Me.lblWeb検索のURLの説明.TabIndex = 2
        Me.lblWeb検索のURLの説明.Text = "$$$が検索文字列に置き換えられます。"
        '
        'txtWeb検索のURL
        '
        Me.txtWeb検索のURL.Location = New System.Drawing.Point(21, 35)
        Me.txtWeb検索のURL.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txtWeb検索のURL.Name = "txtWeb検索のURL"
        Me.txtWeb検索のURL.Size = New System.Drawing.Size(497, 23)
        Me.txtWeb検索のURL.TabIndex = 1
        '
        'lblWeb検索のURL
        '
        Me.lblWeb検索のURL.AutoSize = True
        Me.lblWeb検索のURL.Location = New System.Drawing.Point(18, 17)
        Me.lblWeb検索のURL.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblWeb検索のURL.Name = "lblWeb検索のURL"
        Me.lblWeb検索のURL.Size = New System.Drawing.Size(90, 15)
        Me.lblWeb検索のURL.TabIndex = 0
        Me.lblWeb検索のURL.Text = "Web検索のURL"
        '
        'txt定型置換パターン
        '
        Me.txt定型置換パターン.Location = New System.Drawing.Point(152, 109)
        Me.txt定型置換パターン.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txt定型置換パターン.Name = "txt定型置換パターン"
        Me.txt定型置換パターン.Size = New System.Drawing.Size(141, 23)
        Me.txt定型置換パターン.TabIndex = 7
        '
        'lbl定型置換パターン
        '
        Me.lbl定型置換パターン.AutoSize = True
        Me.lbl定型置換パターン.Location = New System.Drawing.Point(81, 112)
        Me.lbl定型置換パターン.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl定型置換パターン.Name = "lbl定型置換パターン"
        Me.lbl定型置換パターン.Size = New System.Drawing.Size(68, 15)
        Me.lbl定型置換パターン.TabIndex = 6
        Me.lbl定型置換パターン.Text = "置換パターン"
        '
        'txt定型検索パターン
        '
        Me.txt定型検索パターン.Location = New System.Drawing.Point(152, 78)
        Me.txt定型検索パターン.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txt定型検索パターン.Name = "txt定型検索パターン"
        Me.txt定型検索パターン.Size = New System.Drawing.Size(141, 23)
        Me.txt定型検索パターン.TabIndex = 5
        '
        'lbl定型検索パターン
        '
        Me.lbl定型検索パターン.AutoSize = True
        Me.lbl定型検索パターン.Location = New System.Drawing.Point(81, 81)
        Me.lbl定型検索パターン.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl定型検索パターン.Name = "lbl定型検索パターン"
        Me.lbl定型検索パターン.Size = New System.Drawing.Size(68, 15)
        Me.lbl定型検索パターン.TabIndex = 4
        Me.lbl定型検索パターン.Text = "検索パターン"
        '
        'pgeコマンド
        '
        Me.pgeコマンド.Controls.Add(Me.pnlコマンド)
        Me.pgeコマンド.Location = New System.Drawing.Point(4, 24)
        Me.pgeコマンド.Name = "pgeコマンド"
        Me.pgeコマンド.Size = New System.Drawing.Size(542, 273)
        Me.pgeコマンド.TabIndex = 5
        Me.pgeコマンド.Text = "コマンド"
        Me.pgeコマンド.UseVisualStyleBackColor = True
        '
        'pnlコマンド
        '
        Me.pnlコマンド.AutoScroll = True
        Me.pnlコマンド.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlコマンド.Location = New System.Drawing.Point(21, 20)
        Me.pnlコマンド.Name = "pnlコマンド"
        Me.pnlコマンド.Size = New System.Drawing.Size(164, 97)
        Me.pnlコマンド.TabIndex = 0
        '
        'pgeLaTeX
        '
        Me.pgeLaTeX.Controls.Add(Me.CustomLabel1)
        Me.pgeLaTeX.Controls.Add(Me.lblサーバーのポート番号)
        Me.pgeLaTeX.Controls.Add(Me.chkリモートで実行する)
        Me.pgeLaTeX.Controls.Add(Me.cboサーバーのポート番号)
        Me.pgeLaTeX.Controls.Add(Me.lbl既定のLaTeXエンジン)
        Me.pgeLaTeX.Controls.Add(Me.txtパスワード)
        Me.pgeLaTeX.Controls.Add(Me.cbo既定のLaTeXエンジン)
        Me.pgeLaTeX.Controls.Add(Me.lblサーバーのアドレス)
        Me.pgeLaTeX.Controls.Add(Me.lblパスワード)
        Me.pgeLaTeX.Controls.Add(Me.chkメッセージに警告を含める)
        Me.pgeLaTeX.Controls.Add(Me.cboサーバーのアドレス)
        Me.pgeLaTeX.Controls.Add(Me.chkkanjiにファイルの文字コードを指定する)
        Me.pgeLaTeX.Controls.Add(Me.chkDVIファイルを削除する)
        Me.pgeLaTeX.Location = New System.Drawing.Point(4, 24)
        Me.pgeLaTeX.Name = "pgeLaTeX"
        Me.pgeLaTeX.Padding = New System.Windows.Forms.Padding(3)
        Me.pgeLaTeX.Size = New System.Drawing.Size(542, 273)
        Me.pgeLaTeX.TabIndex = 2
        Me.pgeLaTeX.Text = "LaTeX"
        Me.pgeLaTeX.UseVisualStyleBackColor = True
        '
        'CustomLabel1
        '
        Me.CustomLabel1.AutoSize = True
        Me.CustomLabel1.Location = New System.Drawing.Point(237, 225)
        Me.CustomLabel1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.CustomLabel1.Name = "CustomLabel1"
        Me.CustomLabel1.Size = New System.Drawing.Size(222, 15)
        Me.CustomLabel1.TabIndex = 12
        Me.CustomLabel1.Text = "(-shell-escapeを使用する場合に必要です)"
        '
        'lblサーバーのポート番号
        '
        Me.lblサーバーのポート番号.AutoSize = True
        Me.lblサーバーのポート番号.Location = New System.Drawing.Point(73, 194)
        Me.lblサーバーのポート番号.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblサーバーのポート番号.Name = "lblサーバーのポート番号"
        Me.lblサーバーのポート番号.Size = New System.Drawing.Size(59, 15)
        Me.lblサーバーのポート番号.TabIndex = 8
        Me.lblサーバーのポート番号.Text = "ポート番号"
        '
        'chkリモートで実行する
        '
        Me.chkリモートで実行する.AutoSize = True
        Me.chkリモートで実行する.Location = New System.Drawing.Point(21, 129)
        Me.chkリモートで実行する.Name = "chkリモートで実行する"
        Me.chkリモートで実行する.Size = New System.Drawing.Size(335, 19)
        Me.chkリモートで実行する.TabIndex = 5
        Me.chkリモートで実行する.Text = "リモートで実行する (接続するTcpTeXServerを指定してください)"
        Me.chkリモートで実行する.UseVisualStyleBackColor = True
        '
        'cboサーバーのポート番号
        '
        Me.cboサーバーのポート番号.FormattingEnabled = True
        Me.cboサーバーのポート番号.Location = New System.Drawing.Point(135, 191)
        Me.cboサーバーのポート番号.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cboサーバーのポート番号.Name = "cboサーバーのポート番号"
        Me.cboサーバーのポート番号.Size = New System.Drawing.Size(96, 23)
        Me.cboサーバーのポート番号.TabIndex = 9
        Me.cboサーバーのポート番号.最大値 = 65535
        '
        'lbl既定のLaTeXエンジン
        '
        Me.lbl既定のLaTeXエンジン.AutoSize = True
        Me.lbl既定のLaTeXエンジン.Location = New System.Drawing.Point(18, 22)
        Me.lbl既定のLaTeXエンジン.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl既定のLaTeXエンジン.Name = "lbl既定のLaTeXエンジン"
        Me.lbl既定のLaTeXエンジン.Size = New System.Drawing.Size(114, 15)
        Me.lbl既定のLaTeXエンジン.TabIndex = 0
        Me.lbl既定のLaTeXエンジン.Text = "既定のLaTeXエンジン"
        '
        'txtパスワード
        '
        Me.txtパスワード.Location = New System.Drawing.Point(135, 222)
        Me.txtパスワード.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txtパスワード.Name = "txtパスワード"
        Me.txtパスワード.Size = New System.Drawing.Size(96, 23)
        Me.txtパスワード.TabIndex = 11
        '
        'cbo既定のLaTeXエンジン
        '
        Me.cbo既定のLaTeXエンジン.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo既定のLaTeXエンジン.FormattingEnabled = True
        Me.cbo既定のLaTeXエンジン.Location = New System.Drawing.Point(135, 19)
        Me.cbo既定のLaTeXエンジン.Name = "cbo既定のLaTeXエンジン"
        Me.cbo既定のLaTeXエンジン.Size = New System.Drawing.Size(96, 23)
        Me.cbo既定のLaTeXエンジン.TabIndex = 1
        '
        'lblパスワード
        '
        Me.lblパスワード.AutoSize = True
        Me.lblパスワード.Location = New System.Drawing.Point(79, 225)
        Me.lblパスワード.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblパスワード.Name = "lblパスワード"
        Me.lblパスワード.Size = New System.Drawing.Size(53, 15)
        Me.lblパスワード.TabIndex = 10
        Me.lblパスワード.Text = "パスワード"
        '
        'chkメッセージに警告を含める
        '
        Me.chkメッセージに警告を含める.AutoSize = True
        Me.chkメッセージに警告を含める.Location = New System.Drawing.Point(21, 79)
        Me.chkメッセージに警告を含める.Name = "chkメッセージに警告を含める"
        Me.chkメッセージに警告を含める.Size = New System.Drawing.Size(144, 19)
        Me.chkメッセージに警告を含める.TabIndex = 3
        Me.chkメッセージに警告を含める.Text = "メッセージに警告を含める"
        Me.chkメッセージに警告を含める.UseVisualStyleBackColor = True
        '
        'cboサーバーのアドレス
        '
        Me.cboサーバーのアドレス.Location = New System.Drawing.Point(135, 160)
        Me.cboサーバーのアドレス.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cboサーバーのアドレス.Name = "cboサーバーのアドレス"
        Me.cboサーバーのアドレス.Size = New System.Drawing.Size(142, 23)
        Me.cboサーバーのアドレス.TabIndex = 7
        '
        'chkkanjiにファイルの文字コードを指定する
        '
        Me.chkkanjiにファイルの文字コードを指定する.AutoSize = True
        Me.chkkanjiにファイルの文字コードを指定する.Location = New System.Drawing.Point(21, 54)
        Me.chkkanjiにファイルの文字コードを指定する.Name = "chkkanjiにファイルの文字コードを指定する"
        Me.chkkanjiにファイルの文字コードを指定する.Size = New System.Drawing.Size(209, 19)
        Me.chkkanjiにファイルの文字コードを指定する.TabIndex = 2
        Me.chkkanjiにファイルの文字コードを指定する.Text = "kanjiにファイルの文字コードを指定する"
        Me.chkkanjiにファイルの文字コードを指定する.UseVisualStyleBackColor = True
        '
        'chkDVIファイルを削除する
        '
        Me.chkDVIファイルを削除する.AutoSize = True
        Me.chkDVIファイルを削除する.Location = New System.Drawing.Point(21, 104)
        Me.chkDVIファイルを削除する.Name = "chkDVIファイルを削除する"
        Me.chkDVIファイルを削除する.Size = New System.Drawing.Size(134, 19)
        Me.chkDVIファイルを削除する.TabIndex = 4
        Me.chkDVIファイルを削除する.Text = "DVIファイルを削除する"
        Me.chkDVIファイルを削除する.UseVisualStyleBackColor = True
        '
        'tabその他
        '
        Me.tabその他.Controls.Add(Me.lbl既定の改行コード)
        Me.tabその他.Controls.Add(Me.cbo既定の改行コード)
        Me.tabその他.Controls.Add(Me.lbl既定の文字コード)
        Me.tabその他.Controls.Add(Me.cbo既定の文字コード)
        Me.tabその他.Controls.Add(Me.lbl初期フォルダーの説明)
        Me.tabその他.Controls.Add(Me.btn初期フォルダー)
        Me.tabその他.Controls.Add(Me.txt初期フォルダー)
        Me.tabその他.Controls.Add(Me.lbl初期フォルダー)
        Me.tabその他.Location = New System.Drawing.Point(4, 24)
        Me.tabその他.Name = "tabその他"
        Me.tabその他.Padding = New System.Windows.Forms.Padding(3)
        Me.tabその他.Size = New System.Drawing.Size(542, 273)
        Me.tabその他.TabIndex = 6
        Me.tabその他.Text = "その他"
        Me.tabその他.UseVisualStyleBackColor = True
        '
        'lbl既定の改行コード
        '
        Me.lbl既定の改行コード.AutoSize = True
        Me.lbl既定の改行コード.Location = New System.Drawing.Point(18, 132)
        Me.lbl既定の改行コード.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl既定の改行コード.Name = "lbl既定の改行コード"
        Me.lbl既定の改行コード.Size = New System.Drawing.Size(91, 15)
        Me.lbl既定の改行コード.TabIndex = 6
        Me.lbl既定の改行コード.Text = "既定の改行コード"
        '
        'cbo既定の改行コード
        '
        Me.cbo既定の改行コード.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo既定の改行コード.Location = New System.Drawing.Point(112, 129)
        Me.cbo既定の改行コード.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cbo既定の改行コード.Name = "cbo既定の改行コード"
        Me.cbo既定の改行コード.Size = New System.Drawing.Size(142, 23)
        Me.cbo既定の改行コード.TabIndex = 7
        '
        'lbl既定の文字コード
        '
        Me.lbl既定の文字コード.AutoSize = True
        Me.lbl既定の文字コード.Location = New System.Drawing.Point(18, 101)
        Me.lbl既定の文字コード.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl既定の文字コード.Name = "lbl既定の文字コード"
        Me.lbl既定の文字コード.Size = New System.Drawing.Size(91, 15)
        Me.lbl既定の文字コード.TabIndex = 4
        Me.lbl既定の文字コード.Text = "既定の文字コード"
        '
        'cbo既定の文字コード
        '
        Me.cbo既定の文字コード.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo既定の文字コード.Location = New System.Drawing.Point(112, 98)
        Me.cbo既定の文字コード.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cbo既定の文字コード.Name = "cbo既定の文字コード"
        Me.cbo既定の文字コード.Size = New System.Drawing.Size(142, 23)
        Me.cbo既定の文字コード.TabIndex = 5
        '
        'lbl初期フォルダーの説明
        '
        Me.lbl初期フォルダーの説明.AutoSize = True
        Me.lbl初期フォルダーの説明.Location = New System.Drawing.Point(67, 61)
        Me.lbl初期フォルダーの説明.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbl初期フォルダーの説明.Name = "lbl初期フォルダーの説明"
        Me.lbl初期フォルダーの説明.Size = New System.Drawing.Size(389, 15)
        Me.lbl初期フォルダーの説明.TabIndex = 3
        Me.lbl初期フォルダーの説明.Text = "保存先が未定のファイルを実行するとき，このフォルダーに自動的に保存されます。"
        '
        'btn初期フォルダー
        '
        Me.btn初期フォルダー.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn初期フォルダー.Location = New System.Drawing.Point(462, 33)
        Me.btn初期フォルダー.Margin = New System.Windows.Forms.Padding(3, 3, 15, 3)
        Me.btn初期フォルダー.Name = "btn初期フォルダー"
        Me.btn初期フォルダー.Size = New System.Drawing.Size(58, 25)
        Me.btn初期フォルダー.TabIndex = 2
        Me.btn初期フォルダー.Text = "参照..."
        Me.btn初期フォルダー.UseVisualStyleBackColor = True
        '
        'txt初期フォルダー
        '
        Me.txt初期フォルダー.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt初期フォルダー.Location = New System.Drawing.Point(21, 35)
        Me.txt初期フォルダー.Name = "txt初期フォルダー"
        Me.txt初期フォルダー.Size = New System.Drawing.Size(435, 23)
        Me.txt初期フォルダー.TabIndex = 1
        '
        'lbl初期フォルダー
        '
        Me.lbl初期フォルダー.AutoSize = True
        Me.lbl初期フォルダー.Location = New System.Drawing.Point(18, 17)
        Me.lbl初期フォルダー.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lbl初期フォルダー.Name = "lbl初期フォルダー"
        Me.lbl初期フォルダー.Size = New System.Drawing.Size(76, 15)
        Me.lbl初期フォルダー.TabIndex = 0
        Me.lbl初期フォルダー.Text = "初期フォルダー"
        '
        'btn引数の説明
        '
        Me.btn引数の説明.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn引数の説明.Location = New System.Drawing.Point(7, 315)
        Me.btn引数の説明.Name = "btn引数の説明"
        Me.btn引数の説明.Size = New System.Drawing.Size(100, 28)
        Me.btn引数の説明.TabIndex = 3
        Me.btn引数の説明.Text = "引数の説明"
        Me.btn引数の説明.UseVisualStyleBackColor = True
        '
        '環境設定ダイアログ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(564, 351)
        Me.Controls.Add(Me.btn引数の説明)
        Me.Controls.Add(Me.tab環境設定)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnキャンセル)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "環境設定ダイアログ"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "環境設定"
        Me.tab環境設定.ResumeLayout(False)
        Me.pge表示.ResumeLayout(False)
        Me.pge表示.PerformLayout()
        Me.CustomGroupBox1.ResumeLayout(False)
        Me.CustomGroupBox1.PerformLayout()
        Me.pge検索.ResumeLayout(False)
        Me.pge検索.PerformLayout()
        Me.pgeコマンド.ResumeLayout(False)
        Me.pgeLaTeX.ResumeLayout(False)
        Me.pgeLaTeX.PerformLayout()
        Me.tabその他.ResumeLayout(False)
        Me.tabその他.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents btnキャンセル As CustomButton
    Private WithEvents btnOK As CustomButton
    Private WithEvents tab環境設定 As TextEditor.CustomTabControl
    Private WithEvents pgeLaTeX As System.Windows.Forms.TabPage
    Private WithEvents cboサーバーのアドレス As TextEditor.CustomComboBox
    Private WithEvents lblサーバーのアドレス As TextEditor.CustomLabel
    Private WithEvents txtパスワード As TextEditor.CustomTextBox
    Private WithEvents lblパスワード As TextEditor.CustomLabel
    Private WithEvents chkメッセージに警告を含める As TextEditor.CustomCheckBox
    Private WithEvents pge検索 As System.Windows.Forms.TabPage
    Private WithEvents txt定型置換パターン As TextEditor.CustomTextBox
    Private WithEvents lbl定型置換パターン As TextEditor.CustomLabel
    Private WithEvents txt定型検索パターン As TextEditor.CustomTextBox
    Private WithEvents lbl定型検索パターン As TextEditor.CustomLabel
    Private WithEvents pge表示 As System.Windows.Forms.TabPage
    Private WithEvents cboフォント名 As フォント名選択ボックス
    Private WithEvents cboフォントサイズ As フォントサイズ選択ボックス
    Private WithEvents lblフォントサイズの単位 As TextEditor.CustomLabel
    Private WithEvents lblフォントサイズ As TextEditor.CustomLabel
    Private WithEvents lblフォント As TextEditor.CustomLabel
    Private WithEvents chkカーソル行に下線を表示する As TextEditor.CustomCheckBox
    Private WithEvents chk対応する括弧を強調する As TextEditor.CustomCheckBox
    Private WithEvents chk行の変更状況を表示する As TextEditor.CustomCheckBox
    Private WithEvents lblタブ幅 As TextEditor.CustomLabel
    Private WithEvents updタブ幅 As TextEditor.整数上下ボックス
    Private WithEvents lbl行間 As TextEditor.CustomLabel
    Private WithEvents upd行間 As TextEditor.整数上下ボックス
    Private WithEvents chkタブを表示する As TextEditor.CustomCheckBox
    Private WithEvents chkEOFを表示する As TextEditor.CustomCheckBox
    Private WithEvents chk改行を表示する As TextEditor.CustomCheckBox
    Private WithEvents chk半角スペースを表示する As TextEditor.CustomCheckBox
    Private WithEvents chk全角スペースを表示する As TextEditor.CustomCheckBox
    Private WithEvents lblタブ幅の単位 As TextEditor.CustomLabel
    Private WithEvents lbl行間の単位 As TextEditor.CustomLabel
    Private WithEvents chk右端で折り返す As TextEditor.CustomCheckBox
    Private WithEvents chkルーラーを表示する As TextEditor.CustomCheckBox
    Private WithEvents chk行番号を表示する As TextEditor.CustomCheckBox
    Private WithEvents lblWeb検索のURLの説明 As TextEditor.CustomLabel
    Private WithEvents txtWeb検索のURL As TextEditor.CustomTextBox
    Private WithEvents lblWeb検索のURL As TextEditor.CustomLabel
    Private WithEvents lbl定型置換 As TextEditor.CustomLabel
    Private WithEvents pgeコマンド As System.Windows.Forms.TabPage
    Private WithEvents chkメッセージを常に表示する As TextEditor.CustomCheckBox
    Private WithEvents tabその他 As System.Windows.Forms.TabPage
    Private WithEvents btn初期フォルダー As TextEditor.CustomButton
    Private WithEvents txt初期フォルダー As TextEditor.CustomTextBox
    Private WithEvents lbl初期フォルダー As TextEditor.CustomLabel
    Private WithEvents pnlコマンド As コマンドコンテナー
    Private WithEvents lbl初期フォルダーの説明 As TextEditor.CustomLabel
    Private WithEvents lbl既定の改行コード As TextEditor.CustomLabel
    Private WithEvents cbo既定の改行コード As 改行コード選択ボックス
    Private WithEvents lbl既定の文字コード As TextEditor.CustomLabel
    Private WithEvents cbo既定の文字コード As 文字コード選択ボックス
    Private WithEvents chkkanjiにファイルの文字コードを指定する As TextEditor.CustomCheckBox
    Private WithEvents chkDVIファイルを削除する As TextEditor.CustomCheckBox
    Private WithEvents lblサーバーのポート番号 As TextEditor.CustomLabel
    Private WithEvents cboサーバーのポート番号 As TextEditor.整数選択ボックス
    Private WithEvents btn引数の説明 As TextEditor.CustomButton
    Friend WithEvents CustomGroupBox1 As TextEditor.CustomGroupBox
    Private WithEvents chkツールバーを表示する As TextEditor.CustomCheckBox
    Private WithEvents cbo既定のLaTeXエンジン As LaTeXエンジン選択ボックス
    Private WithEvents lbl既定のLaTeXエンジン As TextEditor.CustomLabel
    Private WithEvents chkリモートで実行する As TextEditor.CustomCheckBox
    Private WithEvents CustomLabel1 As TextEditor.CustomLabel

End Class
End Namespace
