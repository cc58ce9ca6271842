Namespace listBoxDemo
Partial Class Form1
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbxAdj = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblOut = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbxAdj
        '
        Me.lbxAdj.AllowDrop = True
        Me.lbxAdj.ItemHeight = 24
        Me.lbxAdj.Items.AddRange(New Object() {"beautiful", "cute", "fine", "handsome", "intelligent", "loveable", "strong", "yummy"})
        Me.lbxAdj.Location = New System.Drawing.Point(30, 76)
        Me.lbxAdj.Name = "lbxAdj"
        Me.lbxAdj.Size = New System.Drawing.Size(128, 76)
        Me.lbxAdj.Sorted = True
        Me.lbxAdj.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(30, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Adjective:"
        '
        'lblOut
        '
        Me.lblOut.Location = New System.Drawing.Point(30, 212)
        Me.lblOut.Name = "lblOut"
        Me.lblOut.Size = New System.Drawing.Size(232, 24)
        Me.lblOut.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(190, 124)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "OK"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(9, 22)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button1, Me.lblOut, Me.Label1, Me.lbxAdj})
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form1"
        Me.Text = "ListBox compliment"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblOut As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbxAdj As System.Windows.Forms.ListBox

End Class
End Namespace
