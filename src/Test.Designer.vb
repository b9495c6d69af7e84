<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Test
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Test))
        Me.grd = New FlexCell.Grid()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtSCC = New System.Windows.Forms.TextBox()
        Me.txtDCC = New System.Windows.Forms.TextBox()
        Me.pb2 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.BackColorBkg = System.Drawing.Color.FromArgb(CType(CType(154, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.grd.CheckedImage = CType(resources.GetObject("grd.CheckedImage"), System.Drawing.Bitmap)
        Me.grd.Cols = 8
        Me.grd.DisplayRowArrow = True
        Me.grd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grd.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grd.Location = New System.Drawing.Point(35, 57)
        Me.grd.Name = "grd"
        Me.grd.NullText = ""
        Me.grd.Rows = 1
        Me.grd.Size = New System.Drawing.Size(709, 349)
        Me.grd.TabIndex = 3
        Me.grd.UncheckedImage = CType(resources.GetObject("grd.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(590, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(671, 16)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtSCC
        '
        Me.txtSCC.Location = New System.Drawing.Point(345, 17)
        Me.txtSCC.Name = "txtSCC"
        Me.txtSCC.Size = New System.Drawing.Size(100, 20)
        Me.txtSCC.TabIndex = 5
        '
        'txtDCC
        '
        Me.txtDCC.Location = New System.Drawing.Point(463, 17)
        Me.txtDCC.Name = "txtDCC"
        Me.txtDCC.Size = New System.Drawing.Size(100, 20)
        Me.txtDCC.TabIndex = 6
        '
        'pb2
        '
        Me.pb2.Location = New System.Drawing.Point(54, 23)
        Me.pb2.Name = "pb2"
        Me.pb2.Size = New System.Drawing.Size(260, 14)
        Me.pb2.Step = 1
        Me.pb2.TabIndex = 21
        Me.pb2.Visible = False
        '
        'Test
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(780, 454)
        Me.Controls.Add(Me.pb2)
        Me.Controls.Add(Me.txtDCC)
        Me.Controls.Add(Me.txtSCC)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.grd)
        Me.ForeColor = System.Drawing.Color.Transparent
        Me.Name = "Test"
        Me.Opacity = 0.3R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grd As FlexCell.Grid
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents txtSCC As System.Windows.Forms.TextBox
    Friend WithEvents txtDCC As System.Windows.Forms.TextBox
    Friend WithEvents pb2 As System.Windows.Forms.ProgressBar
End Class
