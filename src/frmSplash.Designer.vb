<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents objPictureBox As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSplash))
        Me.objPictureBox = New System.Windows.Forms.PictureBox()
        Me.tmrShowForm = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'objPictureBox
        '
        Me.objPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.objPictureBox.Image = CType(resources.GetObject("objPictureBox.Image"), System.Drawing.Image)
        Me.objPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.objPictureBox.Name = "objPictureBox"
        Me.objPictureBox.Size = New System.Drawing.Size(560, 420)
        Me.objPictureBox.TabIndex = 0
        Me.objPictureBox.TabStop = False
        '
        'tmrShowForm
        '
        Me.tmrShowForm.Enabled = True
        Me.tmrShowForm.Interval = 3000
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 15)
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.objPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tmrShowForm As System.Windows.Forms.Timer
End Class
