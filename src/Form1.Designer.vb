<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox5 = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.元に戻すUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.切り取りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.すべて選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.行選択SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.行複製CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.行削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.計算結果と置き換えToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.計算結果を表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.計算結果を入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.小文字に変換ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.大文字に変換ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.半角に変換ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全角に変換ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Twitterで選択範囲をつぶやくToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択範囲をつぶやくToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.マクロの実行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(180, 620)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 3
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 4
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 5
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 6
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 7
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(180, 0)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox2.Size = New System.Drawing.Size(60, 620)
        Me.RichTextBox2.TabIndex = 9
        Me.RichTextBox2.TabStop = False
        Me.RichTextBox2.Text = "    1"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.AllowDrop = True
        Me.RichTextBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.RichTextBox1.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(240, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(660, 620)
        Me.RichTextBox1.TabIndex = 8
        Me.RichTextBox1.Text = ""
        '
        'RichTextBox3
        '
        Me.RichTextBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox3.AllowDrop = True
        Me.RichTextBox3.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(240, 0)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(660, 620)
        Me.RichTextBox3.TabIndex = 11
        Me.RichTextBox3.Text = ""
        '
        'RichTextBox4
        '
        Me.RichTextBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox4.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox4.Location = New System.Drawing.Point(240, 0)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(660, 620)
        Me.RichTextBox4.TabIndex = 12
        Me.RichTextBox4.Text = ""
        '
        'RichTextBox5
        '
        Me.RichTextBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox5.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBox5.Location = New System.Drawing.Point(240, 0)
        Me.RichTextBox5.Name = "RichTextBox5"
        Me.RichTextBox5.Size = New System.Drawing.Size(660, 620)
        Me.RichTextBox5.TabIndex = 13
        Me.RichTextBox5.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.元に戻すUToolStripMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.切り取りToolStripMenuItem, Me.コピーToolStripMenuItem, Me.貼り付けToolStripMenuItem, Me.すべて選択ToolStripMenuItem, _
            New System.Windows.Forms.ToolStripSeparator(), Me.行選択SToolStripMenuItem, Me.行複製CToolStripMenuItem, Me.行削除DToolStripMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.計算結果と置き換えToolStripMenuItem, Me.計算結果を表示ToolStripMenuItem, Me.計算結果を入力ToolStripMenuItem, New System.Windows.Forms.ToolStripSeparator(), _
            Me.小文字に変換ToolStripMenuItem, Me.大文字に変換ToolStripMenuItem, Me.半角に変換ToolStripMenuItem, Me.全角に変換ToolStripMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.Twitterで選択範囲をつぶやくToolStripMenuItem, Me.選択範囲をつぶやくToolStripMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.マクロの実行ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        '元に戻すUToolStripMenuItem
        '
        Me.元に戻すUToolStripMenuItem.Name = "元に戻すUToolStripMenuItem"
        Me.元に戻すUToolStripMenuItem.Text = "元に戻す(&U)"
        '
        '切り取りToolStripMenuItem
        '
        Me.切り取りToolStripMenuItem.Name = "切り取りToolStripMenuItem"
        Me.切り取りToolStripMenuItem.Text = "切り取り"
        '
        'コピーToolStripMenuItem
        '
        Me.コピーToolStripMenuItem.Name = "コピーToolStripMenuItem"
        Me.コピーToolStripMenuItem.Text = "コピー"
        '
        '貼り付けToolStripMenuItem
        '
        Me.貼り付けToolStripMenuItem.Name = "貼り付けToolStripMenuItem"
        Me.貼り付けToolStripMenuItem.Text = "貼り付け"
        '
        'すべて選択ToolStripMenuItem
        '
        Me.すべて選択ToolStripMenuItem.Name = "すべて選択ToolStripMenuItem"
        Me.すべて選択ToolStripMenuItem.Text = "すべて選択"
        '
        '行選択SToolStripMenuItem
        '
        Me.行選択SToolStripMenuItem.Name = "行選択SToolStripMenuItem"
        Me.行選択SToolStripMenuItem.Text = "行選択(&S)"
        '
        '行複製CToolStripMenuItem
        '
        Me.行複製CToolStripMenuItem.Name = "行複製CToolStripMenuItem"
        Me.行複製CToolStripMenuItem.Text = "行複製(&C)"
        '
        '行削除DToolStripMenuItem
        '
        Me.行削除DToolStripMenuItem.Name = "行削除DToolStripMenuItem"
        Me.行削除DToolStripMenuItem.Text = "行削除(&D)"
        '
        '計算結果と置き換えToolStripMenuItem
        '
        Me.計算結果と置き換えToolStripMenuItem.Name = "計算結果と置き換えToolStripMenuItem"
        Me.計算結果と置き換えToolStripMenuItem.Text = "計算結果と置き換え"
        '
        '計算結果を表示ToolStripMenuItem
        '
        Me.計算結果を表示ToolStripMenuItem.Name = "計算結果を表示ToolStripMenuItem"
        Me.計算結果を表示ToolStripMenuItem.Text = "計算結果を表示"
        '
        '計算結果を入力ToolStripMenuItem
        '
        Me.計算結果を入力ToolStripMenuItem.Name = "計算結果を入力ToolStripMenuItem"
        Me.計算結果を入力ToolStripMenuItem.Text = "計算結果を入力"
        '
        '小文字に変換ToolStripMenuItem
        '
        Me.小文字に変換ToolStripMenuItem.Name = "小文字に変換ToolStripMenuItem"
        Me.小文字に変換ToolStripMenuItem.Text = "小文字に変換"
        '
        '大文字に変換ToolStripMenuItem
        '
        Me.大文字に変換ToolStripMenuItem.Name = "大文字に変換ToolStripMenuItem"
        Me.大文字に変換ToolStripMenuItem.Text = "大文字に変換"
        '
        '半角に変換ToolStripMenuItem
        '
        Me.半角に変換ToolStripMenuItem.Name = "半角に変換ToolStripMenuItem"
        Me.半角に変換ToolStripMenuItem.Text = "半角に変換"
        '
        '全角に変換ToolStripMenuItem
        '
        Me.全角に変換ToolStripMenuItem.Name = "全角に変換ToolStripMenuItem"
        Me.全角に変換ToolStripMenuItem.Text = "全角に変換"
        '
        'Twitterで選択範囲をつぶやくToolStripMenuItem
        '
        Me.Twitterで選択範囲をつぶやくToolStripMenuItem.Name = "Twitterで選択範囲をつぶやくToolStripMenuItem"
        Me.Twitterで選択範囲をつぶやくToolStripMenuItem.Text = "Twitterで選択範囲をつぶやく"
        '
        '選択範囲をつぶやくToolStripMenuItem
        '
        Me.選択範囲をつぶやくToolStripMenuItem.Name = "選択範囲をつぶやくToolStripMenuItem"
        Me.選択範囲をつぶやくToolStripMenuItem.Text = "選択範囲をつぶやく"
        '
        'マクロの実行ToolStripMenuItem
        '
        Me.マクロの実行ToolStripMenuItem.Name = "マクロの実行ToolStripMenuItem"
        Me.マクロの実行ToolStripMenuItem.Text = "マクロの実行"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 620)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.RichTextBox3)
        Me.Controls.Add(Me.RichTextBox4)
        Me.Controls.Add(Me.RichTextBox5)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Form1"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 元に戻すUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 切り取りToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 貼り付けToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents すべて選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行選択SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行複製CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 計算結果と置き換えToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 計算結果を表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 計算結果を入力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 小文字に変換ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 大文字に変換ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 半角に変換ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全角に変換ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Twitterで選択範囲をつぶやくToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択範囲をつぶやくToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マクロの実行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
