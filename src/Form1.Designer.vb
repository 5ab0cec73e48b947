Partial Class Form1
   Inherits System.Windows.Forms.Form

   'フォームがコンポーネントをクリーンアップするために dispose をオーバーライドします。
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Windows フォーム デザイナで必要です。
   Private components As System.ComponentModel.IContainer

   'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
   'Windows フォーム デザイナを使用して変更できます。
   'コード エディタを使って変更しないでください。
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.PictureBox1 = New System.Windows.Forms.PictureBox
      Me.Label1 = New System.Windows.Forms.Label
      Me.GroupBox1 = New System.Windows.Forms.GroupBox
      Me.M_name1 = New System.Windows.Forms.Label
      Me.Mon1_HP = New System.Windows.Forms.Label
      Me.GroupBox1.SuspendLayout()
      Me.SuspendLayout()
      '
      'PictureBox1
      '
      Me.PictureBox1.BackColor = System.Drawing.Color.Black
      Me.PictureBox1.Location = New System.Drawing.Point(48, 80)
      Me.PictureBox1.Name = "PictureBox1"
      Me.PictureBox1.Size = New System.Drawing.Size(600, 600)
      Me.PictureBox1.TabIndex = 0
      Me.PictureBox1.TabStop = False
      '
      'Label1
      '
      Me.Label1.Location = New System.Drawing.Point(104, 40)
      Me.Label1.Name = "Label1"
      Me.Label1.TabIndex = 1
      Me.Label1.Text = "Label1"
      '
      'GroupBox1
      '
      Me.GroupBox1.Controls.Add(Me.M_name1)
      Me.GroupBox1.Controls.Add(Me.Mon1_HP)
      Me.GroupBox1.Location = New System.Drawing.Point(672, 80)
      Me.GroupBox1.Name = "GroupBox1"
      Me.GroupBox1.Size = New System.Drawing.Size(200, 288)
      Me.GroupBox1.TabIndex = 2
      Me.GroupBox1.TabStop = False
      Me.GroupBox1.Text = "GroupBox1"
      '
      'M_name1
      '
      Me.M_name1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.M_name1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.M_name1.Location = New System.Drawing.Point(8, 16)
      Me.M_name1.Name = "M_name1"
      Me.M_name1.Size = New System.Drawing.Size(100, 16)
      Me.M_name1.TabIndex = 0
      Me.M_name1.Text = "ゴンスケ"
      '
      'Mon1_HP
      '
      Me.Mon1_HP.BackColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.Mon1_HP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.Mon1_HP.Location = New System.Drawing.Point(128, 16)
      Me.Mon1_HP.Name = "Mon1_HP"
      Me.Mon1_HP.Size = New System.Drawing.Size(40, 16)
      Me.Mon1_HP.TabIndex = 3
      '
      'Form1
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
      Me.ClientSize = New System.Drawing.Size(880, 710)
      Me.Controls.Add(Me.GroupBox1)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.PictureBox1)
      Me.Name = "Form1"
      Me.Text = "Form1"
      Me.GroupBox1.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents M_name1 As System.Windows.Forms.Label
   Friend WithEvents Mon1_HP As System.Windows.Forms.Label

End Class
