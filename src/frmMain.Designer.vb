<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lstWork = New System.Windows.Forms.ListBox()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.lstDirs = New System.Windows.Forms.ComboBox()
        Me.cmdUpOne = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdConvert = New System.Windows.Forms.Button()
        Me.progWork = New System.Windows.Forms.ProgressBar()
        Me.cmdSetT3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSetOutput = New System.Windows.Forms.Button()
        Me.FolderSelector = New System.Windows.Forms.FolderBrowserDialog()
        Me.WorkHorse = New System.ComponentModel.BackgroundWorker()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.optBasic = New System.Windows.Forms.RadioButton()
        Me.OptFull = New System.Windows.Forms.RadioButton()
        Me.optNoFix = New System.Windows.Forms.RadioButton()
        Me.optMissing = New System.Windows.Forms.CheckBox()
        Me.optOverwrite = New System.Windows.Forms.CheckBox()
        Me.optFormat = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DebugText = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lstWork
        '
        Me.lstWork.FormattingEnabled = True
        Me.lstWork.Location = New System.Drawing.Point(394, 18)
        Me.lstWork.Name = "lstWork"
        Me.lstWork.Size = New System.Drawing.Size(184, 329)
        Me.lstWork.TabIndex = 0
        '
        'lstFiles
        '
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.Location = New System.Drawing.Point(27, 48)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(231, 290)
        Me.lstFiles.TabIndex = 1
        '
        'lstDirs
        '
        Me.lstDirs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstDirs.FormattingEnabled = True
        Me.lstDirs.Location = New System.Drawing.Point(27, 21)
        Me.lstDirs.Name = "lstDirs"
        Me.lstDirs.Size = New System.Drawing.Size(231, 21)
        Me.lstDirs.TabIndex = 2
        '
        'cmdUpOne
        '
        Me.cmdUpOne.Enabled = False
        Me.cmdUpOne.Location = New System.Drawing.Point(264, 19)
        Me.cmdUpOne.Name = "cmdUpOne"
        Me.cmdUpOne.Size = New System.Drawing.Size(75, 23)
        Me.cmdUpOne.TabIndex = 3
        Me.cmdUpOne.Text = "Up one level"
        Me.cmdUpOne.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Location = New System.Drawing.Point(303, 130)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(36, 33)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Enabled = False
        Me.cmdClear.Location = New System.Drawing.Point(300, 211)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(46, 33)
        Me.cmdClear.TabIndex = 6
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Location = New System.Drawing.Point(293, 169)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(56, 33)
        Me.cmdRemove.TabIndex = 5
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'cmdConvert
        '
        Me.cmdConvert.Enabled = False
        Me.cmdConvert.Location = New System.Drawing.Point(170, 465)
        Me.cmdConvert.Name = "cmdConvert"
        Me.cmdConvert.Size = New System.Drawing.Size(106, 33)
        Me.cmdConvert.TabIndex = 8
        Me.cmdConvert.Text = "Start conversion"
        Me.cmdConvert.UseVisualStyleBackColor = True
        '
        'progWork
        '
        Me.progWork.Location = New System.Drawing.Point(27, 504)
        Me.progWork.Name = "progWork"
        Me.progWork.Size = New System.Drawing.Size(554, 24)
        Me.progWork.TabIndex = 9
        '
        'cmdSetT3
        '
        Me.cmdSetT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetT3.ForeColor = System.Drawing.Color.Red
        Me.cmdSetT3.Location = New System.Drawing.Point(27, 344)
        Me.cmdSetT3.Name = "cmdSetT3"
        Me.cmdSetT3.Size = New System.Drawing.Size(99, 23)
        Me.cmdSetT3.TabIndex = 1
        Me.cmdSetT3.Text = "Set T3 folder"
        Me.cmdSetT3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(238, 622)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(357, 10)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "GUI and smart truncation: Alex Example, TIM/E/3DS conversion by Sam Sample"
        '
        'cmdSetOutput
        '
        Me.cmdSetOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetOutput.ForeColor = System.Drawing.Color.Red
        Me.cmdSetOutput.Location = New System.Drawing.Point(132, 344)
        Me.cmdSetOutput.Name = "cmdSetOutput"
        Me.cmdSetOutput.Size = New System.Drawing.Size(126, 23)
        Me.cmdSetOutput.TabIndex = 2
        Me.cmdSetOutput.Text = "Set Output Folder"
        Me.cmdSetOutput.UseVisualStyleBackColor = True
        '
        'WorkHorse
        '
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(302, 465)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(106, 33)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'optBasic
        '
        Me.optBasic.AutoSize = True
        Me.optBasic.Location = New System.Drawing.Point(56, 391)
        Me.optBasic.Name = "optBasic"
        Me.optBasic.Size = New System.Drawing.Size(107, 17)
        Me.optBasic.TabIndex = 15
        Me.optBasic.Text = "3DSMax basic fix"
        Me.optBasic.UseVisualStyleBackColor = True
        '
        'OptFull
        '
        Me.OptFull.AutoSize = True
        Me.OptFull.Checked = True
        Me.OptFull.Location = New System.Drawing.Point(56, 408)
        Me.OptFull.Name = "OptFull"
        Me.OptFull.Size = New System.Drawing.Size(178, 17)
        Me.OptFull.TabIndex = 16
        Me.OptFull.TabStop = True
        Me.OptFull.Text = "Smart truncation (recommended)"
        Me.OptFull.UseVisualStyleBackColor = True
        '
        'optNoFix
        '
        Me.optNoFix.AutoSize = True
        Me.optNoFix.Location = New System.Drawing.Point(56, 373)
        Me.optNoFix.Name = "optNoFix"
        Me.optNoFix.Size = New System.Drawing.Size(268, 17)
        Me.optNoFix.TabIndex = 17
        Me.optNoFix.Text = "No fix (only recommended if you don't use 3DSMax)"
        Me.optNoFix.UseVisualStyleBackColor = True
        '
        'optMissing
        '
        Me.optMissing.AutoSize = True
        Me.optMissing.Location = New System.Drawing.Point(368, 373)
        Me.optMissing.Name = "optMissing"
        Me.optMissing.Size = New System.Drawing.Size(184, 17)
        Me.optMissing.TabIndex = 18
        Me.optMissing.Text = "Don't warn about missing textures"
        Me.optMissing.UseVisualStyleBackColor = True
        '
        'optOverwrite
        '
        Me.optOverwrite.AutoSize = True
        Me.optOverwrite.Checked = True
        Me.optOverwrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.optOverwrite.Location = New System.Drawing.Point(368, 392)
        Me.optOverwrite.Name = "optOverwrite"
        Me.optOverwrite.Size = New System.Drawing.Size(191, 17)
        Me.optOverwrite.TabIndex = 19
        Me.optOverwrite.Text = "Overwrite any conflicts in output dir"
        Me.optOverwrite.UseVisualStyleBackColor = True
        '
        'optFormat
        '
        Me.optFormat.FormattingEnabled = True
        Me.optFormat.Items.AddRange(New Object() {"bmp", "jpg", "png"})
        Me.optFormat.Location = New System.Drawing.Point(488, 408)
        Me.optFormat.Name = "optFormat"
        Me.optFormat.Size = New System.Drawing.Size(48, 21)
        Me.optFormat.TabIndex = 20
        Me.optFormat.Text = "bmp"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(365, 412)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Preferred texture format"
        '
        'DebugText
        '
        Me.DebugText.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DebugText.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.DebugText.Location = New System.Drawing.Point(27, 534)
        Me.DebugText.Multiline = True
        Me.DebugText.Name = "DebugText"
        Me.DebugText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DebugText.Size = New System.Drawing.Size(554, 66)
        Me.DebugText.TabIndex = 22
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(595, 639)
        Me.Controls.Add(Me.DebugText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.optFormat)
        Me.Controls.Add(Me.optOverwrite)
        Me.Controls.Add(Me.optMissing)
        Me.Controls.Add(Me.optNoFix)
        Me.Controls.Add(Me.OptFull)
        Me.Controls.Add(Me.optBasic)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSetOutput)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdSetT3)
        Me.Controls.Add(Me.progWork)
        Me.Controls.Add(Me.cmdConvert)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdUpOne)
        Me.Controls.Add(Me.lstDirs)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.lstWork)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Static Mesh Importer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstWork As System.Windows.Forms.ListBox
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents lstDirs As System.Windows.Forms.ComboBox
    Friend WithEvents cmdUpOne As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdConvert As System.Windows.Forms.Button
    Friend WithEvents progWork As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdSetT3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSetOutput As System.Windows.Forms.Button
    Friend WithEvents FolderSelector As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents WorkHorse As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents optBasic As System.Windows.Forms.RadioButton
    Friend WithEvents OptFull As System.Windows.Forms.RadioButton
    Friend WithEvents optNoFix As System.Windows.Forms.RadioButton
    Friend WithEvents optMissing As System.Windows.Forms.CheckBox
    Friend WithEvents optOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents optFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DebugText As System.Windows.Forms.TextBox

End Class
