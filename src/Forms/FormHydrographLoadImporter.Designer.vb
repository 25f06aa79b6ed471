Option Explicit On
Option Strict On

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHydrographLoadImporter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormHydrographLoadImporter))
        Me.TextBoxModelPath = New System.Windows.Forms.TextBox
        Me.ButtonBrowseModel = New System.Windows.Forms.Button
        Me.ButtonBrowseData = New System.Windows.Forms.Button
        Me.ButtonImport = New System.Windows.Forms.Button
        Me.ProgressBarImport = New System.Windows.Forms.ProgressBar
        Me.TextBoxDataFilePath = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'TextBoxModelPath
        '
        Me.TextBoxModelPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxModelPath.Location = New System.Drawing.Point(12, 12)
        Me.TextBoxModelPath.Name = "TextBoxModelPath"
        Me.TextBoxModelPath.ReadOnly = True
        Me.TextBoxModelPath.Size = New System.Drawing.Size(391, 20)
        Me.TextBoxModelPath.TabIndex = 0
        '
        'ButtonBrowseModel
        '
        Me.ButtonBrowseModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBrowseModel.Location = New System.Drawing.Point(409, 9)
        Me.ButtonBrowseModel.Name = "ButtonBrowseModel"
        Me.ButtonBrowseModel.Size = New System.Drawing.Size(83, 23)
        Me.ButtonBrowseModel.TabIndex = 0
        Me.ButtonBrowseModel.Text = "&Browse Model"
        Me.ButtonBrowseModel.UseVisualStyleBackColor = True
        '
        'ButtonBrowseData
        '
        Me.ButtonBrowseData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBrowseData.Enabled = False
        Me.ButtonBrowseData.Location = New System.Drawing.Point(409, 38)
        Me.ButtonBrowseData.Name = "ButtonBrowseData"
        Me.ButtonBrowseData.Size = New System.Drawing.Size(83, 23)
        Me.ButtonBrowseData.TabIndex = 1
        Me.ButtonBrowseData.Text = "Brwose &Data"
        Me.ButtonBrowseData.UseVisualStyleBackColor = True
        '
        'ButtonImport
        '
        Me.ButtonImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonImport.Enabled = False
        Me.ButtonImport.Location = New System.Drawing.Point(409, 67)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(83, 23)
        Me.ButtonImport.TabIndex = 2
        Me.ButtonImport.Text = "&Import Data"
        Me.ButtonImport.UseVisualStyleBackColor = True
        '
        'ProgressBarImport
        '
        Me.ProgressBarImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarImport.Enabled = False
        Me.ProgressBarImport.Location = New System.Drawing.Point(12, 67)
        Me.ProgressBarImport.Name = "ProgressBarImport"
        Me.ProgressBarImport.Size = New System.Drawing.Size(391, 23)
        Me.ProgressBarImport.TabIndex = 4
        '
        'TextBoxDataFilePath
        '
        Me.TextBoxDataFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDataFilePath.Location = New System.Drawing.Point(12, 38)
        Me.TextBoxDataFilePath.Name = "TextBoxDataFilePath"
        Me.TextBoxDataFilePath.ReadOnly = True
        Me.TextBoxDataFilePath.Size = New System.Drawing.Size(391, 20)
        Me.TextBoxDataFilePath.TabIndex = 0
        '
        'FormHydrographLoadImporter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 101)
        Me.Controls.Add(Me.ProgressBarImport)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.ButtonBrowseData)
        Me.Controls.Add(Me.ButtonBrowseModel)
        Me.Controls.Add(Me.TextBoxDataFilePath)
        Me.Controls.Add(Me.TextBoxModelPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormHydrographLoadImporter"
        Me.Text = "Hydrograph Load Importer (SewerGEMS)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxModelPath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowseModel As System.Windows.Forms.Button
    Friend WithEvents ButtonBrowseData As System.Windows.Forms.Button
    Friend WithEvents ButtonImport As System.Windows.Forms.Button
    Friend WithEvents ProgressBarImport As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBoxDataFilePath As System.Windows.Forms.TextBox

End Class
End Namespace
