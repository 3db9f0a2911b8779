<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCSheet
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCSheet))
        Me.cmsPopup = New ContextMenuStrip(Me.components)
        Me.tsmiRed = New ToolStripMenuItem
        Me.tsmiGreen = New ToolStripMenuItem
        Me.tssSep = New ToolStripSeparator
        Me.tsmiMini = New ToolStripMenuItem
        Me.tssSep2 = New ToolStripSeparator
        Me.tsmiExit = New ToolStripMenuItem
        Me.cmsPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsPopup
        '
        Me.cmsPopup.ImageScalingSize = New Size(20, 20)

        Me.cmsPopup.Items.AddRange(New ToolStripItem() {Me.tsmiRed, Me.tsmiGreen, Me.tssSep, Me.tsmiMini, Me.tssSep2, Me.tsmiExit})
        Me.cmsPopup.Name = "cmsPopup"
        Me.cmsPopup.Size = New Size(147, 120)
        '
        'tsmiRed
        '
        Me.tsmiRed.Name = "tsmiRed"
        Me.tsmiRed.Size = New Size(146, 26)
        Me.tsmiRed.Text = "赤(&R)"
        '
        'tsmiGreen
        '
        Me.tsmiGreen.Checked = True
        Me.tsmiGreen.CheckState = CheckState.Checked
        Me.tsmiGreen.Name = "tsmiGreen"
        Me.tsmiGreen.Size = New Size(146, 26)
        Me.tsmiGreen.Text = "緑(&G)"
        '
        'tssSep
        '
        Me.tssSep.Name = "tssSep"
        Me.tssSep.Size = New Size(143, 6)
        '
        'tsmiMini
        '
        Me.tsmiMini.Name = "tsmiMini"
        Me.tsmiMini.Size = New Size(146, 26)
        Me.tsmiMini.Text = "最小化(&M)"
        '
        'tssSep2
        '
        Me.tssSep2.Name = "tssSep2"
        Me.tssSep2.Size = New Size(143, 6)
        '
        'tsmiExit
        '
        Me.tsmiExit.Name = "tsmiExit"
        Me.tsmiExit.Size = New Size(146, 26)
        Me.tsmiExit.Text = "終了(&X)"
        '
        'frmCSheet
        '
        Me.AutoScaleDimensions = New SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.Green
        Me.ClientSize = New Size(320, 480)
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.None
        Me.Icon = DirectCast(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New Size(96, 96)
        Me.Name = "frmCSheet"
        Me.Opacity = 0.9R
        Me.SizeGripStyle = SizeGripStyle.Hide
        Me.Text = "カラーシートを被せたら.NET"
        Me.TopMost = True
        Me.cmsPopup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmsPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMini As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSep2 As System.Windows.Forms.ToolStripSeparator

End Class
