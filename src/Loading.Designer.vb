Partial Class Loading
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lText As System.Windows.Forms.Label
    Friend WithEvents lProgress As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lText = New System.Windows.Forms.Label
        Me.lProgress = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lText
        '
        Me.lText.Location = New System.Drawing.Point(8, 16)
        Me.lText.Name = "lText"
        Me.lText.Size = New System.Drawing.Size(240, 16)
        Me.lText.TabIndex = 0
        Me.lText.Text = "Chargement en cours"
        Me.lText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lProgress
        '
        Me.lProgress.Location = New System.Drawing.Point(96, 32)
        Me.lProgress.Name = "lProgress"
        Me.lProgress.Size = New System.Drawing.Size(64, 16)
        Me.lProgress.TabIndex = 1
        Me.lProgress.Text = "xx%"
        Me.lProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lProgress.Visible = False
        '
        'Loading
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(256, 54)
        Me.ControlBox = False
        Me.Controls.Add(Me.lProgress)
        Me.Controls.Add(Me.lText)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.MinimizeBox = False
        Me.Name = "Loading"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Loading"
        Me.ResumeLayout(False)

    End Sub

End Class
