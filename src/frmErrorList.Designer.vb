<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrorList))
        Me.tbError = New System.Windows.Forms.TextBox
        Me.btOK = New System.Windows.Forms.Button
        Me.lblDesc = New System.Windows.Forms.Label
        Me.pnlOK = New System.Windows.Forms.Panel
        Me.pnlOKCancel = New System.Windows.Forms.Panel
        Me.btCancel = New System.Windows.Forms.Button
        Me.btContinue = New System.Windows.Forms.Button
        Me.pnlOK.SuspendLayout()
        Me.pnlOKCancel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbError
        '
        Me.tbError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbError.Location = New System.Drawing.Point(0, 37)
        Me.tbError.Multiline = True
        Me.tbError.Name = "tbError"
        Me.tbError.ReadOnly = True
        Me.tbError.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbError.Size = New System.Drawing.Size(476, 376)
        Me.tbError.TabIndex = 0
        Me.tbError.WordWrap = False
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btOK.Location = New System.Drawing.Point(378, 5)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(86, 23)
        Me.btOK.TabIndex = 1
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'lblDesc
        '
        Me.lblDesc.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDesc.Location = New System.Drawing.Point(0, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(476, 37)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "lblDesc"
        '
        'pnlOK
        '
        Me.pnlOK.Controls.Add(Me.btOK)
        Me.pnlOK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOK.Location = New System.Drawing.Point(0, 444)
        Me.pnlOK.Name = "pnlOK"
        Me.pnlOK.Size = New System.Drawing.Size(476, 31)
        Me.pnlOK.TabIndex = 3
        '
        'pnlOKCancel
        '
        Me.pnlOKCancel.Controls.Add(Me.btContinue)
        Me.pnlOKCancel.Controls.Add(Me.btCancel)
        Me.pnlOKCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOKCancel.Location = New System.Drawing.Point(0, 413)
        Me.pnlOKCancel.Name = "pnlOKCancel"
        Me.pnlOKCancel.Size = New System.Drawing.Size(476, 31)
        Me.pnlOKCancel.TabIndex = 4
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(378, 5)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(86, 23)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btContinue
        '
        Me.btContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btContinue.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btContinue.Location = New System.Drawing.Point(195, 4)
        Me.btContinue.Name = "btContinue"
        Me.btContinue.Size = New System.Drawing.Size(86, 23)
        Me.btContinue.TabIndex = 2
        Me.btContinue.Text = "Continuer"
        Me.btContinue.UseVisualStyleBackColor = True
        '
        'frmErrorList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 475)
        Me.Controls.Add(Me.tbError)
        Me.Controls.Add(Me.pnlOKCancel)
        Me.Controls.Add(Me.pnlOK)
        Me.Controls.Add(Me.lblDesc)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmErrorList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Titre"
        Me.pnlOK.ResumeLayout(False)
        Me.pnlOKCancel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbError As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents pnlOK As System.Windows.Forms.Panel
    Friend WithEvents pnlOKCancel As System.Windows.Forms.Panel
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btContinue As System.Windows.Forms.Button
End Class
